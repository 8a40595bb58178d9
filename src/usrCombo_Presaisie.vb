''' <summary>
''' A plain ComboBox adding only the designer's component container.
''' </summary>
Public Class usrCombo_Presaisie
    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Sub Init(ByVal Table As String, ByVal DB As ClsDatabase_Access_2003)

    End Sub
End Class
