''' <summary>
''' Progress window shown (not modal) while an image is processed; the caller drives Progression
''' and disposes the window when done.
''' </summary>
Public Class frmTraitement
    ''' <summary>
    ''' Puts the window above the others with an empty bar, and the wait cursor on it.
    ''' </summary>
    Public Sub Init()
        Me.TopMost = True
        Me.Cursor = Cursors.WaitCursor
        Progression.Value = Progression.Minimum
    End Sub
End Class
