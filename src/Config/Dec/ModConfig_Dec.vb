' Reads and writes decimal settings in CONFIG_DEC, one row per eID. Each operation has an overload
' that opens its own ClsDatabase_Access_2003 and disposes it in Finally, and an overload that
' reuses the caller's connection. Writing runs an UPDATE, so the row for the ID must already
' exist.
Imports MimeNex.Nombre

Namespace Config.Dec
Public Module ModConfig_Dec
    Public Function Get_Valeur(CONFIG_DEC_ID As eID) As Decimal
        Dim Valeur As Decimal = 0
        Dim DB As New ClsDatabase_Access_2003
        Try
            Valeur = Get_Valeur(CONFIG_DEC_ID, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
        Return Valeur
    End Function

    ''' <summary>
    ''' Returns 0 when no row has this ID, so a stored 0 and a missing row look the same.
    ''' </summary>
    Public Function Get_Valeur(CONFIG_DEC_ID As eID, DB As ClsDatabase_Access_2003) As Decimal
        Dim result As Decimal = 0

        DB.SQL = "SELECT CONFIG_DEC_Valeur "
        DB.SQL &= "FROM CONFIG_DEC "
        DB.SQL &= "WHERE CONFIG_DEC_ID=" & CONFIG_DEC_ID

        DB.Reader()
        If DB.Reader_Next() = True Then
            result = DB.Read("CONFIG_DEC_Valeur")
        End If
        DB.Reader_Close()

        Return result
    End Function

    Public Sub Set_Valeur(CONFIG_DEC_ID As eID, CONFIG_DEC_Valeur As Decimal)
        Dim DB As New ClsDatabase_Access_2003
        Try
            Set_Valeur(CONFIG_DEC_ID, CONFIG_DEC_Valeur, DB)
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
    End Sub

    Public Sub Set_Valeur(CONFIG_DEC_ID As eID, CONFIG_DEC_Valeur As Decimal, DB As ClsDatabase_Access_2003)
        DB.SQL = "UPDATE CONFIG_DEC SET "
        ' The value is formatted by SQL and placed unquoted, as a numeric literal.
        DB.SQL &= "CONFIG_DEC_Valeur=" & SQL(CONFIG_DEC_Valeur) & " "
        DB.SQL &= "WHERE CONFIG_DEC_ID=" & CONFIG_DEC_ID

        DB.Execute()
    End Sub
End Module
End Namespace
