' Runs the main form's startup sequence: a loading dialog, an update step, a demo-mode dialog and
' an optional user login. Each later step runs only while Init_Result_Ok is True. The window title
' gets Version_Nom whatever the outcome.
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid


Imports C1.Win.C1Command

Imports MimeNex.General
Imports MimeNex.Licence
Imports MimeNex.Config.Bool

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents picGaldeza As System.Windows.Forms.PictureBox

#Region "Init - Form Load"

    Public Sub Init()

        Try
            Dim ofrmLoading As frmLOGICIEL_Loading
            ofrmLoading = New frmLOGICIEL_Loading
            ofrmLoading.Init(Me)
            ofrmLoading.ShowDialog()
            ofrmLoading.Dispose()
            ofrmLoading = Nothing
        Catch ex As Exception
            ' An exception from the loading dialog marks startup as failed, which skips the
            ' update, demo and login steps.
            Init_Result_Ok = False
        End Try
        If Init_Result_Ok = True Then APPLICATION_Update()
        If Init_Result_Ok = True Then
            If Demo_Is() = True Then
                Dim ofrmAccueil As frmDEBRIDAGE_Accueil
                ofrmAccueil = New frmDEBRIDAGE_Accueil
                ofrmAccueil.Init(Me)
                ofrmAccueil.ShowDialog()
                ofrmAccueil.Dispose()
                ofrmAccueil = Nothing
            End If
        End If
        If Init_Result_Ok = True Then
            If ModConfig_Bool.Get_Valeur(eID.UTILISATEUR_Is) = True Then
                Dim ofrmLogin As frmUTILISATEUR_Login
                ofrmLogin = New frmUTILISATEUR_Login
                ofrmLogin.Init()
                ' Any result other than OK, such as cancelling the login, marks startup as failed.
                If ofrmLogin.ShowDialog() <> DialogResult.OK Then Init_Result_Ok = False
                ofrmLogin.Dispose()
                ofrmLogin = Nothing
            End If
        End If
        Me.Text += " " & Version_Nom

    End Sub

#End Region

End Class
