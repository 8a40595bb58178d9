Imports System.Globalization

Namespace Entier
Public Module ModEntier
    ''' <summary>
    ''' Negatif tells whether a value below zero is allowed (usrTexteBox Entier, hours) or refused
    ''' (EntierPositif, minutes). Text that is not a whole number, or a refused negative, gives 0.
    ''' </summary>
    Public Function FromString(ByVal Valeur As String, ByVal Negatif As Boolean) As Integer
        Dim Resultat As Integer = 0
        If Lire(Valeur, Negatif, Resultat) Then Return Resultat
        Return 0
    End Function

    Public Function Is_Entier(ByVal Valeur As String, ByVal Negatif As Boolean) As Boolean
        Dim Resultat As Integer = 0
        Return Lire(Valeur, Negatif, Resultat)
    End Function

    ''' <summary>Unquoted literal for the SQL text, whatever the current culture.</summary>
    Public Function SQL(ByVal Valeur As Integer) As String
        Return Valeur.ToString(CultureInfo.InvariantCulture)
    End Function

    Public Function Format(ByVal Valeur As Integer) As String
        Return Valeur.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Digits with an optional leading '-', spaces around ignored ("0000042" gives 42).</summary>
    Private Function Lire(ByVal Valeur As String, ByVal Negatif As Boolean, ByRef Resultat As Integer) As Boolean
        If Not Integer.TryParse(Trim(Valeur), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, Resultat) Then Return False
        Return Negatif Or Resultat >= 0
    End Function
End Module
End Namespace
