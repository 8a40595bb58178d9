' Reads and writes whole text files in one call, with the system default encoding unless another
' is given.
Imports System.IO
Imports System.Text

Namespace Fichiers.Texte
    Public Module ModFichier_Texte

        Public Function Lire(ByVal Fichier As String) As String
            Return Lire(Fichier, System.Text.Encoding.Default)
        End Function
        Public Function Lire(ByVal Fichier As String, ByVal Encodage As Encoding) As String
            ' A missing file reads as an empty string. Other open or read errors, such as a locked
            ' file, propagate to the caller.
            If File.Exists(Fichier) = False Then
                Return ""
            End If

            Dim FS As FileStream
            Dim Flux As StreamReader
            Dim Contenu As String = ""

            FS = New FileStream(Fichier, FileMode.Open, FileAccess.Read)
            Flux = New StreamReader(FS, Encodage)
            Try
                Contenu = Flux.ReadToEnd
                Flux.Close()
                FS.Close()
            Finally
                Flux.Dispose()
                FS.Dispose()
            End Try

            Return Contenu
        End Function

        Public Sub Ecrire(ByVal Contenu As String, ByVal Fichier As String)
            Ecrire(Contenu, Fichier, System.Text.Encoding.Default)
        End Sub
        Public Sub Ecrire(ByVal Contenu As String, ByVal Fichier As String, ByVal Encodage As Encoding)
            Dim FS As FileStream
            Dim Flux As StreamWriter

            ' FileMode.Create creates the file or truncates an existing one, so earlier content is
            ' replaced; a missing folder throws.
            FS = New FileStream(Fichier, FileMode.Create, FileAccess.Write)
            Flux = New StreamWriter(FS, Encodage)
            Try
                Flux.Write(Contenu)
                Flux.Close()
                FS.Close()
            Finally
                Flux.Dispose()
                FS.Dispose()
            End Try
        End Sub

    End Module
End Namespace
