' Multiplies centimetres by 10 to give millimetres.
Namespace Conversion.Cm
Public Module ModConversion_Cm
    ''' <summary>
    ''' The Integer return rounds the result, so 1.25 cm gives 12.5 and then 12.
    ''' </summary>
    Public Function ToMm(Valeur As Decimal) As Integer
        Return Valeur * 10
    End Function

    Public Function ToMm(Zone As RectangleF) As RectangleF
        Return New RectangleF(ToMm(Zone.X), ToMm(Zone.Y), ToMm(Zone.Width), ToMm(Zone.Height))
    End Function
End Module
End Namespace
