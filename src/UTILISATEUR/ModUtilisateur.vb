' Manages user records in the UTILISATEUR table of an Access database. Ajouter and Modifier fill
' an sData through Init, show the edit form, copy its text boxes back with SetData, and save with
' Memoriser. Memoriser inserts when the ID is 0 and updates otherwise, and it passes the password
' through Password_Hash on both paths; Password_Verifier checks a typed password against the
' stored form. Supprimer only deactivates a row. The Init, Memoriser and Supprimer overloads
' without a DB argument open and dispose their own connection, while those taking one let a caller
' share a connection across calls.
Imports System.Data.OleDb
Imports MimeNex.Chaine
Imports MimeNex.Bool

Namespace UTILISATEUR
Public Module ModUtilisateur

    ''' <summary>
    ''' Starts at 0, the value this module uses for a user not yet stored.
    ''' </summary>
    Public curUTILISATEUR_ID As Int64 = 0 ' L'utilisateur actif dans le logiciel

#Region "Structures"

    ''' <summary>Données de la table</summary>
    Public Structure sData
        ''' <summary>
        ''' Result holds the outcome: Init gives Cancel, the ID-based Init gives OK when a row is
        ''' found, and Ajouter and Modifier overwrite it with the value the form closed with.
        ''' </summary>
        Dim Result As DialogResult
        Dim UTILISATEUR_ID As Int64 ' 1
        Dim UTILISATEUR_Nom As String ' 2
        Dim UTILISATEUR_Login As String ' 3
        ''' <summary>
        ''' Holds plain text after SetData, but the stored PBKDF2 form after loading from the base;
        ''' Password_Hash accepts both.
        ''' </summary>
        Dim UTILISATEUR_Password As String ' 4
        Dim UTILISATEUR_Inactif As Boolean ' 5
    End Structure

#End Region

#Region "Listing/Ajout/Modif/Suppr/Get"

    ''' <summary>Afficher/Ajouter/Modifier/Supprimer</summary>
    Public Sub Gestion()
        Dim Feuil As New frmUTILISATEUR_Gestion
        Feuil.Init()
        Feuil.ShowDialog()
        Feuil.Dispose() : Feuil = Nothing
    End Sub

    ''' <summary>Ajout d'un UTILISATEUR</summary>
    Public Function Ajouter() As sData
        Dim Data As sData = Init()
        Dim Feuil As New frmUTILISATEUR_Modifier
        Feuil.Init(Data)
        ' Only an OK close saves; any other result returns the blank data, and its Result lets the
        ' caller tell that nothing was stored.
        Data.Result = Feuil.ShowDialog()
        If Data.Result = Windows.Forms.DialogResult.OK Then
            Data = SetData(Data, Feuil)
            ' The ID is 0 here, so Memoriser inserts and the returned Data carries the new ID.
            Data = Memoriser(Data)
        End If
        Feuil.Dispose() : Feuil = Nothing
        Return Data
    End Function

    ''' <summary>Affichage/Modification des données de la table UTILISATEUR</summary>
    Public Function Modifier(ByVal UTILISATEUR_ID As Int64) As sData
        ' If the ID has no row, Data keeps the blank defaults with ID 0, so an OK here would
        ' insert a new user instead of updating one.
        Dim Data As sData = Init(UTILISATEUR_ID)
        Dim Feuil As New frmUTILISATEUR_Modifier
        Feuil.Init(Data)
        Data.Result = Feuil.ShowDialog()
        If Data.Result = Windows.Forms.DialogResult.OK Then
            Data = SetData(Data, Feuil)
            Data = Memoriser(Data)
        End If
        Feuil.Dispose() : Feuil = Nothing
        Return Data
    End Function

    ''' <summary>Sauvegarde/Insertion d'une structure en base</summary>
    Public Function Memoriser(ByRef Data As sData) As sData
        Dim DB As New ClsDatabase_Access_2003
        ' Data is ByRef in both overloads, so the caller's structure also receives a newly
        ' assigned ID.
        Data = Memoriser(Data, DB)
        DB.Dispose() : DB = Nothing
        Return Data
    End Function

    ''' <summary>Sauvegarde/Insertion d'une structure en base</summary>
    Public Function Memoriser(ByRef Data As sData, ByVal DB As ClsDatabase_Access_2003) As sData
        If Data.UTILISATEUR_ID = 0 Then
            DB.SQL = "INSERT INTO UTILISATEUR (" & _
                        "UTILISATEUR_Nom, " & _
                        "UTILISATEUR_Login, " & _
                        "UTILISATEUR_Password, " & _
                        "UTILISATEUR_inactif" & _
                         ") VALUES ("
            DB.SQL &= "'" & SQL(Data.UTILISATEUR_Nom) & "', "
            DB.SQL &= "'" & SQL(Data.UTILISATEUR_Login) & "', "
            ' Plain text is salted and hashed, but an existing PBKDF2$ value passes through, so
            ' re-saving an unchanged password keeps the stored hash.
            DB.SQL &= "'" & SQL(Password_Hash(Data.UTILISATEUR_Password)) & "', "
            DB.SQL &= "" & ToInt(Data.UTILISATEUR_Inactif) & ");"
            ' The value DB.Insert returns becomes the record's key in Data.
            Data.UTILISATEUR_ID = DB.Insert("UTILISATEUR")
        Else
            DB.SQL = "UPDATE UTILISATEUR SET "
            DB.SQL &= "UTILISATEUR_Nom='" & SQL(Data.UTILISATEUR_Nom) & "', "
            DB.SQL &= "UTILISATEUR_Login='" & SQL(Data.UTILISATEUR_Login) & "', "
            ' The update writes only name, login and password; UTILISATEUR_Inactif keeps whatever
            ' the base holds.
            DB.SQL &= "UTILISATEUR_Password='" & SQL(Password_Hash(Data.UTILISATEUR_Password)) & "' "
            DB.SQL &= "WHERE UTILISATEUR_ID=" & Data.UTILISATEUR_ID
            DB.Execute()
        End If
        Return Data
    End Function

    ''' <summary> Passage des données de la feuille à la structure </summary>
    Private Function SetData(ByVal Data As sData, ByVal Feuil As frmUTILISATEUR_Modifier) As sData
        ' Only the three text fields come from the form; ID, Result and Inactif stay as passed in,
        ' which is how Memoriser still knows whether to insert or update.
        With Data
            .UTILISATEUR_Nom = Feuil.txtUTILISATEUR_Nom.Text
            .UTILISATEUR_Login = Feuil.txtUTILISATEUR_Login.Text
            .UTILISATEUR_Password = Feuil.txtUTILISATEUR_Password.Text
        End With
        Return Data
    End Function

    ''' <summary>Suppression d'une structure en base</summary>
    Public Function Supprimer(ByVal UTILISATEUR_ID As Int64) As Boolean
        Dim DB As New ClsDatabase_Access_2003
        ' Answering No returns False without touching the base, and the connection opened above is
        ' still disposed.
        If MsgBox("Etes-vous sûr de vouloir supprimer cet item ?", MsgBoxStyle.YesNo, "Confirmation avant suppression") = MsgBoxResult.No Then
            DB.Dispose() : DB = Nothing
            Return False
        End If
        Supprimer(UTILISATEUR_ID, DB)
        DB.Dispose() : DB = Nothing
        Return True
    End Function

    ''' <summary>Suppression d'une structure en base</summary>
    Public Sub Supprimer(ByVal UTILISATEUR_ID As Int64, ByVal DB As ClsDatabase_Access_2003)
        ' The row stays in the table; only its inactive flag is set to 1.
        DB.SQL = "UPDATE UTILISATEUR SET UTILISATEUR_Inactif=1 WHERE UTILISATEUR_ID=" & UTILISATEUR_ID
        DB.Execute()
    End Sub

    ''' <summary> Initialisation d'une structure dans NEW </summary>
    Public Function Init() As sData
        Dim Data As sData
        Data.Result = Windows.Forms.DialogResult.Cancel
        Data.UTILISATEUR_ID = 0
        Data.UTILISATEUR_Nom = ""
        Data.UTILISATEUR_Login = ""
        Data.UTILISATEUR_Password = ""
        Data.UTILISATEUR_Inactif = False
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal UTILISATEUR_ID As Int64) As sData
        Dim Data As sData = Init()
        Dim DB As New ClsDatabase_Access_2003
        Data = Init(UTILISATEUR_ID, DB)
        DB.Dispose() : DB = Nothing
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal UTILISATEUR_ID As Int64, ByVal DB As ClsDatabase_Access_2003) As sData
        Dim Data As sData = Init()
        DB.SQL &= "SELECT * "
        DB.SQL &= "FROM UTILISATEUR "
        DB.SQL &= "WHERE UTILISATEUR_ID=" & UTILISATEUR_ID
        DB.Reader()
        ' Result becomes OK only when a row is found, so callers can tell a loaded user from the
        ' blank default.
        If DB.Reader_Next Then
            Data.Result = Windows.Forms.DialogResult.OK
            Data.UTILISATEUR_ID = CType(DB.Read("UTILISATEUR_ID"), Int64)
            Data.UTILISATEUR_Nom = CType(DB.Read("UTILISATEUR_Nom"), String)
            Data.UTILISATEUR_Login = CType(DB.Read("UTILISATEUR_Login"), String)
            Data.UTILISATEUR_Password = CType(DB.Read("UTILISATEUR_Password"), String)
            ' The flag is stored as an integer and turned back into a Boolean by FromInt.
            Data.UTILISATEUR_Inactif = FromInt(CType(DB.Read("UTILISATEUR_Inactif"), Int32))
        End If
        DB.Reader_Close()
        Return Data
    End Function

    ''' <summary>
    ''' Forme stockée d'un mot de passe : sel et empreinte PBKDF2. Une valeur déjà sous cette forme,
    ''' relue et renvoyée telle quelle par la feuille de modification, est gardée.
    ''' </summary>
    Public Function Password_Hash(ByVal Password As String) As String
        ' A value already in stored form is returned untouched, so hashing it a second time does
        ' not change it.
        If Password.StartsWith("PBKDF2$") Then Return Password
        ' Sel(15) declares 16 bytes, filled from the cryptographic generator, so every call gets a
        ' fresh salt and two saves of the same password store different strings.
        Dim Sel(15) As Byte
        Using Generateur As New Security.Cryptography.RNGCryptoServiceProvider
            Generateur.GetBytes(Sel)
        End Using
        ' The result reads PBKDF2$, then the salt in Base64 (16 bytes give 24 characters), then $,
        ' then the 44-character Base64 of the 32-byte hash.
        Return "PBKDF2$" & Convert.ToBase64String(Sel) & "$" & Password_Empreinte(Password, Sel)
    End Function

    ''' <summary>Vrai si le mot de passe saisi répond à la valeur stockée, empreinte ou texte d'une base antérieure.</summary>
    Public Function Password_Verifier(ByVal Password As String, ByVal Stocke As String) As Boolean
        ' Values without the prefix are compared as plain text, which covers passwords stored
        ' before hashing.
        If Stocke.StartsWith("PBKDF2$") = False Then Return Password = Stocke
        Dim Parties() As String = Stocke.Split("$"c)
        ' Splitting on $ gives the prefix, salt and hash at indexes 0, 1 and 2; the typed password
        ' is hashed again with that salt, and the two Base64 strings are compared.
        Return Password_Empreinte(Password, Convert.FromBase64String(Parties(1))) = Parties(2)
    End Function

    Private Function Password_Empreinte(ByVal Password As String, ByVal Sel() As Byte) As String
        ' This runs 10000 PBKDF2 rounds with SHA256 and produces 32 bytes; hashing and verifying
        ' share this method, so changing any setting here stops existing hashes from matching.
        Using Derivation As New Security.Cryptography.Rfc2898DeriveBytes(Password, Sel, 10000, Security.Cryptography.HashAlgorithmName.SHA256)
            Return Convert.ToBase64String(Derivation.GetBytes(32))
        End Using
    End Function

#End Region

End Module
End Namespace
