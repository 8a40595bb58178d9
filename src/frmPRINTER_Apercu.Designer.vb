<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPRINTER_Apercu
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPRINTER_Apercu))
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.Zoom = New System.Windows.Forms.TrackBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbShowPage = New System.Windows.Forms.ComboBox()
        Me.lblPage = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UsrPanel1 = New usrPanel()
        Me.picTitre = New System.Windows.Forms.PictureBox()
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.cmdImprimer = New C1.Win.C1Input.C1Button()
        Me.cmdAnnuler = New C1.Win.C1Input.C1Button()
        Me.cmdConfiguration = New C1.Win.C1Input.C1Button()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Apercu = New System.Windows.Forms.PrintPreviewControl()
        Me.UsrPanel2 = New usrPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdPAGE_Precedent = New C1.Win.C1Input.C1Button()
        Me.cmdPAGE_Suivant = New C1.Win.C1Input.C1Button()
        Me.UsrPanel3 = New usrPanel()
        CType(Me.Zoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanel1.SuspendLayout()
        CType(Me.picTitre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.UsrPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'Zoom
        '
        Me.Zoom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Zoom.AutoSize = False
        Me.Zoom.BackColor = System.Drawing.SystemColors.Control
        Me.Zoom.LargeChange = 10
        Me.Zoom.Location = New System.Drawing.Point(541, 19)
        Me.Zoom.Maximum = 500
        Me.Zoom.Name = "Zoom"
        Me.Zoom.Size = New System.Drawing.Size(243, 20)
        Me.Zoom.SmallChange = 5
        Me.Zoom.TabIndex = 28
        Me.Zoom.TickFrequency = 20
        Me.Zoom.Value = 100
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(492, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Zoom : "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Nombre de pages à afficher : "
        '
        'cmbShowPage
        '
        Me.cmbShowPage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShowPage.FormattingEnabled = True
        Me.cmbShowPage.Items.AddRange(New Object() {"1", "2", "4", "8", "12"})
        Me.cmbShowPage.Location = New System.Drawing.Point(168, 19)
        Me.cmbShowPage.Name = "cmbShowPage"
        Me.cmbShowPage.Size = New System.Drawing.Size(53, 21)
        Me.cmbShowPage.TabIndex = 19
        '
        'lblPage
        '
        Me.lblPage.BackColor = System.Drawing.Color.Transparent
        Me.lblPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPage.Location = New System.Drawing.Point(371, 22)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(50, 13)
        Me.lblPage.TabIndex = 26
        Me.lblPage.Text = "???"
        Me.lblPage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(253, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Page en cours : "
        '
        'UsrPanel1
        '
        Me.UsrPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanel1.BackColor = System.Drawing.Color.White
        Me.UsrPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UsrPanel1.Controls.Add(Me.picTitre)
        Me.UsrPanel1.Controls.Add(Me.lblTitre)
        Me.UsrPanel1.Location = New System.Drawing.Point(-20, -13)
        Me.UsrPanel1.Name = "UsrPanel1"
        Me.UsrPanel1.Padding = New System.Windows.Forms.Padding(5)
        Me.UsrPanel1.Size = New System.Drawing.Size(868, 53)
        Me.UsrPanel1.TabIndex = 20
        '
        'picTitre
        '
        Me.picTitre.Image = My.Resources.Resources.imprimante_32
        Me.picTitre.Location = New System.Drawing.Point(22, 17)
        Me.picTitre.Name = "picTitre"
        Me.picTitre.Size = New System.Drawing.Size(32, 32)
        Me.picTitre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTitre.TabIndex = 14
        Me.picTitre.TabStop = False
        '
        'lblTitre
        '
        Me.lblTitre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTitre.Location = New System.Drawing.Point(60, 17)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(777, 32)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Aperçu avant impression"
        Me.lblTitre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Image = My.Resources.Resources.imprimante_16
        Me.cmdImprimer.Location = New System.Drawing.Point(659, 14)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(80, 25)
        Me.cmdImprimer.TabIndex = 18
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImprimer.UseVisualStyleBackColor = True
        Me.cmdImprimer.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.OfficeXP
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Image = My.Resources.Resources.annuler_16
        Me.cmdAnnuler.Location = New System.Drawing.Point(745, 14)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(80, 25)
        Me.cmdAnnuler.TabIndex = 19
        Me.cmdAnnuler.Text = "Annuler"
        Me.cmdAnnuler.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAnnuler.UseVisualStyleBackColor = True
        Me.cmdAnnuler.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.OfficeXP
        '
        'cmdConfiguration
        '
        Me.cmdConfiguration.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdConfiguration.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdConfiguration.Image = CType(resources.GetObject("cmdConfiguration.Image"), System.Drawing.Image)
        Me.cmdConfiguration.Location = New System.Drawing.Point(32, 14)
        Me.cmdConfiguration.Name = "cmdConfiguration"
        Me.cmdConfiguration.Size = New System.Drawing.Size(109, 25)
        Me.cmdConfiguration.TabIndex = 17
        Me.cmdConfiguration.Text = "Configuration"
        Me.cmdConfiguration.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdConfiguration.UseVisualStyleBackColor = True
        Me.cmdConfiguration.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.OfficeXP
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(-23, 1)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(906, 50)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 16
        Me.PictureBox5.TabStop = False
        '
        'Apercu
        '
        Me.Apercu.BackColor = System.Drawing.Color.SlateGray
        Me.Apercu.BackgroundImage = CType(resources.GetObject("Apercu.BackgroundImage"), System.Drawing.Image)
        Me.Apercu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Apercu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Apercu.Location = New System.Drawing.Point(5, 5)
        Me.Apercu.Name = "Apercu"
        Me.Apercu.Size = New System.Drawing.Size(783, 364)
        Me.Apercu.TabIndex = 14
        '
        'UsrPanel2
        '
        Me.UsrPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanel2.BackColor = System.Drawing.Color.White
        Me.UsrPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UsrPanel2.Controls.Add(Me.Apercu)
        Me.UsrPanel2.Location = New System.Drawing.Point(12, 115)
        Me.UsrPanel2.Name = "UsrPanel2"
        Me.UsrPanel2.Padding = New System.Windows.Forms.Padding(5)
        Me.UsrPanel2.Size = New System.Drawing.Size(793, 374)
        Me.UsrPanel2.TabIndex = 21
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdPAGE_Precedent)
        Me.GroupBox1.Controls.Add(Me.cmdPAGE_Suivant)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Zoom)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblPage)
        Me.GroupBox1.Controls.Add(Me.cmbShowPage)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(793, 53)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        '
        'cmdPAGE_Precedent
        '
        Me.cmdPAGE_Precedent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPAGE_Precedent.Image = CType(resources.GetObject("cmdPAGE_Precedent.Image"), System.Drawing.Image)
        Me.cmdPAGE_Precedent.Location = New System.Drawing.Point(340, 16)
        Me.cmdPAGE_Precedent.Name = "cmdPAGE_Precedent"
        Me.cmdPAGE_Precedent.Size = New System.Drawing.Size(25, 25)
        Me.cmdPAGE_Precedent.TabIndex = 16
        Me.cmdPAGE_Precedent.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdPAGE_Precedent.UseVisualStyleBackColor = True
        Me.cmdPAGE_Precedent.VisualStyle = C1.Win.C1Input.VisualStyle.Custom
        Me.cmdPAGE_Precedent.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Custom
        '
        'cmdPAGE_Suivant
        '
        Me.cmdPAGE_Suivant.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPAGE_Suivant.Image = CType(resources.GetObject("cmdPAGE_Suivant.Image"), System.Drawing.Image)
        Me.cmdPAGE_Suivant.Location = New System.Drawing.Point(427, 16)
        Me.cmdPAGE_Suivant.Name = "cmdPAGE_Suivant"
        Me.cmdPAGE_Suivant.Size = New System.Drawing.Size(25, 25)
        Me.cmdPAGE_Suivant.TabIndex = 15
        Me.cmdPAGE_Suivant.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdPAGE_Suivant.UseVisualStyleBackColor = True
        Me.cmdPAGE_Suivant.VisualStyle = C1.Win.C1Input.VisualStyle.Custom
        Me.cmdPAGE_Suivant.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Custom
        '
        'UsrPanel3
        '
        Me.UsrPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanel3.BackColor = System.Drawing.Color.White
        Me.UsrPanel3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UsrPanel3.Controls.Add(Me.cmdConfiguration)
        Me.UsrPanel3.Controls.Add(Me.cmdAnnuler)
        Me.UsrPanel3.Controls.Add(Me.cmdImprimer)
        Me.UsrPanel3.Controls.Add(Me.PictureBox5)
        Me.UsrPanel3.Location = New System.Drawing.Point(-20, 500)
        Me.UsrPanel3.Name = "UsrPanel3"
        Me.UsrPanel3.Padding = New System.Windows.Forms.Padding(5)
        Me.UsrPanel3.Size = New System.Drawing.Size(868, 53)
        Me.UsrPanel3.TabIndex = 21
        '
        'frmPRINTER_Apercu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(817, 551)
        Me.Controls.Add(Me.UsrPanel3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.UsrPanel2)
        Me.Controls.Add(Me.UsrPanel1)
        Me.Name = "frmPRINTER_Apercu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Apercu avant impression"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Zoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanel1.ResumeLayout(False)
        Me.UsrPanel1.PerformLayout()
        CType(Me.picTitre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.UsrPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Apercu As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbShowPage As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Zoom As System.Windows.Forms.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents cmdConfiguration As C1.Win.C1Input.C1Button
    Friend WithEvents cmdImprimer As C1.Win.C1Input.C1Button
    Friend WithEvents cmdAnnuler As C1.Win.C1Input.C1Button
    Friend WithEvents UsrPanel1 As usrPanel
    Friend WithEvents picTitre As PictureBox
    Friend WithEvents lblTitre As Label
    Friend WithEvents UsrPanel2 As usrPanel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmdPAGE_Precedent As C1.Win.C1Input.C1Button
    Friend WithEvents cmdPAGE_Suivant As C1.Win.C1Input.C1Button
    Friend WithEvents UsrPanel3 As usrPanel
End Class
