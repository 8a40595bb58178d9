Namespace Chaine
Public Module ModChaine

  ' CONSTRUCTION CHAINES SQL

  Public Function SQL(Valeur As String) As String
    ' Doubles each single quote for SQL literals, so "l'eau" becomes "l''eau".
    Return Replace(Valeur, "'", "''")
  End Function


  Public Function LettreToIndex(Lettre As String) As Integer
    ' Uses the code of the first character, so "A" gives 0, "C" gives 2 and lowercase letters give
    ' 32 or more.
    Return Asc(Lettre) - 65
  End Function


  Public Function Capitalise(Valeur As String) As String

    If (Valeur = "") Then Return ""

    Dim i As Integer = 1
    Dim R As String = ""

    ' Each character is uppercased if it is first or follows a space or hyphen, and lowercased
    ' otherwise, so "jean-PIERRE dupont" gives "Jean-Pierre Dupont".
    For i = 1 To Len(Valeur)

      If (i = 1) Then R += UCase(Mid(Valeur, i, 1)) : Continue For

      If (Mid(Valeur, i - 1, 1) = " ") Or (Mid(Valeur, i - 1, 1) = "-") Then
        R += UCase(Mid(Valeur, i, 1))
      Else
        R += LCase(Mid(Valeur, i, 1))
      End If

    Next

    Return R

  End Function


  Public Function Capitalise_Simple(Valeur As String) As String

    If (Valeur = "") Then Return ""

    ' Only the first character is uppercased and the rest lowercased, so "hELLO World" gives
    ' "Hello world".
    Return UCase(Mid(Valeur, 1, 1)) & LCase(Mid(Valeur, 2))

  End Function


  ' SANITIZE FONCTION

  Public Function Sanitize(Donnees As String) As String

    Donnees = Trim(Donnees)
    ' Lowercasing first makes the keyword removals below match any casing.
    Donnees = LCase(Donnees)

    Donnees = Replace(Donnees, "=", "")
    Donnees = Replace(Donnees, """""", "")

    Donnees = Replace(Donnees, " or ", "")
    Donnees = Replace(Donnees, " and ", "")
    Donnees = Replace(Donnees, "or ", "")
    Donnees = Replace(Donnees, "and ", "")
    Donnees = Replace(Donnees, " or", "")
    Donnees = Replace(Donnees, " and", "")

    Donnees = Replace(Donnees, "--", "")
    ' Matches anywhere in the text, not only whole words, so "fromage" becomes "age".
    Donnees = Replace(Donnees, "from", "")
    Donnees = Replace(Donnees, "select", "")
    Donnees = Replace(Donnees, "insert", "")
    Donnees = Replace(Donnees, "update", "")
    Donnees = Replace(Donnees, "delete", "")
    Donnees = Replace(Donnees, "drop", "")

    Donnees = Replace(Donnees, "-shutdown", "")
    Donnees = Replace(Donnees, "<script", "")
    Donnees = Replace(Donnees, "http", "")
    Donnees = Replace(Donnees, "&lt;script", "")

    ' Angle brackets are escaped only after the script removals, so the "&lt;script" removal above
    ' acts only on text that arrived already escaped.
    Donnees = Replace(Donnees, "<", "&lt;")
    Donnees = Replace(Donnees, ">", "&gt;")

    Return Donnees

  End Function


  ' ENLEVER ACCENT D'UNE CHAINE

  Public Function Accent_Enlever(Chaine As String) As String

    ' Characters with no byte in code page 1251 are replaced by the encoder, and ASCII decoding
    ' turns each byte above 127 into "?".
    Dim WinBytes() As Byte = System.Text.Encoding.GetEncoding(1251).GetBytes(Chaine)
    Dim AsciiString As String = System.Text.Encoding.ASCII.GetString(WinBytes)

    Return AsciiString

  End Function


  ' FORMAT

  ' Format_Code :
  ' -------------

  Public Function Format_Code(Code As String, Nom As String) As String

    Dim Chaine As String = Nom

    If (Code <> "") Then
      ' ("12", "Paris") gives "Paris [12]", and an empty code leaves the name alone.
      Chaine += " [" & Code & "]"
    End If

    Return Chaine

  End Function


  ' CHAINE VERS TABLEAU

  Public Function EnumerateurToArray(Chaine As String, Optional Separateur_Caractere As String = ",") As String()

    Dim Chaines() As String = New String() {}
    Dim Chaines_Valeurs() As String = New String() {}

    Dim i As Integer = 0

    Chaines = Chaine.Split(Separateur_Caractere)

    ' Empty pieces are dropped and the result grows by one slot per kept piece, so "a,,b," gives
    ' {"a", "b"} and empty input gives an empty array.
    For i = 0 To Chaines.Length - 1
      If (Chaines(i) <> "") Then
        ReDim Preserve Chaines_Valeurs(Chaines_Valeurs.Length)
        Chaines_Valeurs(Chaines_Valeurs.Length - 1) = Chaines(i)
      End If
    Next

    Return Chaines_Valeurs

  End Function


  Public Function EnumerateurToArrayInt64(Chaine As String, Optional Separateur_Caractere As String = ",") As Int64()

    Dim Chaines() As String = New String() {}
    Dim Chaines_Valeurs() As Int64 = New Int64() {}

    Dim i As Integer = 0

    Chaines = Chaine.Split(Separateur_Caractere)

    For i = 0 To Chaines.Length - 1
      If (Chaines(i) <> "") Then
        ReDim Preserve Chaines_Valeurs(Chaines_Valeurs.Length)
        ' Val reads only the leading number, so "12x" gives 12 and "x" gives 0, which is kept
        ' because the piece is non-empty; CLng then rounds 3.7 to 4.
        Chaines_Valeurs(Chaines_Valeurs.Length - 1) = CLng(Val(Chaines(i)))
      End If
    Next

    Return Chaines_Valeurs

  End Function

End Module
End Namespace
