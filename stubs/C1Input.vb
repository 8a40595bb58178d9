' Small stand-in for the ComponentOne C1Input button, written from the program's calls, handing on
' to the Windows Forms Button.
Namespace C1.Win.C1Input

    Public Enum VisualStyle
        Custom
        OfficeXP
    End Enum

    ''' <summary>
    ''' A plain Button; the ComponentOne look (VisualStyle) is kept as a setting only, Windows Forms
    ''' draws the button its own way.
    ''' </summary>
    Public Class C1Button
        Inherits Button

        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBaseStyle As VisualStyle
    End Class

End Namespace
