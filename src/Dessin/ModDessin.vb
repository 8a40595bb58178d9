' Tests whether one rectangle lies wholly within another, edge by edge; a shared edge still counts
' as inside, so a rectangle is inside an equal one.
Namespace Dessin
    Friend Module ModDessin

        Public Function Inside_Is(ByVal Zone As RectangleF, ByVal Container As RectangleF) As Boolean
            If Zone.Left < Container.Left Then
                Return False
            End If
            If Zone.Right > Container.Right Then
                Return False
            End If
            If Zone.Top < Container.Top Then
                Return False
            End If
            If Zone.Bottom > Container.Bottom Then
                Return False
            End If
            Return True
        End Function

    End Module
End Namespace
