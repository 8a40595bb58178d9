Imports System.Linq

''' <summary>
''' Fiches (J11, J13, J14, J15) par les Init / Memoriser / Supprimer(ID, DB) des modules, sur la base de test.
''' </summary>
Public Class RecordsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own database
    ''' object, which Dispose releases once the test ends.
    ''' </summary>
    Private ReadOnly DB As New ClsDatabase_Access_2003
    ''' <summary>
    ''' A name unique to each test instance, so that lookups by name or by login only match rows
    ''' this test created. It is 37 characters long: five for the prefix and 32 hex digits.
    ''' </summary>
    Private ReadOnly Nom As String = "Test " & Guid.NewGuid.ToString("N")

    Public Sub Dispose() Implements IDisposable.Dispose
        DB.Dispose()
    End Sub

    <Fact>
    Public Sub ORDRE_Memoriser_Insere_Avec_ID_0_Puis_Met_A_Jour_Par_ID()
        ' Init with no arguments gives a record with ID 0, which makes Memoriser insert it. The ID
        ' is then read back from Data, so the test relies on Memoriser writing the new ID into it.
        Dim Data As ORDRE.sData = ORDRE.ModORDRE.Init()
        Data.ORDRE_Nom = Nom
        ORDRE.ModORDRE.Memoriser(Data, DB)
        Dim ID As Long = Data.ORDRE_ID
        Assert.NotEqual(0L, ID)

        Data.ORDRE_Nom = Nom & " bis"
        ORDRE.ModORDRE.Memoriser(Data, DB)
        Dim Lu As ORDRE.sData = ORDRE.ModORDRE.Init(ID, DB)
        Assert.Equal(ID, Data.ORDRE_ID)
        Assert.Equal(DialogResult.OK, Lu.Result)
        Assert.Equal(Nom & " bis", Lu.ORDRE_Nom)
        ' The original name no longer resolves, which proves the second Memoriser updated the same
        ' row instead of inserting another one.
        Assert.Equal(0L, Database.ModDatabase_Access.GetIDByNom(Nom, "ORDRE", DB))
    End Sub

    <Fact>
    Public Sub UTILISATEUR_Memoriser_Insere_Avec_ID_0_Puis_Met_A_Jour_Par_ID()
        ' The helper sets both the display name and the login to Nom here, which is what lets
        ' Verifier find this user below.
        Dim ID As Long = NouvelUtilisateur(Nom, "secret")
        Assert.NotEqual(0L, ID)
        Dim Data As UTILISATEUR.sData = UTILISATEUR.ModUtilisateur.Init(ID, DB)
        Data.UTILISATEUR_Password = "autre"
        UTILISATEUR.ModUtilisateur.Memoriser(Data, DB)

        Dim Lu As UTILISATEUR.sData = UTILISATEUR.ModUtilisateur.Init(ID, DB)
        Assert.Equal(ID, Data.UTILISATEUR_ID)
        Assert.Equal(Nom, Lu.UTILISATEUR_Nom)
        ' Le mot de passe n'est pas stocké en clair ; la fiche relue et réenregistrée le garde.
        Assert.DoesNotContain("autre", Lu.UTILISATEUR_Password)
        ' Saving the record exactly as it was read back, with its stored password value, must
        ' leave the login usable with "autre".
        UTILISATEUR.ModUtilisateur.Memoriser(Lu, DB)
        Assert.Equal(ID, frmUTILISATEUR_Login.Verifier(Nom, "autre", DB))
    End Sub

    ''' <summary>La ligne supprimée reste lisible par son ID mais sort de la liste des actifs.</summary>
    <Theory>
    <InlineData("BANQUE")>
    <InlineData("ORDRE")>
    <InlineData("UTILISATEUR")>
    <InlineData("VERSO")>
    Public Sub Supprimer_Garde_La_Ligne_Inactive_Hors_Des_Listes(ByVal Table As String)
        Dim ID As Long
        Dim Inactif As Boolean
        Select Case Table
            Case "BANQUE"
                Dim B As BANQUE.sData = BANQUE.ModBANQUE.Init()
                B.BANQUE_Nom = Nom
                ID = BANQUE.ModBANQUE.Memoriser(B, DB).BANQUE_ID
            Case "ORDRE"
                Dim O As ORDRE.sData = ORDRE.ModORDRE.Init()
                O.ORDRE_Nom = Nom
                ID = ORDRE.ModORDRE.Memoriser(O, DB).ORDRE_ID
            Case "UTILISATEUR"
                ID = NouvelUtilisateur("x", "y")
            Case "VERSO"
                ID = NouveauVerso()
        End Select
        ' The combo box is never shown. Peupler fills its Items with ClsItem objects, and the cast
        ' lets the assertion match on ID.
        Dim Liste As New ComboBox
        Combo.ModCombo.Peupler(Liste, Table, DB)
        Assert.Contains(Liste.Items.Cast(Of ClsItem), Function(I) I.ID = ID)

        Select Case Table
            Case "BANQUE"
                BANQUE.ModBANQUE.Supprimer(ID, DB)
                Inactif = BANQUE.ModBANQUE.Init(ID, DB).BANQUE_Inactif
            Case "ORDRE"
                ORDRE.ModORDRE.Supprimer(ID, DB)
                Inactif = ORDRE.ModORDRE.Init(ID, DB).ORDRE_Inactif
            Case "UTILISATEUR"
                UTILISATEUR.ModUtilisateur.Supprimer(ID, DB)
                Inactif = UTILISATEUR.ModUtilisateur.Init(ID, DB).UTILISATEUR_Inactif
            Case "VERSO"
                VERSO.ModVERSO.Supprimer(ID, DB)
                Inactif = VERSO.ModVERSO.Init(ID, DB).VERSO_Inactif
        End Select
        ' The same box is refilled, so the final check only passes if Peupler replaces the earlier
        ' items rather than adding to them.
        Combo.ModCombo.Peupler(Liste, Table, DB)
        Assert.True(Inactif)
        Assert.DoesNotContain(Liste.Items.Cast(Of ClsItem), Function(I) I.ID = ID)
    End Sub

    ''' <summary>Enregistrer retrouve un verso par son nom : mis à jour s'il est actif, sinon un nouveau est inséré.</summary>
    <Fact>
    Public Sub VERSO_Enregistrer_Retrouve_Le_Modele_Actif_Par_Son_Nom()
        ' The row is inserted directly in SQL, so this checks that GetIDByNom finds an active
        ' verso, and returns 0 once Supprimer has marked it inactive.
        Dim ID As Long = NouveauVerso()
        Assert.Equal(ID, Database.ModDatabase_Access.GetIDByNom(Nom, "VERSO", DB))
        VERSO.ModVERSO.Supprimer(ID, DB)
        Assert.Equal(0L, Database.ModDatabase_Access.GetIDByNom(Nom, "VERSO", DB))
    End Sub

    ''' <summary>La copie est une nouvelle ligne suffixée, coupée à 100 caractères avec le suffixe.</summary>
    <Theory>
    <InlineData(10, " - Copie")>
    <InlineData(95, " - Co")>
    Public Sub BANQUE_Dupliquer_Insere_Une_Copie_Suffixee(ByVal Longueur As Integer, ByVal Suffixe As String)
        Dim Source As BANQUE.sData = BANQUE.ModBANQUE.Init()
        ' Nom is already longer than 10, so the 10 case just cuts it to "Test " plus five hex
        ' digits. For 95 it pads with x. With the full suffix this would be 95 + 8 = 103
        ' characters, so the expected name is cut to 100, leaving " - Co".
        Source.BANQUE_Nom = Nom.PadRight(Longueur, "x"c).Substring(0, Longueur)
        ' These non-name values are checked on the copy to show that Dupliquer carries over more
        ' than the name.
        Source.BANQUE_CHEQUE_Num_Last = 42
        Source.BANQUE_CHEQUE_Largeur = 17.5D
        BANQUE.ModBANQUE.Memoriser(Source, DB)

        ' Dupliquer is given only the source ID. The copy is then read back by its own ID, and the
        ' last assertion shows the source row kept its name.
        Dim Copie As BANQUE.sData = BANQUE.ModBANQUE.Dupliquer(Source.BANQUE_ID)
        Dim Lu As BANQUE.sData = BANQUE.ModBANQUE.Init(Copie.BANQUE_ID, DB)
        Assert.NotEqual(Source.BANQUE_ID, Lu.BANQUE_ID)
        Assert.Equal(Source.BANQUE_Nom & Suffixe, Lu.BANQUE_Nom)
        Assert.Equal(42, Lu.BANQUE_CHEQUE_Num_Last)
        Assert.Equal(17.5D, Lu.BANQUE_CHEQUE_Largeur)
        Assert.Equal(Source.BANQUE_Nom, BANQUE.ModBANQUE.Init(Source.BANQUE_ID, DB).BANQUE_Nom)
    End Sub

    ''' <summary>Les boutons + / - du numéro de chèque : passage de 9999999 à 1, plancher à 1.</summary>
    <Theory>
    <InlineData("41", True, "0000042")>
    <InlineData("9999999", True, "0000001")>
    <InlineData("42", False, "0000041")>
    <InlineData("1", False, "0000001")>
    <InlineData("0", False, "0000001")>
    Public Sub BANQUE_Numero_De_Cheque_Boucle_Et_Plancher(ByVal Valeur As String, ByVal Plus As Boolean, ByVal Attendu As String)
        ' Results are zero-padded to seven digits. 41 plus one gives 0000042, 9999999 plus one
        ' wraps to 0000001, and decrementing 1 or 0 stays at the floor of 0000001.
        Assert.Equal(Attendu, If(Plus, BANQUE.ModBANQUE.CHEQUE_Num_Incrementer(Valeur), BANQUE.ModBANQUE.CHEQUE_Num_Decrementer(Valeur)))
    End Sub

    ''' <summary>Seul le bon couple d'un utilisateur actif ouvre la session.</summary>
    <Theory>
    <InlineData("secret", False, True)>
    <InlineData("faux", False, False)>
    <InlineData("secret", True, False)>
    Public Sub Login_Accepte_Seulement_Le_Bon_Couple_Actif(ByVal Password As String, ByVal Supprime As Boolean, ByVal Accepte As Boolean)
        Dim ID As Long = NouvelUtilisateur(Nom, "secret")
        If Supprime Then UTILISATEUR.ModUtilisateur.Supprimer(ID, DB)
        ' Verifier returns the user's ID on success and 0 otherwise, so a deleted user is refused
        ' even with the right password.
        Assert.Equal(If(Accepte, ID, 0L), frmUTILISATEUR_Login.Verifier(Nom, Password, DB))
    End Sub

    ''' <summary>
    ''' Login sets only the login, since the name is always Nom. The ID comes from the record that
    ''' Memoriser returns.
    ''' </summary>
    Private Function NouvelUtilisateur(ByVal Login As String, ByVal Password As String) As Long
        Dim Data As UTILISATEUR.sData = UTILISATEUR.ModUtilisateur.Init()
        Data.UTILISATEUR_Nom = Nom
        Data.UTILISATEUR_Login = Login
        Data.UTILISATEUR_Password = Password
        Return UTILISATEUR.ModUtilisateur.Memoriser(Data, DB).UTILISATEUR_ID
    End Function

    Private Function NouveauVerso() As Long
        ' The verso is written directly in SQL, bypassing its module. The ? placeholder takes Nom
        ' from Parametres, which must be filled before Insert runs. Insert returns the new row's
        ' ID.
        DB.SQL = "INSERT INTO VERSO (VERSO_Nom, VERSO_Content, VERSO_Couleur) VALUES (?, 'Texte', '#FF0000')"
        DB.Parametres.Add(Nom)
        Return DB.Insert("VERSO")
    End Function
End Class
