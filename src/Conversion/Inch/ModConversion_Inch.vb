' ToMm converts thousandths of an inch through PrinterUnitConvert into hundredths of a millimetre
' and divides by 10; FromMm divides by 0.254 and truncates.
Imports System.Drawing.Printing

Namespace Conversion.Inch
Public Module ModConversion_Inch
    Public Function ToMm([Value] As Single) As Single
        Return PrinterUnitConvert.Convert([Value], PrinterUnit.ThousandthsOfAnInch, PrinterUnit.HundredthsOfAMillimeter) / 10
    End Function

    Public Function FromMm([Value] As Single) As Integer
        ' 10 gives 39.370…, which is truncated to 39.
        Return System.Math.Truncate([Value] / 0.254)
    End Function
End Module
End Namespace
