' Tient la place d'Allarex-Enveloppe, le logiciel d'enveloppes de l'éditeur, que le menu de
' MimeNex lance sous ce nom d'exécutable : une simple fenêtre qui dit ce qu'elle est.
Module ModEnveloppe
    Sub Main()
        Dim Feuil As New Form With {.Text = "Allarex-Enveloppe", .ClientSize = New Size(480, 80), .StartPosition = FormStartPosition.CenterScreen}
        Feuil.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, _
            .Text = "Programme de remplacement d'Allarex-Enveloppe, le logiciel d'enveloppes de l'éditeur."})
        Application.Run(Feuil)
    End Sub
End Module
