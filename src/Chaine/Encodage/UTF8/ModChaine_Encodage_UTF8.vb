Imports System.Text

Namespace Chaine.Encodage.UTF8
Public Module ModChaine_Encodage_UTF8

  Public Function ToDefault(Valeur As String) As String
    ' Encodes the text with the system default code page, then rereads those bytes as UTF-8.
    Return Encoding.UTF8.GetString(Encoding.Default.GetBytes(Valeur))
  End Function

End Module
End Namespace
