' Reads and writes integer settings in CONFIG_INT, one row per eID. Each operation has an overload
' that opens its own ClsDatabase_Access_2003 and disposes it in Finally, and an overload that
' reuses the caller's connection. Writing runs an UPDATE, so the row for the ID must already
' exist.
Imports MimeNex.Entier

Namespace Config.Int
Public Module ModConfig_Int
    Public Function Get_Valeur(CONFIG_INT_ID As eID) As Integer
        Dim Valeur As Integer = 0
        Dim DB As New ClsDatabase_Access_2003
        Try
            Valeur = Get_Valeur(CONFIG_INT_ID, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
        Return Valeur
    End Function

    ''' <summary>
    ''' Returns 0 when no row has this ID, so a stored 0 and a missing row look the same.
    ''' </summary>
    Public Function Get_Valeur(CONFIG_INT_ID As eID, DB As ClsDatabase_Access_2003) As Integer
        Dim result As Integer = 0

        DB.SQL = "SELECT CONFIG_INT_Valeur "
        DB.SQL &= "FROM CONFIG_INT "
        DB.SQL &= "WHERE CONFIG_INT_ID=" & CONFIG_INT_ID

        DB.Reader()
        If DB.Reader_Next() = True Then
            result = DB.Read("CONFIG_INT_Valeur")
        End If
        DB.Reader_Close()

        Return result
    End Function

    Public Sub Set_Valeur(CONFIG_INT_ID As eID, CONFIG_INT_Valeur As Integer)
        Dim DB As New ClsDatabase_Access_2003
        Try
            Set_Valeur(CONFIG_INT_ID, CONFIG_INT_Valeur, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
    End Sub

    Public Sub Set_Valeur(CONFIG_INT_ID As eID, CONFIG_INT_Valeur As Integer, DB As ClsDatabase_Access_2003)
        DB.SQL = "UPDATE CONFIG_INT SET "
        ' The value is formatted by SQL and placed unquoted, as a numeric literal.
        DB.SQL &= "CONFIG_INT_Valeur=" & SQL(CONFIG_INT_Valeur) & " "
        DB.SQL &= "WHERE CONFIG_INT_ID=" & CONFIG_INT_ID

        DB.Execute()
    End Sub
End Module
End Namespace
