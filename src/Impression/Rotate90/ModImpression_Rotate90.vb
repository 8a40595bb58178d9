' Draws text, lines and images turned 90° clockwise on a print page. Each call resets the page
' transform, rotates 90°, and maps the caller's Y through the container height. It then draws and
' resets the transform again, so any transform set before the call is lost. Under the rotation a
' point (x, y) lands at device (−y, x), so drawing at (X, −(Height − Y)) places it at device
' (Height − Y, X).
Imports Microsoft.VisualBasic
Imports SD = System.Drawing
Imports SDP = System.Drawing.Printing
Imports SDD = System.Drawing.Drawing2D

Namespace Impression.Rotate90
Public Module ModImpression_Rotate90

#Region "Texte"


    ''' <summary>
    ''' Forwards the zone's fields.
    ''' </summary>
    Public Sub Texte_Zone(ByVal Valeur As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal Couleur As SD.Color,
                     ByVal Zone As SD.RectangleF, ByVal Container As SD.RectangleF, Optional ByVal Align_X As ModImpression.eAlign_X = ModImpression.eAlign_X.Gauche, Optional ByVal Align_Y As ModImpression.eAlign_Y = ModImpression.eAlign_Y.Haut)


        Texte_Zone(Valeur, Police, e, Couleur, Zone.X, Zone.Y, Zone.Width, Zone.Height, Container, Align_X, Align_Y)

    End Sub

    Public Sub Texte_Zone(ByVal Valeur As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal Couleur As SD.Color,
                         ByVal X As Single, ByVal Y As Single,
                         ByVal Largeur As Single, ByVal Hauteur As Single,
                         ByVal Container As SD.RectangleF,
                         Optional ByVal Align_X As ModImpression.eAlign_X = ModImpression.eAlign_X.Gauche,
                         Optional ByVal Align_Y As ModImpression.eAlign_Y = ModImpression.eAlign_Y.Haut)

        ' The reset drops any earlier transform, so Zone and Container are taken in untransformed
        ' page units.
        e.Graphics.ResetTransform()

        e.Graphics.RotateTransform(90, SDD.MatrixOrder.Append)

        Dim Sf As New SD.StringFormat
        ' Explicit mapping to StringAlignment; values outside the enum keep the default Near.
        Select Case Align_X
            Case ModImpression.eAlign_X.Gauche
                Sf.Alignment = SD.StringAlignment.Near
            Case ModImpression.eAlign_X.Centre
                Sf.Alignment = SD.StringAlignment.Center
            Case ModImpression.eAlign_X.Droite
                Sf.Alignment = SD.StringAlignment.Far
        End Select

        Select Case Align_Y
            Case ModImpression.eAlign_Y.Haut
                Sf.LineAlignment = SD.StringAlignment.Near
            Case ModImpression.eAlign_Y.Centre
                Sf.LineAlignment = SD.StringAlignment.Center
            Case ModImpression.eAlign_Y.Bas
                Sf.LineAlignment = SD.StringAlignment.Far
        End Select

        Dim Rect As New SD.RectangleF(X, Y, Largeur, Hauteur)
        ' With Container.Height 180 and Y 20, the rectangle goes to rotated Y −160, which is
        ' device X 160, so a larger Y moves the text left on the sheet.
        Rect = New SD.RectangleF(Rect.X, (Container.Height - Rect.Y) * -1, Rect.Width, Rect.Height)


        ' Texte_Mm's Mono path scales around the current transform, so the rotation still applies
        ' there.
        ModImpression.Texte_Mm(e.Graphics, Valeur, Police, Rect, Sf, New SD.SolidBrush(Couleur))

        Sf.Dispose()
        Sf = Nothing
        Rect = Nothing

        ' The reset keeps the rotation from affecting drawing done after this call.
        e.Graphics.ResetTransform()
    End Sub

#End Region

#Region "Trait"


    ''' <summary>
    ''' Both end points use the same Y mapping as the text, so a line drawn with the same
    ''' coordinates as a text zone lines up with it.
    ''' </summary>
    Public Sub Ligne(ByVal e As SDP.PrintPageEventArgs, ByVal Pinceau As SD.Pen, ByVal Point_01 As SD.PointF, ByVal Point_02 As SD.PointF, ByVal Container As SD.RectangleF)

        e.Graphics.ResetTransform()
        e.Graphics.RotateTransform(90, SDD.MatrixOrder.Append)

        Point_01 = New SD.PointF(Point_01.X, (Container.Height - Point_01.Y) * -1)
        Point_02 = New SD.PointF(Point_02.X, (Container.Height - Point_02.Y) * -1)

        e.Graphics.DrawLine(Pinceau, Point_01, Point_02)

        e.Graphics.ResetTransform()
    End Sub

#End Region

#Region "Image"


    Public Sub Image(ByVal e As SDP.PrintPageEventArgs, ByVal Img As SD.Image, ByVal Zone As SD.RectangleF, ByVal Container As SD.RectangleF)


        e.Graphics.ResetTransform()

        e.Graphics.RotateTransform(90, SDD.MatrixOrder.Append)

        ' Only the top-left corner is mapped; width and height run along the rotated axes.
        Zone = New SD.RectangleF(Zone.X, (Container.Height - Zone.Y) * -1, Zone.Width, Zone.Height)

        e.Graphics.DrawImage(Img, Zone)

        e.Graphics.ResetTransform()

    End Sub

#End Region

End Module
End Namespace
