' Reads and writes boolean settings stored as integers in CONFIG_BOOL, one row per eID. Each
' operation has an overload that opens its own ClsDatabase_Access_2003 and disposes it in Finally,
' and an overload that runs on a connection the caller already holds. Values pass through FromInt
' when read and ToInt when written.
Imports MimeNex.Bool

Namespace Config.Bool
Public Module ModConfig_Bool
    Public Function Get_Valeur(CONFIG_BOOL_ID As eID) As Boolean
        Dim Valeur As Boolean = False
        Dim DB As New ClsDatabase_Access_2003
        Try
            Valeur = Get_Valeur(CONFIG_BOOL_ID, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
        Return Valeur
    End Function

    ''' <summary>
    ''' Returns False when no row has this ID; only the first row read is used.
    ''' </summary>
    Public Function Get_Valeur(CONFIG_BOOL_ID As eID, DB As ClsDatabase_Access_2003) As Boolean
        Dim result As Boolean = False

        DB.SQL = "SELECT CONFIG_BOOL_Valeur "
        DB.SQL &= "FROM CONFIG_BOOL "
        DB.SQL &= "WHERE CONFIG_BOOL_ID=" & CONFIG_BOOL_ID

        DB.Reader()
        If DB.Reader_Next() = True Then
            result = FromInt(DB.Read("CONFIG_BOOL_Valeur"))
        End If
        DB.Reader_Close()

        Return result
    End Function

    Public Sub Set_Valeur(CONFIG_BOOL_ID As eID, CONFIG_BOOL_Valeur As Boolean)
        Dim DB As New ClsDatabase_Access_2003
        Try
            Set_Valeur(CONFIG_BOOL_ID, CONFIG_BOOL_Valeur, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
    End Sub

    ''' <summary>
    ''' Only updates; if no row exists for the ID, nothing is inserted and later reads still give
    ''' False.
    ''' </summary>
    Public Sub Set_Valeur(CONFIG_BOOL_ID As eID, CONFIG_BOOL_Valeur As Boolean, DB As ClsDatabase_Access_2003)
        DB.SQL = "UPDATE CONFIG_BOOL SET "
        DB.SQL &= "CONFIG_BOOL_Valeur=" & ToInt(CONFIG_BOOL_Valeur) & " "
        DB.SQL &= "WHERE CONFIG_BOOL_ID=" & CONFIG_BOOL_ID

        DB.Execute()
    End Sub
End Module
End Namespace
