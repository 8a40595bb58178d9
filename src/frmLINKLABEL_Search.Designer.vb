<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLINKLABEL_Search
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLINKLABEL_Search))
        Me.txtRechercher = New System.Windows.Forms.TextBox()
        Me.C1SuperTooltip1 = New C1.Win.C1SuperTooltip.C1SuperTooltip(Me.components)
        Me.cmdAjouter = New System.Windows.Forms.PictureBox()
        Me.cmdSupprimer = New System.Windows.Forms.PictureBox()
        Me.cmdModifier = New System.Windows.Forms.PictureBox()
        Me.cmdAnnuler = New System.Windows.Forms.PictureBox()
        Me.cmdSelectionner = New System.Windows.Forms.PictureBox()
        Me.cmdSELECTIONNER_Tous = New System.Windows.Forms.LinkLabel()
        Me.picAgrandir = New System.Windows.Forms.PictureBox()
        Me.cmdSELECTIONNER_Aucun = New System.Windows.Forms.LinkLabel()
        Me.Controles = New MimeNex.usrPanel()
        Me.TabData = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.cmdAjouter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSupprimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdModifier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAnnuler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSelectionner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAgrandir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Controles.SuspendLayout()
        CType(Me.TabData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtRechercher
        '
        Me.txtRechercher.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtRechercher.Location = New System.Drawing.Point(0, 0)
        Me.txtRechercher.Name = "txtRechercher"
        Me.txtRechercher.Size = New System.Drawing.Size(284, 20)
        Me.txtRechercher.TabIndex = 0
        '
        'C1SuperTooltip1
        '
        Me.C1SuperTooltip1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        '
        'cmdAjouter
        '
        Me.cmdAjouter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAjouter.BackColor = System.Drawing.Color.Transparent
        Me.cmdAjouter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAjouter.Image = My.Resources.Resources.ajouter_16
        Me.cmdAjouter.Location = New System.Drawing.Point(149, 3)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(16, 16)
        Me.cmdAjouter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdAjouter.TabIndex = 19
        Me.cmdAjouter.TabStop = False
        Me.C1SuperTooltip1.SetToolTip(Me.cmdAjouter, "Ajouter")
        '
        'cmdSupprimer
        '
        Me.cmdSupprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSupprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdSupprimer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSupprimer.Image = My.Resources.Resources.supprimer_16
        Me.cmdSupprimer.Location = New System.Drawing.Point(193, 3)
        Me.cmdSupprimer.Name = "cmdSupprimer"
        Me.cmdSupprimer.Size = New System.Drawing.Size(16, 16)
        Me.cmdSupprimer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdSupprimer.TabIndex = 20
        Me.cmdSupprimer.TabStop = False
        Me.C1SuperTooltip1.SetToolTip(Me.cmdSupprimer, "Supprimer")
        '
        'cmdModifier
        '
        Me.cmdModifier.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModifier.BackColor = System.Drawing.Color.Transparent
        Me.cmdModifier.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdModifier.Image = My.Resources.Resources.modifier_16
        Me.cmdModifier.Location = New System.Drawing.Point(171, 3)
        Me.cmdModifier.Name = "cmdModifier"
        Me.cmdModifier.Size = New System.Drawing.Size(16, 16)
        Me.cmdModifier.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdModifier.TabIndex = 21
        Me.cmdModifier.TabStop = False
        Me.C1SuperTooltip1.SetToolTip(Me.cmdModifier, "Modifier")
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnnuler.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAnnuler.Image = My.Resources.Resources.annuler_16
        Me.cmdAnnuler.Location = New System.Drawing.Point(245, 4)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(16, 16)
        Me.cmdAnnuler.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdAnnuler.TabIndex = 22
        Me.cmdAnnuler.TabStop = False
        Me.C1SuperTooltip1.SetToolTip(Me.cmdAnnuler, "Annuler")
        '
        'cmdSelectionner
        '
        Me.cmdSelectionner.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectionner.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectionner.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSelectionner.Image = My.Resources.Resources.valider_16
        Me.cmdSelectionner.Location = New System.Drawing.Point(223, 4)
        Me.cmdSelectionner.Name = "cmdSelectionner"
        Me.cmdSelectionner.Size = New System.Drawing.Size(16, 16)
        Me.cmdSelectionner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdSelectionner.TabIndex = 25
        Me.cmdSelectionner.TabStop = False
        Me.C1SuperTooltip1.SetToolTip(Me.cmdSelectionner, "Valider")
        '
        'cmdSELECTIONNER_Tous
        '
        Me.cmdSELECTIONNER_Tous.ActiveLinkColor = System.Drawing.Color.Black
        Me.cmdSELECTIONNER_Tous.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSELECTIONNER_Tous.BackColor = System.Drawing.Color.Transparent
        Me.cmdSELECTIONNER_Tous.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSELECTIONNER_Tous.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.cmdSELECTIONNER_Tous.LinkColor = System.Drawing.Color.White
        Me.cmdSELECTIONNER_Tous.Location = New System.Drawing.Point(2, 5)
        Me.cmdSELECTIONNER_Tous.Name = "cmdSELECTIONNER_Tous"
        Me.cmdSELECTIONNER_Tous.Size = New System.Drawing.Size(40, 15)
        Me.cmdSELECTIONNER_Tous.TabIndex = 17
        Me.cmdSELECTIONNER_Tous.TabStop = True
        Me.cmdSELECTIONNER_Tous.Text = "Tous"
        Me.cmdSELECTIONNER_Tous.VisitedLinkColor = System.Drawing.Color.White
        '
        'picAgrandir
        '
        Me.picAgrandir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picAgrandir.BackColor = System.Drawing.Color.Transparent
        Me.picAgrandir.Cursor = System.Windows.Forms.Cursors.PanSE
        Me.picAgrandir.Image = CType(resources.GetObject("picAgrandir.Image"), System.Drawing.Image)
        Me.picAgrandir.Location = New System.Drawing.Point(267, 7)
        Me.picAgrandir.Name = "picAgrandir"
        Me.picAgrandir.Size = New System.Drawing.Size(12, 12)
        Me.picAgrandir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAgrandir.TabIndex = 24
        Me.picAgrandir.TabStop = False
        '
        'cmdSELECTIONNER_Aucun
        '
        Me.cmdSELECTIONNER_Aucun.ActiveLinkColor = System.Drawing.Color.Black
        Me.cmdSELECTIONNER_Aucun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSELECTIONNER_Aucun.BackColor = System.Drawing.Color.Transparent
        Me.cmdSELECTIONNER_Aucun.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSELECTIONNER_Aucun.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.cmdSELECTIONNER_Aucun.LinkColor = System.Drawing.Color.White
        Me.cmdSELECTIONNER_Aucun.Location = New System.Drawing.Point(48, 5)
        Me.cmdSELECTIONNER_Aucun.Name = "cmdSELECTIONNER_Aucun"
        Me.cmdSELECTIONNER_Aucun.Size = New System.Drawing.Size(50, 15)
        Me.cmdSELECTIONNER_Aucun.TabIndex = 18
        Me.cmdSELECTIONNER_Aucun.TabStop = True
        Me.cmdSELECTIONNER_Aucun.Text = "Aucun"
        Me.cmdSELECTIONNER_Aucun.VisitedLinkColor = System.Drawing.Color.White
        '
        'Controles
        '
        Me.Controles.BackColor = System.Drawing.Color.White
        Me.Controles.BackgroundImage = CType(resources.GetObject("Controles.BackgroundImage"), System.Drawing.Image)
        Me.Controles.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Controles.Controls.Add(Me.cmdSelectionner)
        Me.Controles.Controls.Add(Me.cmdAnnuler)
        Me.Controles.Controls.Add(Me.cmdSELECTIONNER_Aucun)
        Me.Controles.Controls.Add(Me.cmdModifier)
        Me.Controles.Controls.Add(Me.picAgrandir)
        Me.Controles.Controls.Add(Me.cmdSupprimer)
        Me.Controles.Controls.Add(Me.cmdSELECTIONNER_Tous)
        Me.Controles.Controls.Add(Me.cmdAjouter)
        Me.Controles.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Controles.Location = New System.Drawing.Point(0, 190)
        Me.Controles.Name = "Controles"
        Me.Controles.Padding = New System.Windows.Forms.Padding(5)
        Me.Controles.Size = New System.Drawing.Size(284, 25)
        Me.Controles.TabIndex = 30
        '
        'TabData
        '
        Me.TabData.AllowEditing = False
        Me.TabData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabData.AutoSearch = CType(2, C1.Win.C1FlexGrid.AutoSearchEnum)
        Me.TabData.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.TabData.ColumnInfo = "0,0,0,0,0,85,Columns:"
        Me.TabData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabData.ExtendLastCol = True
        Me.TabData.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.TabData.Location = New System.Drawing.Point(0, 20)
        Me.TabData.Name = "TabData"
        Me.TabData.Rows.Count = 12
        Me.TabData.Rows.DefaultSize = 17
        Me.TabData.Rows.Fixed = 0
        Me.TabData.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.TabData.Size = New System.Drawing.Size(284, 170)
        Me.TabData.StyleInfo = resources.GetString("TabData.StyleInfo")
        Me.TabData.TabIndex = 16
        '
        'frmLINKLABEL_Search
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(284, 215)
        Me.Controls.Add(Me.TabData)
        Me.Controls.Add(Me.txtRechercher)
        Me.Controls.Add(Me.Controles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLINKLABEL_Search"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmCOMBO_Search"
        CType(Me.cmdAjouter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSupprimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdModifier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAnnuler, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSelectionner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAgrandir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Controles.ResumeLayout(False)
        Me.Controles.PerformLayout()
        CType(Me.TabData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRechercher As System.Windows.Forms.TextBox
    Friend WithEvents C1SuperTooltip1 As C1.Win.C1SuperTooltip.C1SuperTooltip
    Friend WithEvents cmdAjouter As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSELECTIONNER_Tous As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdSupprimer As System.Windows.Forms.PictureBox
    Friend WithEvents picAgrandir As System.Windows.Forms.PictureBox
    Friend WithEvents cmdModifier As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSELECTIONNER_Aucun As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdAnnuler As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSelectionner As System.Windows.Forms.PictureBox
    Friend WithEvents Controles As MimeNex.usrPanel
    Friend WithEvents TabData As C1.Win.C1FlexGrid.C1FlexGrid
End Class
