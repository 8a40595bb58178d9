' Declares the main application window as a Windows Forms form and holds its user interface as
' WithEvents fields: command menus and links, a toolbar, a docking tab page with a grid, step
' pictures, split containers, a combo box, custom panels, and non-visual workbook and PDF objects.
' Because each field is declared WithEvents, methods with Handles clauses on the form can bind to
' its events. The constructor runs InitializeComponent to build the controls before anything else
' uses them. Dispose releases the components container first and then the base form, and the
' public startup flag records whether initialisation succeeded.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly. Each
    ''' WithEvents field is Nothing until an object is assigned to it. Reassigning the field moves
    ''' its Handles-bound event wiring from the old object to the new one.
    ''' </summary>
    Friend WithEvents cmdQuitter As C1.Win.C1Command.C1Command
    Friend WithEvents mnuFichier As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink10 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents mnuOutil As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents mnuAide As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink16 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdAide As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink18 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdFAQ As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink19 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdAbout As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink12 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink14 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink17 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdBANQUE_Gestion02 As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink20 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdORDRE_Gestion As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink15 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdUTILISATEUR_Gestion As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink21 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents mnuSauvegarde As C1.Win.C1Command.C1CommandMenu
    Friend WithEvents C1CommandLink22 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdSAUVEGARDE_Sauvegarder As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink23 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdSAUVEGARDE_Restaurer As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink11 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdCHEQUE_Historique As C1.Win.C1Command.C1Command
    Friend WithEvents ongPlusieurs_Excel_Apercu As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents tabEXCEL_PLUSIEURS_Listing As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents picETAPE_03 As System.Windows.Forms.PictureBox
    Friend WithEvents picETAPE_02 As System.Windows.Forms.PictureBox
    Friend WithEvents picETAPE_01 As System.Windows.Forms.PictureBox
    Friend WithEvents UsrPanel4 As usrPanel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgListEtape As System.Windows.Forms.ImageList
    Friend WithEvents picAlpsoftware As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These are component objects the form holds rather than visible controls. They hold an Excel
    ''' workbook and a PDF document for code on the form to fill and save.
    ''' </summary>
    Friend WithEvents C1XLBook1 As C1.C1Excel.C1XLBook
    Friend WithEvents C1PdfDocument1 As C1.C1Pdf.C1PdfDocument
    Friend WithEvents cmbUN_CHEQUE_Ordre As System.Windows.Forms.ComboBox
    Friend WithEvents usrCHEQUE_Recto_Apercu As usrCHEQUE_Recto
    Friend WithEvents C1ToolBar2 As C1.Win.C1Command.C1ToolBar
    ''' <summary>
    ''' These links place commands on the toolbar. Several commands can share one link set, so
    ''' changing a link's command changes what the toolbar button runs.
    ''' </summary>
    Friend WithEvents lnkVERSO_ALIGN_X_Centre As C1.Win.C1Command.C1CommandLink
    Friend WithEvents lnkVERSO_ALIGN_X_Droite As C1.Win.C1Command.C1CommandLink
    Friend WithEvents lnkVERSO_ALIGN_Y_Haut As C1.Win.C1Command.C1CommandLink
    Friend WithEvents lnkVERSO_ALIGN_Y_Centre As C1.Win.C1Command.C1CommandLink
    Friend WithEvents lnkVERSO_ALIGN_Y_Bas As C1.Win.C1Command.C1CommandLink
    Friend WithEvents lnkVERSO_Police As C1.Win.C1Command.C1CommandLink
    Friend WithEvents lnkVERSO_Couleur As C1.Win.C1Command.C1CommandLink
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents UsrCHEQUE_Verso_Apercu As usrCHEQUE_Verso
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents C1CommandLink13 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdALPENVELOPPE_Executer As C1.Win.C1Command.C1Command
    Friend WithEvents lnkVERSO_ALIGN_X_Gauche As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink24 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdAssistance_Distance As C1.Win.C1Command.C1Command
    Friend WithEvents cmdIMPRIMANTE_Sens_2 As C1.Win.C1Command.C1Command
    Friend WithEvents lnkIMPRIMANTE_Sens_2 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdVERSO_ALIGN_X_Gauche As C1.Win.C1Command.C1Command

    ''' <summary>
    ''' Public and True by default, so a caller that reads it sees success unless something sets it
    ''' to False. Init and the loading screen set it to False when a startup step fails.
    ''' </summary>
    Public Init_Result_Ok As Boolean = True

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed and its window handle is released
        ' even if disposing the child components throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed objects must
            ' not be touched. The check for Nothing covers a form that never needed a components
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing disposing on unchanged lets the base class tell apart explicit disposal from
            ' finalization in the same way.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because every control field above is Nothing until it
    ''' returns. Code added to this constructor that reads a control belongs after the call, or it
    ''' will get a null reference.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
