Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Nombre
Public Module ModNombre
    ''' <summary>Amounts are shown the French way: "1 234,56".</summary>
    Private ReadOnly Francais As New NumberFormatInfo With {.NumberDecimalSeparator = ",", .NumberGroupSeparator = " "}

    ''' <summary>
    ''' Reads what Format writes as well as typed text: ',' or '.' as the decimal separator, spaces
    ''' (thousands) ignored. Negatif tells whether a value below zero is allowed (Nombre) or refused
    ''' (NombrePositif, spreadsheet amounts). Text that is not a number, or a refused negative,
    ''' gives 0.
    ''' </summary>
    Public Function FromString(ByVal Valeur As String, ByVal Negatif As Boolean) As Decimal
        Dim Resultat As Decimal = 0
        Valeur = Replace(Regex.Replace(If(Valeur, ""), "\s", ""), ",", ".")
        If Not Decimal.TryParse(Valeur, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, Resultat) Then Return 0
        If Resultat < 0 And Not Negatif Then Return 0
        Return Resultat
    End Function

    ''' <summary>Unquoted literal with a '.' separator, for the SQL text and the XML export.</summary>
    Public Function SQL(ByVal Valeur As Decimal) As String
        Return Valeur.ToString(CultureInfo.InvariantCulture)
    End Function

    Public Function Format(ByVal Valeur As Decimal) As String
        Return Valeur.ToString("#,##0.00", Francais)
    End Function
End Module
End Namespace
