' Holds the program's name and version values, and raises the version number stored through
' ModConfig_Int one step at a time, using a database object created and disposed within the call.
Imports MimeNex.Config.Int

Namespace General
''' <summary>
''' Module général
''' </summary>
''' <remarks></remarks>
Public Module ModGeneral

    Public Version_Nom As String = "1.0.2.0"
    Public Version_Num As Integer = 3

    Public Logiciel_Editeur As String = "Allarex-Software"
    Public Logiciel_Nom As String = "MimeNex"
    Public Site_URL As String = "http://www.allarex-software.example"

    ''' <summary>
    ''' Mets à jour l'application si cela est nécessaire
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub APPLICATION_Update()
        Dim Version As Integer
        Dim DB As New ClsDatabase_Access_2003

        Try
            Version = 0
            Version = ModConfig_Int.Get_Valeur(eID.VERSION_Num, DB)
            ' These are separate Ifs rather than ElseIf, so a stored 0 passes through 1 and 2 to 3
            ' in one call, saved after each step; values above 2 are left alone.
            If Version = 0 Then
                Version += 1
                ModConfig_Int.Set_Valeur(eID.VERSION_Num, Version, DB)
            End If
            If Version = 1 Then
                Version += 1
                ModConfig_Int.Set_Valeur(eID.VERSION_Num, Version, DB)
            End If
            If Version = 2 Then
                Version += 1
                ModConfig_Int.Set_Valeur(eID.VERSION_Num, Version, DB)
            End If
        Finally
            DB.Dispose()
        End Try
        DB = Nothing
    End Sub

End Module
End Namespace
