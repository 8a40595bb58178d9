' Stores and loads verso layouts in the VERSO table: text, X and Y alignment, font, colour and a
' signature flag. Enregistrer reads these settings from the Mainform controls and its preview,
' looks up a record by the name typed in the save form, and then updates that record or inserts a
' new one. Ouvrir lets the user pick a record, loads it through Init and applies it to the
' Mainform with ToMainform, which works as the reverse of Enregistrer. Enums and the font style
' are stored as integers and the colour as an HTML string, and Init converts each back. Supprimer
' only flags a record as inactive.
Imports System.Data.OleDb
Imports MimeNex.Impression
Imports MimeNex.Chaine
Imports MimeNex.Bool

Namespace VERSO
Public Module ModVERSO

#Region "Structures"

    ''' <summary>Données de la table</summary>
    Public Structure sData
        Dim Result As DialogResult
        Dim VERSO_ID As Int64
        Dim VERSO_Nom As String
        Dim VERSO_Content As String
        Dim VERSO_Align_X As eAlign_X
        Dim VERSO_Align_Y As eAlign_Y
        Dim VERSO_Police_Nom As String
        Dim VERSO_Police_Taille As Single
        Dim VERSO_Police_Style As FontStyle
        Dim VERSO_Couleur As Color
        Dim VERSO_Signature_Is As Boolean
        Dim VERSO_Inactif As Boolean
    End Structure

#End Region

#Region "Listing/Ajout/Modif/Suppr/Get"

    ''' <summary>Ouvrir un verso</summary>
    Public Sub Ouvrir(ByVal Main As Mainform)
        Dim Feuil As New frmVERSO_Ouvrir
        Feuil.Init()
        If Feuil.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The selected listing row supplies only VERSO_ID; the full record is then read again
            ' from the base.
            ToMainform(Main, Init(CLng(Feuil.tabListing(Feuil.tabListing.Row, "VERSO_ID"))))
        End If
        Feuil.Dispose() : Feuil = Nothing
    End Sub

    ''' <summary>Ajout ou modification d'un verso depuis le Mainform</summary>
    Public Sub Enregistrer(ByVal Main As Mainform)
        Dim Feuil As New frmVERSO_Enregistrer
        Feuil.Init()
        If Feuil.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim DB As ClsDatabase_Access_2003

            Dim Data As sData = Init()
            DB = New ClsDatabase_Access_2003
            ' The name serves as the lookup key: when this returns an existing ID the save
            ' overwrites that record, and 0 leads to an insert.
            Data.VERSO_ID = Database.ModDatabase_Access.GetIDByNom(Feuil.txtVERSO_Nom.Text, "VERSO", DB)
            Data.VERSO_Nom = Feuil.txtVERSO_Nom.Text
            Data.VERSO_Content = Main.txtVERSO_Content.Text
            ' If more than one button is checked, the last test wins; if none is checked, the Init
            ' values Gauche and Haut remain.
            If Main.cmdVERSO_ALIGN_X_Gauche.Checked Then Data.VERSO_Align_X = eAlign_X.Gauche
            If Main.cmdVERSO_ALIGN_X_Centre.Checked Then Data.VERSO_Align_X = eAlign_X.Centre
            If Main.cmdVERSO_ALIGN_X_Droite.Checked Then Data.VERSO_Align_X = eAlign_X.Droite
            If Main.cmdVERSO_ALIGN_Y_Haut.Checked Then Data.VERSO_Align_Y = eAlign_Y.Haut
            If Main.cmdVERSO_ALIGN_Y_Centre.Checked Then Data.VERSO_Align_Y = eAlign_Y.Centre
            If Main.cmdVERSO_ALIGN_Y_Bas.Checked Then Data.VERSO_Align_Y = eAlign_Y.Bas
            ' Font and colour come from the preview control, not from separate form fields.
            Data.VERSO_Police_Nom = Main.UsrCHEQUE_Verso_Apercu.Verso_Police.Name
            Data.VERSO_Police_Taille = Main.UsrCHEQUE_Verso_Apercu.Verso_Police.Size
            Data.VERSO_Police_Style = Main.UsrCHEQUE_Verso_Apercu.Verso_Police.Style
            Data.VERSO_Couleur = Main.UsrCHEQUE_Verso_Apercu.Verso_Couleur
            Data.VERSO_Signature_Is = Main.chkVERSO_SIGNATURE_Is.Checked
            Data.VERSO_Inactif = False

            If Data.VERSO_ID = 0 Then
                DB.SQL = "INSERT INTO VERSO (" & _
                            "VERSO_Nom, " & _
                            "VERSO_Content, " & _
                            "VERSO_Align_X, " & _
                            "VERSO_Align_Y, " & _
                            "VERSO_Police_Nom, " & _
                            "VERSO_Police_Taille, " & _
                            "VERSO_Police_Style, " & _
                            "VERSO_Couleur, " & _
                            "VERSO_Signature_Is, " & _
                            "VERSO_Inactif" & _
                             ") VALUES ("
                DB.SQL &= "'" & SQL(Data.VERSO_Nom) & "', "
                DB.SQL &= "'" & SQL(Data.VERSO_Content) & "', "
                ' Alignments and the font style are written as their integer values, which Init
                ' casts back to the same types.
                DB.SQL &= "" & Entier.ModEntier.SQL(CInt(Data.VERSO_Align_X)) & ", "
                DB.SQL &= "" & Entier.ModEntier.SQL(CInt(Data.VERSO_Align_Y)) & ", "
                DB.SQL &= "'" & SQL(Data.VERSO_Police_Nom) & "', "
                ' The Single size is converted to Decimal so that ModNombre.SQL can format it.
                DB.SQL &= "" & Nombre.ModNombre.SQL(CDec(Data.VERSO_Police_Taille)) & ", "
                DB.SQL &= "" & Entier.ModEntier.SQL(CInt(Data.VERSO_Police_Style)) & ", "
                ' The colour is stored as an HTML colour string, and ModCouleur_Html.ToColor turns
                ' it back when loading.
                DB.SQL &= "'" & SQL(Couleurs.HTML.ModCouleur_Html.FromColor(Data.VERSO_Couleur)) & "', "
                DB.SQL &= "" & ToInt(Data.VERSO_Signature_Is) & ", "
                DB.SQL &= "" & ToInt(Data.VERSO_Inactif) & ");"
                Data.VERSO_ID = DB.Insert("VERSO")
            Else
                ' The update leaves VERSO_Inactif as it is.
                DB.SQL = "UPDATE VERSO SET "
                DB.SQL &= "VERSO_Nom='" & SQL(Data.VERSO_Nom) & "', "
                DB.SQL &= "VERSO_Content='" & SQL(Data.VERSO_Content) & "', "
                DB.SQL &= "VERSO_Align_X=" & Entier.ModEntier.SQL(CInt(Data.VERSO_Align_X)) & ", "
                DB.SQL &= "VERSO_Align_Y=" & Entier.ModEntier.SQL(CInt(Data.VERSO_Align_Y)) & ", "
                DB.SQL &= "VERSO_Police_Nom='" & SQL(Data.VERSO_Police_Nom) & "', "
                DB.SQL &= "VERSO_Police_Taille=" & Nombre.ModNombre.SQL(CDec(Data.VERSO_Police_Taille)) & ", "
                DB.SQL &= "VERSO_Police_Style=" & Entier.ModEntier.SQL(CInt(Data.VERSO_Police_Style)) & ", "
                DB.SQL &= "VERSO_Couleur='" & SQL(Couleurs.HTML.ModCouleur_Html.FromColor(Data.VERSO_Couleur)) & "', "
                DB.SQL &= "VERSO_Signature_Is=" & ToInt(Data.VERSO_Signature_Is) & " "
                DB.SQL &= "WHERE VERSO_ID=" & Data.VERSO_ID
                DB.Execute()
            End If

            ' The connection exists only on the OK path, so a cancelled dialog never opens one.
            DB.Dispose() : DB = Nothing
        End If
        Feuil.Dispose() : Feuil = Nothing
    End Sub

    ''' <summary>Suppression d'une structure en base</summary>
    Public Function Supprimer(ByVal VERSO_ID As Int64) As Boolean
        Dim DB As New ClsDatabase_Access_2003
        ' No returns False and leaves the record active.
        If MsgBox("Etes-vous sûr de vouloir supprimer cet item ?", MsgBoxStyle.YesNo, "Confirmation avant suppression") = MsgBoxResult.No Then
            DB.Dispose() : DB = Nothing
            Return False
        End If
        Supprimer(VERSO_ID, DB)
        DB.Dispose() : DB = Nothing
        Return True
    End Function

    ''' <summary>Suppression d'une structure en base</summary>
    Public Sub Supprimer(ByVal VERSO_ID As Int64, ByVal DB As ClsDatabase_Access_2003)
        ' The row is kept; only its inactive flag becomes 1.
        DB.SQL = "UPDATE VERSO SET VERSO_Inactif=1 WHERE VERSO_ID=" & VERSO_ID
        DB.Execute()
    End Sub

    ''' <summary>Définit le Mainform avec les données verso sélectionnées</summary>
    Public Sub ToMainform(Main As Mainform, Data As sData)
        ' A new Font is built from the stored name, size and style, replacing the preview's font
        ' outright.
        Main.UsrCHEQUE_Verso_Apercu.Verso_Police = New Font(Data.VERSO_Police_Nom, Data.VERSO_Police_Taille, Data.VERSO_Police_Style)
        Main.UsrCHEQUE_Verso_Apercu.Verso_Couleur = Data.VERSO_Couleur
        Main.txtVERSO_Content.Text = Data.VERSO_Content

        ' Alignment is applied through the Mainform's own click handlers, with the matching button
        ' as sender, so the form reacts as it does to a user click; a value outside the enum
        ' matches no case and leaves the current alignment unchanged.
        Select Case Data.VERSO_Align_X
            Case eAlign_X.Gauche
                Main.cmdVERSO_ALIGN_X_Click(Main.cmdVERSO_ALIGN_X_Gauche, Nothing)
            Case eAlign_X.Centre
                Main.cmdVERSO_ALIGN_X_Click(Main.cmdVERSO_ALIGN_X_Centre, Nothing)
            Case eAlign_X.Droite
                Main.cmdVERSO_ALIGN_X_Click(Main.cmdVERSO_ALIGN_X_Droite, Nothing)
        End Select

        Select Case Data.VERSO_Align_Y
            Case eAlign_Y.Haut
                Main.cmdVERSO_ALIGN_Y_Click(Main.cmdVERSO_ALIGN_Y_Haut, Nothing)
            Case eAlign_Y.Centre
                Main.cmdVERSO_ALIGN_Y_Click(Main.cmdVERSO_ALIGN_Y_Centre, Nothing)
            Case eAlign_Y.Bas
                Main.cmdVERSO_ALIGN_Y_Click(Main.cmdVERSO_ALIGN_Y_Bas, Nothing)
        End Select

        Main.chkVERSO_SIGNATURE_Is.Checked = Data.VERSO_Signature_Is
    End Sub

    ''' <summary> Initialisation d'une structure dans NEW </summary>
    Public Function Init() As sData
        ' Defaults for a new verso: Arial 10 regular, black, no signature, active, ID 0 and Result
        ' Cancel.
        Dim Data As sData
        With Data
            .Result = Windows.Forms.DialogResult.Cancel
            .VERSO_ID = 0
            .VERSO_Nom = ""
            .VERSO_Content = ""
            .VERSO_Align_X = eAlign_X.Gauche
            .VERSO_Align_Y = eAlign_Y.Haut
            .VERSO_Police_Nom = "Arial"
            .VERSO_Police_Taille = 10.0!
            .VERSO_Police_Style = FontStyle.Regular
            .VERSO_Couleur = Color.Black
            .VERSO_Signature_Is = False
            .VERSO_Inactif = False
        End With
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal VERSO_ID As Int64) As sData
        Dim Data As sData = Init()
        Dim DB As New ClsDatabase_Access_2003
        Data = Init(VERSO_ID, DB)
        DB.Dispose() : DB = Nothing
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal VERSO_ID As Int64, ByVal DB As ClsDatabase_Access_2003) As sData
        Dim Data As sData = Init()
        DB.SQL &= "SELECT * "
        DB.SQL &= "FROM VERSO "
        DB.SQL &= "WHERE VERSO_ID=" & VERSO_ID
        DB.Reader()
        ' Result becomes OK only when a row exists; for a missing ID the defaults come back, so
        ' Ouvrir would then show empty text in Arial 10 black.
        If DB.Reader_Next Then
            Data.Result = Windows.Forms.DialogResult.OK
            Data.VERSO_ID = CType(DB.Read("VERSO_ID"), Int64)
            Data.VERSO_Nom = CType(DB.Read("VERSO_Nom"), String)
            Data.VERSO_Content = CType(DB.Read("VERSO_Content"), String)
            ' Read returns an Object, so it is converted to Integer before the cast to each enum.
            Data.VERSO_Align_X = CType(CInt(DB.Read("VERSO_Align_X")), eAlign_X)
            Data.VERSO_Align_Y = CType(CInt(DB.Read("VERSO_Align_Y")), eAlign_Y)
            Data.VERSO_Police_Nom = CType(DB.Read("VERSO_Police_Nom"), String)
            ' The size is cast to Single, the type the Font constructor in ToMainform takes.
            Data.VERSO_Police_Taille = CType(DB.Read("VERSO_Police_Taille"), Single)
            Data.VERSO_Police_Style = CType(CInt(DB.Read("VERSO_Police_Style")), FontStyle)
            ' The HTML string written by Enregistrer is converted back into a Color here.
            Data.VERSO_Couleur = Couleurs.HTML.ModCouleur_Html.ToColor(CStr(DB.Read("VERSO_Couleur")))
            Data.VERSO_Signature_Is = FromInt(CType(DB.Read("VERSO_Signature_Is"), Int32))
            Data.VERSO_Inactif = FromInt(CType(DB.Read("VERSO_Inactif"), Int32))
        End If
        DB.Reader_Close()
        Return Data
    End Function

#End Region

End Module
End Namespace
