' Loads, edits, saves, duplicates, soft-deletes and exports bank cheque templates kept in the
' BANQUE table, with one sData structure per row. Data moves in one direction. Init builds a
' default record or reads a row, an edit form shows it, SetData copies the form's text boxes back,
' and Memoriser inserts the record when BANQUE_ID is 0 or updates it otherwise. The user-facing
' routines each open and dispose their own ClsDatabase_Access_2003, while the overloads that take
' a DB let a caller run several queries on one connection. The export writes each requested row to
' an XML file, and the cheque-number helpers keep numbers as seven-digit zero-padded strings.
Imports System.Xml
Imports MimeNex.Bool
Imports MimeNex.Chaine
Imports MimeNex.DateHeure
Imports MimeNex.Entier
Imports MimeNex.Fichiers.Selecteur.Enregistrer
Imports MimeNex.Nombre
Imports MimeNex.Variables

Namespace BANQUE
''' <summary>
''' Holds only shared routines and one structure, with no module-level state, so every call depends
''' only on its arguments and the database.
''' </summary>
Public Module ModBANQUE
#Region "Structures de données"
    ''' <summary>
    ''' One BANQUE row in memory, plus the dialog outcome. Being a structure, it is copied on every
    ''' assignment and ByVal pass, which is why the routines return the updated copy instead of
    ''' changing it in place.
    ''' </summary>
    Public Structure sData
        ''' <summary>
        ''' Not a table column. Init sets it to Cancel, Init with an ID sets it to OK when the row
        ''' exists, and Ajouter and Modifier overwrite it with the edit form's result, which is the
        ''' only value they test before saving.
        ''' </summary>
        Public Result As DialogResult
        'Clé
        Public BANQUE_ID As Long
        'Général
        Public BANQUE_Nom As String
        ''' <summary>
        ''' Written to SQL as quoted text after ModChaine.SQL and exported to XML unchanged, like
        ''' BANQUE_DEVISE_Decimale.
        ''' </summary>
        Public BANQUE_DEVISE_Entier As String
        Public BANQUE_DEVISE_Decimale As String
        ''' <summary>
        ''' Integer in memory and in SQL (ModEntier.SQL), while the CHEQUE_Num helpers below work on
        ''' its seven-digit string form.
        ''' </summary>
        Public BANQUE_CHEQUE_Num_Last As Integer
        ''' <summary>
        ''' Each zone below is a group of four Decimal values (X, Y, Largeur, Hauteur). All of them
        ''' are parsed by ModNombre.FromString and written to both SQL and XML through
        ''' ModNombre.SQL.
        ''' </summary>
        Public BANQUE_CHEQUE_Largeur As Decimal
        Public BANQUE_CHEQUE_Hauteur As Decimal
        Public BANQUE_MONTANT_LETTRE_01_X As Decimal
        Public BANQUE_MONTANT_LETTRE_01_Y As Decimal
        Public BANQUE_MONTANT_LETTRE_01_Largeur As Decimal
        Public BANQUE_MONTANT_LETTRE_01_Hauteur As Decimal
        Public BANQUE_MONTANT_LETTRE_02_X As Decimal
        Public BANQUE_MONTANT_LETTRE_02_Y As Decimal
        Public BANQUE_MONTANT_LETTRE_02_Largeur As Decimal
        Public BANQUE_MONTANT_LETTRE_02_Hauteur As Decimal
        Public BANQUE_ORDRE_X As Decimal
        Public BANQUE_ORDRE_Y As Decimal
        Public BANQUE_ORDRE_Largeur As Decimal
        Public BANQUE_ORDRE_Hauteur As Decimal
        Public BANQUE_MONTANT_CHIFFRE_X As Decimal
        Public BANQUE_MONTANT_CHIFFRE_Y As Decimal
        Public BANQUE_MONTANT_CHIFFRE_Largeur As Decimal
        Public BANQUE_MONTANT_CHIFFRE_Hauteur As Decimal
        Public BANQUE_VILLE_X As Decimal
        Public BANQUE_VILLE_Y As Decimal
        Public BANQUE_VILLE_Largeur As Decimal
        Public BANQUE_VILLE_Hauteur As Decimal
        Public BANQUE_DATE_X As Decimal
        Public BANQUE_DATE_Y As Decimal
        Public BANQUE_DATE_Largeur As Decimal
        Public BANQUE_DATE_Hauteur As Decimal
        Public BANQUE_SIGNATURE_X As Decimal
        Public BANQUE_SIGNATURE_Y As Decimal
        Public BANQUE_SIGNATURE_Largeur As Decimal
        Public BANQUE_SIGNATURE_Hauteur As Decimal
        'Communs
        Public BANQUE_WEB_Code As String
        ''' <summary>
        ''' Saved as an Access date literal by Memoriser but exported as DateTime ticks, so the two
        ''' outputs use different formats.
        ''' </summary>
        Public BANQUE_WEB_Date As Date
        ''' <summary>
        ''' Soft-delete flag. It is stored as an integer through ModBool.ToInt, set to 1 by
        ''' Supprimer, and turned back into a Boolean by ModBool.FromInt.
        ''' </summary>
        Public BANQUE_Inactif As Boolean
    End Structure
#End Region

#Region "Procédures d'interface utilisateur"
    ''' <summary>
    ''' Shows the management form modally. ShowDialog blocks until the form closes, so Dispose runs
    ''' only afterwards, and the dialog result is ignored here.
    ''' </summary>
    Public Sub Gestion()
        Dim Feuil As New frmBANQUE_Gestion

        Feuil.Init()
        Feuil.ShowDialog()

        Feuil.Dispose()
        Feuil = Nothing
    End Sub

    ''' <summary>
    ''' Creates a new template through the edit form and returns it. On OK the returned Data carries
    ''' the BANQUE_ID the insert produced; on any other result nothing is written and the defaults
    ''' come back with that result.
    ''' </summary>
    Public Function Ajouter() As sData
        Dim Feuil As frmBANQUE_Modifier
        Dim Data As sData

        ' The defaults have BANQUE_ID 0, which is what later makes Memoriser take its INSERT
        ' branch.
        Data = Init()
        Feuil = New frmBANQUE_Modifier
        Feuil.Init(Data)
        ' The dialog result replaces the Cancel from Init, so the OK test below reflects only what
        ' the user chose.
        Data.Result = Feuil.ShowDialog()

        If Data.Result = DialogResult.OK Then
            ' SetData must run while the form is still alive, because it reads the text boxes;
            ' Memoriser then saves the record and fills in the new ID.
            Data = SetData(Data, Feuil)
            Data = Memoriser(Data)
        End If

        ' The form is disposed only after SetData has read its controls, whatever the dialog
        ' result was.
        Feuil.Dispose()
        Feuil = Nothing

        Return Data
    End Function

    ''' <summary>
    ''' Edits an existing template with the same flow as Ajouter. Because the loaded BANQUE_ID is
    ''' non-zero, Memoriser takes the UPDATE branch.
    ''' </summary>
    Public Function Modifier(ByVal BANQUE_ID As Long) As sData
        Dim Feuil As frmBANQUE_Modifier
        Dim Data As sData

        ' If no row matches, Init returns the defaults with BANQUE_ID 0. Pressing OK would then
        ' insert a new row instead of updating one.
        Data = Init(BANQUE_ID)
        Feuil = New frmBANQUE_Modifier
        Feuil.Init(Data)
        Data.Result = Feuil.ShowDialog()

        If Data.Result = DialogResult.OK Then
            Data = SetData(Data, Feuil)
            Data = Memoriser(Data)
        End If

        Feuil.Dispose()
        Feuil = Nothing

        Return Data
    End Function

    ''' <summary>
    ''' Copies a stored template into a new row without showing any form, and returns the copy with
    ''' its new ID. The Result and BANQUE_Inactif values are carried over from the source.
    ''' </summary>
    Public Function Dupliquer(ByVal BANQUE_ID As Long) As sData
        Dim DB As New ClsDatabase_Access_2003
        Dim Data As ModBANQUE.sData

        ' The connection is used only for the read. It is disposed straight away because Memoriser
        ' with one argument opens its own.
        Data = Init(BANQUE_ID, DB)
        DB.Dispose() : DB = Nothing
        ' Setting the ID to 0 is what turns the save into an INSERT instead of overwriting the
        ' source row.
        Data.BANQUE_ID = 0
        Data.BANQUE_WEB_Code = ""
        Data.BANQUE_WEB_Date = Now
        ' Appends " - Copie" (8 characters) and keeps at most 100. A 95-character name gives 103
        ' characters, which are cut to 100, so the end of the suffix is lost.
        Data.BANQUE_Nom = Mid(Data.BANQUE_Nom & " - Copie", 1, 100)
        ' Returns the copy with the ID assigned by DB.Insert.
        Data = ModBANQUE.Memoriser(Data)

        Return Data
    End Function
#End Region

#Region "Exportation"
    ''' <summary>
    ''' Writes the listed templates to one XML file chosen by the user: a root element holding one
    ''' banque element per ID, in array order. Success or failure is reported by message box, not to
    ''' the caller.
    ''' </summary>
    Public Sub Exporter(ByVal BANQUE_IDs() As Long)
        Dim NomFichier As String

        ' Proposed file name, built from BANQUE_Extension, which is also passed as the extension
        ' filter.
        NomFichier = "Export." & BANQUE_Extension

        NomFichier = ModFichier_Selecteur_Enregistrer.Fichier(NomFichier, "Exporter un gabarit de banque", BANQUE_Extension, "Veuillez sélectionner l'emplacement de l'export...")
        ' An empty name means the save dialog was cancelled. The routine returns before any
        ' connection is opened or any file is written.
        If NomFichier = "" Then
            Exit Sub
        End If

        Dim Data As ModBANQUE.sData
        Dim DB As New ClsDatabase_Access_2003
        Dim i As Integer
        Dim XML_Data As XmlElement
        Dim XML_Champ As XmlElement
        Dim XML_Doc As New XmlDocument
        Dim XML_Main As XmlElement
        Dim Ex As Exception

        Try
            ' The wait cursor is restored in both the success path and the Catch path.
            Cursor.Current = Cursors.WaitCursor

            '<main>
            XML_Main = XML_Doc.CreateElement("root")

            ' An empty array produces a file whose root has no children.
            For i = 0 To BANQUE_IDs.Length - 1
                ' All reads share one DB. An ID with no matching row is still exported, with
                ' Init's default values and banque_id 0.
                Data = ModBANQUE.Init(BANQUE_IDs(i), DB)

                '<BANQUE>
                XML_Data = XML_Doc.CreateElement("banque")

                ' LCase makes every element name lowercase, for example "banque_id", so anything
                ' that reads the file back must match those lowercase names.
                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_ID"))
                XML_Champ.InnerText = CStr(Data.BANQUE_ID)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_Nom"))
                XML_Champ.InnerText = Data.BANQUE_Nom
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_DEVISE_Entier"))
                XML_Champ.InnerText = Data.BANQUE_DEVISE_Entier
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_DEVISE_Decimale"))
                XML_Champ.InnerText = Data.BANQUE_DEVISE_Decimale
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_CHEQUE_Num_Last"))
                XML_Champ.InnerText = CStr(Data.BANQUE_CHEQUE_Num_Last)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_CHEQUE_Largeur"))
                ' Decimals go through ModNombre.SQL, so the XML holds them in the same text form
                ' that Memoriser puts into SQL statements.
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_CHEQUE_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_CHEQUE_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_CHEQUE_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_01_X"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_X)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_01_Y"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Y)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_01_Largeur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_01_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_02_X"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_X)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_02_Y"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Y)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_02_Largeur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_LETTRE_02_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_ORDRE_X"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_ORDRE_X)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_ORDRE_Y"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_ORDRE_Y)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_ORDRE_Largeur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_ORDRE_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_ORDRE_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_ORDRE_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_CHIFFRE_X"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_X)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_CHIFFRE_Y"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Y)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_CHIFFRE_Largeur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_MONTANT_CHIFFRE_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_VILLE_X"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_VILLE_X)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_VILLE_Y"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_VILLE_Y)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_VILLE_Largeur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_VILLE_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_VILLE_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_VILLE_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_DATE_X"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_DATE_X)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_DATE_Y"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_DATE_Y)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_DATE_Largeur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_DATE_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_DATE_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_DATE_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_SIGNATURE_X"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_SIGNATURE_X)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_SIGNATURE_Y"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_SIGNATURE_Y)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_SIGNATURE_Largeur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_SIGNATURE_Largeur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_SIGNATURE_Hauteur"))
                XML_Champ.InnerText = ModNombre.SQL(Data.BANQUE_SIGNATURE_Hauteur)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_WEB_Code"))
                XML_Champ.InnerText = Data.BANQUE_WEB_Code
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_WEB_Date"))
                ' Written as a count of DateTime ticks rather than a formatted date, so New
                ' Date(CLng(text)) rebuilds the exact value whatever the culture.
                XML_Champ.InnerText = CStr(Data.BANQUE_WEB_Date.Ticks)
                XML_Data.AppendChild(XML_Champ)

                XML_Champ = XML_Doc.CreateElement(LCase("BANQUE_Inactif"))
                ' Written as the integer from ModBool.ToInt, the same form Memoriser stores in the
                ' table.
                XML_Champ.InnerText = CStr(ModBool.ToInt(Data.BANQUE_Inactif))
                XML_Data.AppendChild(XML_Champ)

                'Fin du BANQUE
                XML_Main.AppendChild(XML_Data)
            Next

            ' The root is attached only after the loop, so the document gets a single root element
            ' holding every banque child.
            XML_Doc.AppendChild(XML_Main)
            ' Save overwrites any file already at the chosen path.
            XML_Doc.Save(NomFichier)
            XML_Doc = Nothing

            Cursor.Current = Cursors.Default

            MsgBox("Exportation réalisée avec succès.", MsgBoxStyle.Information, "Allarex-Chèque")
        Catch Ex
            ' Any failure while reading or saving lands here. Because the exception is shown and
            ' not rethrown, the disposal below always runs.
            Cursor.Current = Cursors.Default

            MsgBox("Une erreur est survenue lors de l'export : " & Ex.Message, MsgBoxStyle.Exclamation, "Allarex-Chèque")
        End Try
        ' Runs after both the success path and the error path, closing the connection shared by
        ' the loop.
        DB.Dispose() : DB = Nothing
    End Sub
#End Region

#Region "Gestion des numéros de dernier chèque"
    ''' <summary>
    ''' Saves Data on a connection of its own. The ByRef parameter is reassigned, so after an insert
    ''' the caller's variable also holds the new BANQUE_ID, not just the return value.
    ''' </summary>
    Public Function Memoriser(ByRef Data As sData) As sData
        Dim DB As New ClsDatabase_Access_2003

        Data = ModBANQUE.Memoriser(Data, DB)

        DB.Dispose()
        DB = Nothing

        Return Data
    End Function

    ''' <summary>
    ''' Returns a cheque number as seven zero-padded digits: "42" gives "0000042". Longer values
    ''' keep their first seven digits, not their last: 123456789 gives "1234567".
    ''' </summary>
    Public Function CHEQUE_Num_Last_Format(ByVal Valeur As String) As String
        CHEQUE_Num_Last_Format = Mid(CStr(ModEntier.FromString(Valeur, True)), 1, 7)
        CHEQUE_Num_Last_Format = CHEQUE_Num_Last_Format.PadLeft(7, "0"c)
    End Function

    ''' <summary>
    ''' Adds one and pads to seven digits. The value wraps from 9999999 to "0000001", because
    ''' 10000000 would need eight digits.
    ''' </summary>
    Public Function CHEQUE_Num_Incrementer(ByVal Valeur As String) As String
        Dim i As Integer

        i = ModEntier.FromString(Valeur, True)
        i = i + 1
        ' Only the exact value 10000000 wraps. Input already beyond seven digits is not brought
        ' back into range.
        If i = 10000000 Then
            i = 1
        End If
        CHEQUE_Num_Incrementer = CStr(i)
        CHEQUE_Num_Incrementer = CHEQUE_Num_Incrementer.PadLeft(7, "0"c)
    End Function

    ''' <summary>
    ''' Subtracts one and pads to seven digits, never going below 1: "0000001" and "0000000" both
    ''' give "0000001".
    ''' </summary>
    Public Function CHEQUE_Num_Decrementer(ByVal Valeur As String) As String
        Dim i As Integer

        i = ModEntier.FromString(Valeur, True)
        i = i - 1
        If i < 1 Then
            i = 1
        End If
        CHEQUE_Num_Decrementer = CStr(i)
        CHEQUE_Num_Decrementer = CHEQUE_Num_Decrementer.PadLeft(7, "0"c)
    End Function
#End Region

#Region "Mémoriser / Supprimer"
    ''' <summary>
    ''' Inserts when BANQUE_ID is 0 and otherwise updates the row with that ID, using the caller's
    ''' connection. Data is ByRef, so the new ID written by the insert reaches the caller as well.
    ''' </summary>
    Public Function Memoriser(ByRef Data As sData, ByVal DB As ClsDatabase_Access_2003) As sData
        ' ID 0 is the only marker for a record not yet stored. Init, Ajouter and Dupliquer all
        ' rely on it.
        If Data.BANQUE_ID = 0 Then
            'Insert

            DB.SQL = "INSERT INTO BANQUE (BANQUE_Nom, BANQUE_DEVISE_Entier, BANQUE_DEVISE_Decimale, BANQUE_CHEQUE_Num_Last, BANQUE_CHEQUE_Largeur, BANQUE_CHEQUE_Hauteur, BANQUE_MONTANT_LETTRE_01_X, BANQUE_MONTANT_LETTRE_01_Y, BANQUE_MONTANT_LETTRE_01_Largeur, BANQUE_MONTANT_LETTRE_01_Hauteur, BANQUE_MONTANT_LETTRE_02_X, BANQUE_MONTANT_LETTRE_02_Y, BANQUE_MONTANT_LETTRE_02_Largeur, BANQUE_MONTANT_LETTRE_02_Hauteur, BANQUE_ORDRE_X, BANQUE_ORDRE_Y, BANQUE_ORDRE_Largeur, BANQUE_ORDRE_Hauteur, BANQUE_MONTANT_CHIFFRE_X, BANQUE_MONTANT_CHIFFRE_Y, BANQUE_MONTANT_CHIFFRE_Largeur, BANQUE_MONTANT_CHIFFRE_Hauteur, BANQUE_VILLE_X, BANQUE_VILLE_Y, BANQUE_VILLE_Largeur, BANQUE_VILLE_Hauteur, BANQUE_DATE_X, BANQUE_DATE_Y, BANQUE_DATE_Largeur, BANQUE_DATE_Hauteur, BANQUE_SIGNATURE_X, BANQUE_SIGNATURE_Y, BANQUE_SIGNATURE_Largeur, BANQUE_SIGNATURE_Hauteur, BANQUE_WEB_Code, BANQUE_WEB_Date, BANQUE_Inactif) VALUES ("
            ' The column list above and these VALUES must stay in the same order and count. A new
            ' field needs matching changes here, in the UPDATE, in Init, in SetData and in
            ' Exporter. Text values are passed through ModChaine.SQL and wrapped in single quotes.
            DB.SQL &= "'" & ModChaine.SQL(Data.BANQUE_Nom) & "', "
            DB.SQL &= "'" & ModChaine.SQL(Data.BANQUE_DEVISE_Entier) & "', "
            DB.SQL &= "'" & ModChaine.SQL(Data.BANQUE_DEVISE_Decimale) & "', "
            DB.SQL &= "" & ModEntier.SQL(Data.BANQUE_CHEQUE_Num_Last) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_CHEQUE_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_CHEQUE_Hauteur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_X) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Y) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Hauteur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_X) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Y) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Hauteur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_ORDRE_X) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_ORDRE_Y) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_ORDRE_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_ORDRE_Hauteur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_X) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Y) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Hauteur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_VILLE_X) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_VILLE_Y) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_VILLE_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_VILLE_Hauteur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_DATE_X) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_DATE_Y) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_DATE_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_DATE_Hauteur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_SIGNATURE_X) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_SIGNATURE_Y) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_SIGNATURE_Largeur) & ", "
            DB.SQL &= "" & ModNombre.SQL(Data.BANQUE_SIGNATURE_Hauteur) & ", "
            DB.SQL &= "'" & ModChaine.SQL(Data.BANQUE_WEB_Code) & "', "
            ' The #...# delimiters form an Access date literal around the ModDateHeure.SQL text.
            DB.SQL &= "#" & ModDateHeure.SQL(Data.BANQUE_WEB_Date) & "#, "
            DB.SQL &= "" & ModBool.ToInt(Data.BANQUE_Inactif) & ");"

            ' DB.Insert runs the INSERT statement and returns the new key, which becomes the
            ' record's identity from here on.
            Data.BANQUE_ID = DB.Insert("BANQUE")
        Else
            'Update

            DB.SQL = "UPDATE BANQUE SET "
            ' Rewrites the listed columns of the existing row in full. Every numeric value is
            ' formatted by the same helpers as in the INSERT.
            DB.SQL &= "BANQUE_Nom='" & ModChaine.SQL(Data.BANQUE_Nom) & "', "
            DB.SQL &= "BANQUE_DEVISE_Entier='" & ModChaine.SQL(Data.BANQUE_DEVISE_Entier) & "', "
            DB.SQL &= "BANQUE_DEVISE_Decimale='" & ModChaine.SQL(Data.BANQUE_DEVISE_Decimale) & "', "
            DB.SQL &= "BANQUE_CHEQUE_Num_Last=" & ModEntier.SQL(Data.BANQUE_CHEQUE_Num_Last) & ", "
            DB.SQL &= "BANQUE_CHEQUE_Largeur=" & ModNombre.SQL(Data.BANQUE_CHEQUE_Largeur) & ", "
            DB.SQL &= "BANQUE_CHEQUE_Hauteur=" & ModNombre.SQL(Data.BANQUE_CHEQUE_Hauteur) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_01_X=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_X) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_01_Y=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Y) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_01_Largeur=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Largeur) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_01_Hauteur=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_01_Hauteur) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_02_X=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_X) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_02_Y=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Y) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_02_Largeur=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Largeur) & ", "
            DB.SQL &= "BANQUE_MONTANT_LETTRE_02_Hauteur=" & ModNombre.SQL(Data.BANQUE_MONTANT_LETTRE_02_Hauteur) & ", "
            DB.SQL &= "BANQUE_ORDRE_X=" & ModNombre.SQL(Data.BANQUE_ORDRE_X) & ", "
            DB.SQL &= "BANQUE_ORDRE_Y=" & ModNombre.SQL(Data.BANQUE_ORDRE_Y) & ", "
            DB.SQL &= "BANQUE_ORDRE_Largeur=" & ModNombre.SQL(Data.BANQUE_ORDRE_Largeur) & ", "
            DB.SQL &= "BANQUE_ORDRE_Hauteur=" & ModNombre.SQL(Data.BANQUE_ORDRE_Hauteur) & ", "
            DB.SQL &= "BANQUE_MONTANT_CHIFFRE_X=" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_X) & ", "
            DB.SQL &= "BANQUE_MONTANT_CHIFFRE_Y=" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Y) & ", "
            DB.SQL &= "BANQUE_MONTANT_CHIFFRE_Largeur=" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Largeur) & ", "
            DB.SQL &= "BANQUE_MONTANT_CHIFFRE_Hauteur=" & ModNombre.SQL(Data.BANQUE_MONTANT_CHIFFRE_Hauteur) & ", "
            DB.SQL &= "BANQUE_VILLE_X=" & ModNombre.SQL(Data.BANQUE_VILLE_X) & ", "
            DB.SQL &= "BANQUE_VILLE_Y=" & ModNombre.SQL(Data.BANQUE_VILLE_Y) & ", "
            DB.SQL &= "BANQUE_VILLE_Largeur=" & ModNombre.SQL(Data.BANQUE_VILLE_Largeur) & ", "
            DB.SQL &= "BANQUE_VILLE_Hauteur=" & ModNombre.SQL(Data.BANQUE_VILLE_Hauteur) & ", "
            DB.SQL &= "BANQUE_DATE_X=" & ModNombre.SQL(Data.BANQUE_DATE_X) & ", "
            DB.SQL &= "BANQUE_DATE_Y=" & ModNombre.SQL(Data.BANQUE_DATE_Y) & ", "
            DB.SQL &= "BANQUE_DATE_Largeur=" & ModNombre.SQL(Data.BANQUE_DATE_Largeur) & ", "
            DB.SQL &= "BANQUE_DATE_Hauteur=" & ModNombre.SQL(Data.BANQUE_DATE_Hauteur) & ", "
            DB.SQL &= "BANQUE_SIGNATURE_X=" & ModNombre.SQL(Data.BANQUE_SIGNATURE_X) & ", "
            DB.SQL &= "BANQUE_SIGNATURE_Y=" & ModNombre.SQL(Data.BANQUE_SIGNATURE_Y) & ", "
            DB.SQL &= "BANQUE_SIGNATURE_Largeur=" & ModNombre.SQL(Data.BANQUE_SIGNATURE_Largeur) & ", "
            DB.SQL &= "BANQUE_SIGNATURE_Hauteur=" & ModNombre.SQL(Data.BANQUE_SIGNATURE_Hauteur) & ", "
            DB.SQL &= "BANQUE_WEB_Code='" & ModChaine.SQL(Data.BANQUE_WEB_Code) & "', "
            DB.SQL &= "BANQUE_WEB_Date=#" & ModDateHeure.SQL(Data.BANQUE_WEB_Date) & "# "
            ' Only the row whose key equals Data.BANQUE_ID is changed. If that row no longer
            ' exists, the statement affects nothing.
            DB.SQL &= "WHERE BANQUE_ID=" & Data.BANQUE_ID

            DB.Execute()
        End If

        Return Data
    End Function

    ''' <summary>
    ''' Copies the edit form's text boxes into a copy of Data and returns it. Fields with no text
    ''' box (Result, BANQUE_ID, the WEB fields and BANQUE_Inactif) keep the values they had before
    ''' the form was shown.
    ''' </summary>
    Private Function SetData(ByVal Data As sData, ByVal Feuil As frmBANQUE_Modifier) As sData
        Data.BANQUE_Nom = Feuil.txtBANQUE_Nom.Text
        Data.BANQUE_DEVISE_Entier = Feuil.txtBANQUE_DEVISE_Entier.Text
        Data.BANQUE_DEVISE_Decimale = Feuil.txtBANQUE_DEVISE_Decimale.Text
        ' The cheque number is parsed as an Integer by ModEntier, while every geometry value below
        ' is parsed as a Decimal by ModNombre, matching the field types.
        Data.BANQUE_CHEQUE_Num_Last = ModEntier.FromString(Feuil.txtBANQUE_CHEQUE_Num_Last.Text, True)
        Data.BANQUE_CHEQUE_Largeur = ModNombre.FromString(Feuil.txtBANQUE_CHEQUE_Largeur.Text, True)
        Data.BANQUE_CHEQUE_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_CHEQUE_Hauteur.Text, True)
        Data.BANQUE_MONTANT_LETTRE_01_X = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_01_X.Text, True)
        Data.BANQUE_MONTANT_LETTRE_01_Y = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_01_Y.Text, True)
        Data.BANQUE_MONTANT_LETTRE_01_Largeur = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_01_Largeur.Text, True)
        Data.BANQUE_MONTANT_LETTRE_01_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_01_Hauteur.Text, True)
        Data.BANQUE_MONTANT_LETTRE_02_X = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_02_X.Text, True)
        Data.BANQUE_MONTANT_LETTRE_02_Y = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_02_Y.Text, True)
        Data.BANQUE_MONTANT_LETTRE_02_Largeur = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_02_Largeur.Text, True)
        Data.BANQUE_MONTANT_LETTRE_02_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_LETTRE_02_Hauteur.Text, True)
        Data.BANQUE_ORDRE_X = ModNombre.FromString(Feuil.txtBANQUE_ORDRE_X.Text, True)
        Data.BANQUE_ORDRE_Y = ModNombre.FromString(Feuil.txtBANQUE_ORDRE_Y.Text, True)
        Data.BANQUE_ORDRE_Largeur = ModNombre.FromString(Feuil.txtBANQUE_ORDRE_Largeur.Text, True)
        Data.BANQUE_ORDRE_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_ORDRE_Hauteur.Text, True)
        Data.BANQUE_MONTANT_CHIFFRE_X = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_CHIFFRE_X.Text, True)
        Data.BANQUE_MONTANT_CHIFFRE_Y = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_CHIFFRE_Y.Text, True)
        Data.BANQUE_MONTANT_CHIFFRE_Largeur = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_CHIFFRE_Largeur.Text, True)
        Data.BANQUE_MONTANT_CHIFFRE_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_MONTANT_CHIFFRE_Hauteur.Text, True)
        Data.BANQUE_VILLE_X = ModNombre.FromString(Feuil.txtBANQUE_VILLE_X.Text, True)
        Data.BANQUE_VILLE_Y = ModNombre.FromString(Feuil.txtBANQUE_VILLE_Y.Text, True)
        Data.BANQUE_VILLE_Largeur = ModNombre.FromString(Feuil.txtBANQUE_VILLE_Largeur.Text, True)
        Data.BANQUE_VILLE_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_VILLE_Hauteur.Text, True)
        Data.BANQUE_DATE_X = ModNombre.FromString(Feuil.txtBANQUE_DATE_X.Text, True)
        Data.BANQUE_DATE_Y = ModNombre.FromString(Feuil.txtBANQUE_DATE_Y.Text, True)
        Data.BANQUE_DATE_Largeur = ModNombre.FromString(Feuil.txtBANQUE_DATE_Largeur.Text, True)
        Data.BANQUE_DATE_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_DATE_Hauteur.Text, True)
        Data.BANQUE_SIGNATURE_X = ModNombre.FromString(Feuil.txtBANQUE_SIGNATURE_X.Text, True)
        Data.BANQUE_SIGNATURE_Y = ModNombre.FromString(Feuil.txtBANQUE_SIGNATURE_Y.Text, True)
        Data.BANQUE_SIGNATURE_Largeur = ModNombre.FromString(Feuil.txtBANQUE_SIGNATURE_Largeur.Text, True)
        Data.BANQUE_SIGNATURE_Hauteur = ModNombre.FromString(Feuil.txtBANQUE_SIGNATURE_Hauteur.Text, True)

        Return Data
    End Function

    ''' <summary>
    ''' Asks for confirmation, then soft-deletes the row. It returns False when the user declines
    ''' and True after the flag has been written.
    ''' </summary>
    Public Function Supprimer(ByVal BANQUE_ID As Long) As Boolean
        Dim Resultat As MsgBoxResult
        Dim DB As New ClsDatabase_Access_2003

        Resultat = MsgBox("Etes-vous sûr de vouloir supprimer cet item ?", MsgBoxStyle.YesNo, "Confirmation avant suppression")
        ' A YesNo box can only return Yes or No, so any answer other than No goes on to the
        ' delete.
        If Resultat = MsgBoxResult.No Then
            DB.Dispose()
            DB = Nothing
            Return False
        End If

        ' Hands the work to the overload that takes a connection, so the SQL lives in one place.
        Supprimer(BANQUE_ID, DB)

        DB.Dispose()
        DB = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Marks the row inactive rather than removing it, so the ID stays valid and Init can still
    ''' load the row (with BANQUE_Inactif True).
    ''' </summary>
    Public Sub Supprimer(ByVal BANQUE_ID As Long, ByVal DB As ClsDatabase_Access_2003)
        ' Only the flag column changes, and running it again on the same ID leaves the row as it
        ' is.
        DB.SQL = "UPDATE BANQUE SET BANQUE_Inactif=1 WHERE BANQUE_ID=" & BANQUE_ID
        DB.Execute()
    End Sub
#End Region

#Region "Modification des données"
    ''' <summary>
    ''' Builds the default record: ID 0, empty strings, zero numbers, WEB date set to now, active,
    ''' and Result Cancel.
    ''' </summary>
    Public Function Init() As sData
        Dim Data As sData

        ' Cancel is the "not loaded" marker. Init with an ID changes it to OK only when a row is
        ' found.
        Data.Result = DialogResult.Cancel
        Data.BANQUE_ID = 0
        ' Explicit empty strings replace the Nothing a new structure field would hold, so SQL
        ' concatenation and XML InnerText get an empty value.
        Data.BANQUE_Nom = ""
        Data.BANQUE_DEVISE_Entier = ""
        Data.BANQUE_DEVISE_Decimale = ""
        Data.BANQUE_CHEQUE_Num_Last = 0
        Data.BANQUE_CHEQUE_Largeur = 0
        Data.BANQUE_CHEQUE_Hauteur = 0
        Data.BANQUE_MONTANT_LETTRE_01_X = 0
        Data.BANQUE_MONTANT_LETTRE_01_Y = 0
        Data.BANQUE_MONTANT_LETTRE_01_Largeur = 0
        Data.BANQUE_MONTANT_LETTRE_01_Hauteur = 0
        Data.BANQUE_MONTANT_LETTRE_02_X = 0
        Data.BANQUE_MONTANT_LETTRE_02_Y = 0
        Data.BANQUE_MONTANT_LETTRE_02_Largeur = 0
        Data.BANQUE_MONTANT_LETTRE_02_Hauteur = 0
        Data.BANQUE_ORDRE_X = 0
        Data.BANQUE_ORDRE_Y = 0
        Data.BANQUE_ORDRE_Largeur = 0
        Data.BANQUE_ORDRE_Hauteur = 0
        Data.BANQUE_MONTANT_CHIFFRE_X = 0
        Data.BANQUE_MONTANT_CHIFFRE_Y = 0
        Data.BANQUE_MONTANT_CHIFFRE_Largeur = 0
        Data.BANQUE_MONTANT_CHIFFRE_Hauteur = 0
        Data.BANQUE_VILLE_X = 0
        Data.BANQUE_VILLE_Y = 0
        Data.BANQUE_VILLE_Largeur = 0
        Data.BANQUE_VILLE_Hauteur = 0
        Data.BANQUE_DATE_X = 0
        Data.BANQUE_DATE_Y = 0
        Data.BANQUE_DATE_Largeur = 0
        Data.BANQUE_DATE_Hauteur = 0
        Data.BANQUE_SIGNATURE_X = 0
        Data.BANQUE_SIGNATURE_Y = 0
        Data.BANQUE_SIGNATURE_Largeur = 0
        Data.BANQUE_SIGNATURE_Hauteur = 0
        Data.BANQUE_WEB_Code = ""
        ' A new record is stamped with the current date and time. Dupliquer restamps the same way.
        Data.BANQUE_WEB_Date = Now
        Data.BANQUE_Inactif = False

        Return Data
    End Function

    ''' <summary>
    ''' Loads one row on a connection of its own and closes it before returning.
    ''' </summary>
    Public Function Init(ByVal BANQUE_ID As Long) As sData
        Dim Data As sData
        Dim DB As ClsDatabase_Access_2003

        Data = ModBANQUE.Init()
        DB = New ClsDatabase_Access_2003
        Data = Init(BANQUE_ID, DB)
        DB.Dispose()
        DB = Nothing

        Return Data
    End Function

    ''' <summary>
    ''' Reads the row with the given ID on the caller's connection. It returns the defaults from
    ''' Init (ID 0, Result Cancel) when no row matches, which is how callers detect a missing row.
    ''' </summary>
    Public Function Init(ByVal BANQUE_ID As Long, ByVal DB As ClsDatabase_Access_2003) As sData
        Dim Data As sData = ModBANQUE.Init()

        ' Selects every column of the row with the given key.
        DB.SQL &= "SELECT * "
        DB.SQL &= "FROM BANQUE "
        DB.SQL &= "WHERE BANQUE_ID=" & BANQUE_ID
        DB.Reader()
        ' Only the first row returned is read; Result is set to OK to show the load succeeded.
        If DB.Reader_Next Then
            'Clé
            Data.Result = DialogResult.OK
            ' Every column goes through a direct conversion (CLng, CStr, CInt, CDec, CDate), so
            ' the stored types must convert to the structure's types.
            Data.BANQUE_ID = CLng(DB.Read("BANQUE_ID"))
            Data.BANQUE_Nom = CStr(DB.Read("BANQUE_Nom"))
            Data.BANQUE_DEVISE_Entier = CStr(DB.Read("BANQUE_DEVISE_Entier"))
            Data.BANQUE_DEVISE_Decimale = CStr(DB.Read("BANQUE_DEVISE_Decimale"))
            Data.BANQUE_CHEQUE_Num_Last = CInt(DB.Read("BANQUE_CHEQUE_Num_Last"))
            Data.BANQUE_CHEQUE_Largeur = CDec(DB.Read("BANQUE_CHEQUE_Largeur"))
            Data.BANQUE_CHEQUE_Hauteur = CDec(DB.Read("BANQUE_CHEQUE_Hauteur"))
            Data.BANQUE_MONTANT_LETTRE_01_X = CDec(DB.Read("BANQUE_MONTANT_LETTRE_01_X"))
            Data.BANQUE_MONTANT_LETTRE_01_Y = CDec(DB.Read("BANQUE_MONTANT_LETTRE_01_Y"))
            Data.BANQUE_MONTANT_LETTRE_01_Largeur = CDec(DB.Read("BANQUE_MONTANT_LETTRE_01_Largeur"))
            Data.BANQUE_MONTANT_LETTRE_01_Hauteur = CDec(DB.Read("BANQUE_MONTANT_LETTRE_01_Hauteur"))
            Data.BANQUE_MONTANT_LETTRE_02_X = CDec(DB.Read("BANQUE_MONTANT_LETTRE_02_X"))
            Data.BANQUE_MONTANT_LETTRE_02_Y = CDec(DB.Read("BANQUE_MONTANT_LETTRE_02_Y"))
            Data.BANQUE_MONTANT_LETTRE_02_Largeur = CDec(DB.Read("BANQUE_MONTANT_LETTRE_02_Largeur"))
            Data.BANQUE_MONTANT_LETTRE_02_Hauteur = CDec(DB.Read("BANQUE_MONTANT_LETTRE_02_Hauteur"))
            Data.BANQUE_ORDRE_X = CDec(DB.Read("BANQUE_ORDRE_X"))
            Data.BANQUE_ORDRE_Y = CDec(DB.Read("BANQUE_ORDRE_Y"))
            Data.BANQUE_ORDRE_Largeur = CDec(DB.Read("BANQUE_ORDRE_Largeur"))
            Data.BANQUE_ORDRE_Hauteur = CDec(DB.Read("BANQUE_ORDRE_Hauteur"))
            Data.BANQUE_MONTANT_CHIFFRE_X = CDec(DB.Read("BANQUE_MONTANT_CHIFFRE_X"))
            Data.BANQUE_MONTANT_CHIFFRE_Y = CDec(DB.Read("BANQUE_MONTANT_CHIFFRE_Y"))
            Data.BANQUE_MONTANT_CHIFFRE_Largeur = CDec(DB.Read("BANQUE_MONTANT_CHIFFRE_Largeur"))
            Data.BANQUE_MONTANT_CHIFFRE_Hauteur = CDec(DB.Read("BANQUE_MONTANT_CHIFFRE_Hauteur"))
            Data.BANQUE_VILLE_X = CDec(DB.Read("BANQUE_VILLE_X"))
            Data.BANQUE_VILLE_Y = CDec(DB.Read("BANQUE_VILLE_Y"))
            Data.BANQUE_VILLE_Largeur = CDec(DB.Read("BANQUE_VILLE_Largeur"))
            Data.BANQUE_VILLE_Hauteur = CDec(DB.Read("BANQUE_VILLE_Hauteur"))
            Data.BANQUE_DATE_X = CDec(DB.Read("BANQUE_DATE_X"))
            Data.BANQUE_DATE_Y = CDec(DB.Read("BANQUE_DATE_Y"))
            Data.BANQUE_DATE_Largeur = CDec(DB.Read("BANQUE_DATE_Largeur"))
            Data.BANQUE_DATE_Hauteur = CDec(DB.Read("BANQUE_DATE_Hauteur"))
            Data.BANQUE_SIGNATURE_X = CDec(DB.Read("BANQUE_SIGNATURE_X"))
            Data.BANQUE_SIGNATURE_Y = CDec(DB.Read("BANQUE_SIGNATURE_Y"))
            Data.BANQUE_SIGNATURE_Largeur = CDec(DB.Read("BANQUE_SIGNATURE_Largeur"))
            Data.BANQUE_SIGNATURE_Hauteur = CDec(DB.Read("BANQUE_SIGNATURE_Hauteur"))
            Data.BANQUE_WEB_Code = CStr(DB.Read("BANQUE_WEB_Code"))
            Data.BANQUE_WEB_Date = CDate(DB.Read("BANQUE_WEB_Date"))
            ' The stored integer is mapped back to a Boolean, the reverse of ModBool.ToInt used
            ' when saving.
            Data.BANQUE_Inactif = ModBool.FromInt(CInt(DB.Read("BANQUE_Inactif")))
        End If
        ' The reader is closed whether or not a row was found, so the same DB can run the next
        ' query, as the Exporter loop and Dupliquer's save rely on.
        DB.Reader_Close()

        Return Data
    End Function
#End Region

End Module
End Namespace
