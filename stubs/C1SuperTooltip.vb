' Small stand-in for the ComponentOne C1SuperTooltip, written from the program's calls, handing on
' to the Windows Forms ToolTip (drawn with the tooltip's Font once one is given).
Namespace C1.Win.C1SuperTooltip

    Public Class C1SuperTooltip
        Inherits System.ComponentModel.Component

        Private ReadOnly Bulle As New ToolTip()
        Private _Font As Font

        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            Container.Add(Me)
            AddHandler Bulle.Popup, Sub(sender, e) If _Font IsNot Nothing Then e.ToolTipSize = TextRenderer.MeasureText(Bulle.GetToolTip(e.AssociatedControl), _Font) + New Size(8, 6)
            AddHandler Bulle.Draw, AddressOf Bulle_Draw
        End Sub

        Public Property Font As Font
            Get
                Return _Font
            End Get
            Set(ByVal value As Font)
                _Font = value
                Bulle.OwnerDraw = value IsNot Nothing
            End Set
        End Property

        Public Sub SetToolTip(ByVal Control As Control, ByVal Texte As String)
            Bulle.SetToolTip(Control, Texte)
        End Sub

        Private Sub Bulle_Draw(ByVal sender As Object, ByVal e As DrawToolTipEventArgs)
            e.DrawBackground()
            e.DrawBorder()
            ' The text is drawn as plain text, so any markup in it shows as typed, unlike
            ' C1SuperTooltip, which renders HTML content.
            TextRenderer.DrawText(e.Graphics, e.ToolTipText, _Font, e.Bounds, SystemColors.InfoText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Bulle.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
