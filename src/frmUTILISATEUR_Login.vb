Public Class frmUTILISATEUR_Login
    Public Sub Init()
        txtLogin.Text = ""
        txtPassword.Text = ""
    End Sub

    ''' <summary>
    ''' ID de l'utilisateur actif qui a cet identifiant et ce mot de passe, 0 si aucun.
    ''' </summary>
    Public Shared Function Verifier(ByVal Login As String, ByVal Password As String, ByVal DB As ClsDatabase_Access_2003) As Int64
        Dim ID As Int64 = 0
        DB.SQL = "SELECT UTILISATEUR_ID, UTILISATEUR_Password FROM UTILISATEUR WHERE UTILISATEUR_Login=? AND UTILISATEUR_Inactif=0"
        DB.Parametres.Add(Login)
        DB.Reader()
        Do While ID = 0 AndAlso DB.Reader_Next
            If UTILISATEUR.ModUtilisateur.Password_Verifier(Password, DB.Read("UTILISATEUR_Password")) Then ID = CType(DB.Read("UTILISATEUR_ID"), Int64)
        Loop
        DB.Reader_Close()
        Return ID
    End Function

    ''' <summary>Un couple inconnu laisse la feuille ouverte ; sinon l'utilisateur devient l'utilisateur actif.</summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim DB As New ClsDatabase_Access_2003
        Dim ID As Int64 = Verifier(txtLogin.Text, txtPassword.Text, DB)
        DB.Dispose() : DB = Nothing
        If ID = 0 Then
            MsgBox("Identifiant ou mot de passe incorrect.", MsgBoxStyle.Exclamation, "Allarex-Chèque")
            txtPassword.Focus()
            Exit Sub
        End If
        UTILISATEUR.ModUtilisateur.curUTILISATEUR_ID = ID
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
