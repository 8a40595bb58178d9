' Reads and writes string settings in CONFIG_STR, one row per eID. Each operation has an overload
' that opens its own ClsDatabase_Access_2003 and disposes it in Finally, and an overload that
' reuses the caller's connection. Writing runs an UPDATE, so the row for the ID must already
' exist.
Imports MimeNex.Chaine

Namespace Config.Str
Public Module ModConfig_Str
    Public Function Get_Valeur(CONFIG_STR_ID As eID) As String
        Dim Valeur As String = ""

        Dim DB As New ClsDatabase_Access_2003
        Try
            Valeur = Get_Valeur(CONFIG_STR_ID, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing

        Return Valeur
    End Function

    ''' <summary>
    ''' Returns an empty string when no row has this ID.
    ''' </summary>
    Public Function Get_Valeur(CONFIG_STR_ID As eID, DB As ClsDatabase_Access_2003) As String
        Dim result As String = ""

        DB.SQL = "SELECT CONFIG_STR_Valeur "
        DB.SQL &= "FROM CONFIG_STR "
        DB.SQL &= "WHERE CONFIG_STR_ID=" & CONFIG_STR_ID

        DB.Reader()
        If DB.Reader_Next() Then
            result = DB.Read("CONFIG_STR_Valeur")
        End If
        DB.Reader_Close()

        Return result
    End Function

    Public Sub Set_Valeur(CONFIG_STR_ID As eID, CONFIG_STR_Valeur As String)
        Dim DB As New ClsDatabase_Access_2003
        Try
            Set_Valeur(CONFIG_STR_ID, CONFIG_STR_Valeur, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
    End Sub

    Public Sub Set_Valeur(CONFIG_STR_ID As eID, CONFIG_STR_Valeur As String, DB As ClsDatabase_Access_2003)
        DB.SQL = "UPDATE CONFIG_STR SET "
        ' The text passes through SQL and is then wrapped in single quotes as a string literal.
        DB.SQL &= "CONFIG_STR_Valeur='" & SQL(CONFIG_STR_Valeur) & "' "
        DB.SQL &= "WHERE CONFIG_STR_ID=" & CONFIG_STR_ID

        DB.Execute()
    End Sub
End Module
End Namespace
