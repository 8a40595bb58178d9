Imports System.Globalization
Imports System.Threading

''' <summary>
''' Checks the helpers behind cheque printing (amount in words, number and integer parsing and
''' formatting) and the centimetre to millimetre scaling of the recto and verso previews.
''' </summary>
Public Class ChequeTests
    ''' <summary>
    ''' The cases follow French spelling rules: "et" joins 21 and 71 but not 81 or 91; vingts and
    ''' cents take an s only when nothing follows (80 and 200, but 81, 201 and 80000 do not); mille
    ''' never does; a round million gives "d'euros". The centimes part appears only when it is not
    ''' zero (5.0), and a zero euro part is dropped (0.01).
    ''' </summary>
    <Theory>
    <InlineData(1, "un euro")>
    <InlineData(16, "seize euros")>
    <InlineData(17, "dix-sept euros")>
    <InlineData(21, "vingt et un euros")>
    <InlineData(71, "soixante et onze euros")>
    <InlineData(77, "soixante-dix-sept euros")>
    <InlineData(80, "quatre-vingts euros")>
    <InlineData(81, "quatre-vingt-un euros")>
    <InlineData(91, "quatre-vingt-onze euros")>
    <InlineData(100, "cent euros")>
    <InlineData(200, "deux cents euros")>
    <InlineData(201, "deux cent un euros")>
    <InlineData(1000, "mille euros")>
    <InlineData(1001, "mille un euros")>
    <InlineData(80000, "quatre-vingt mille euros")>
    <InlineData(200000, "deux cent mille euros")>
    <InlineData(21080, "vingt et un mille quatre-vingts euros")>
    <InlineData(1000000, "un million d'euros")>
    <InlineData(2300000, "deux millions trois cent mille euros")>
    <InlineData(1234.56, "mille deux cent trente-quatre euros et cinquante-six centimes")>
    <InlineData(12.8, "douze euros et quatre-vingts centimes")>
    <InlineData(0.01, "un centime")>
    <InlineData(5.0, "cinq euros")>
    Public Sub FromNombre_Ecrit_Le_Montant_En_Francais(Montant As Double, Attendu As String)
        ' Attributes cannot hold Decimal, so the amount arrives as a Double and CDec turns it
        ' back, e.g. 1234.56 into 1234.56D.
        Assert.Equal(Attendu, Lettres.ModLettre.FromNombre(CDec(Montant), "euros", "centimes"))
    End Sub

    ''' <summary>
    ''' Both separators are read, and a space between thousands is accepted. A minus sign is
    ''' honoured only when Negatif is True, otherwise 0. Unreadable or empty text also gives 0.
    ''' </summary>
    <Theory>
    <InlineData("1234,56", True, 1234.56)>
    <InlineData("1234.56", True, 1234.56)>
    <InlineData("1 234,56", False, 1234.56)>
    <InlineData("-3,5", True, -3.5)>
    <InlineData("-3,5", False, 0)>
    <InlineData("douze", True, 0)>
    <InlineData("", True, 0)>
    Public Sub Nombre_FromString(Texte As String, Negatif As Boolean, Attendu As Double)
        ' Attendu passes through Double for the same reason, hence CDec before comparing with the
        ' Decimal result.
        Assert.Equal(CDec(Attendu), Nombre.ModNombre.FromString(Texte, Negatif))
    End Sub

    ''' <summary>
    ''' Leading zeros are accepted. A minus sign counts only with Negatif set. Any text that is not
    ''' all digits gives 0 together with Is_Entier False, as does empty text.
    ''' </summary>
    <Theory>
    <InlineData("0000042", True, 42, True)>
    <InlineData("-5", True, -5, True)>
    <InlineData("-5", False, 0, False)>
    <InlineData("12a", True, 0, False)>
    <InlineData("", True, 0, False)>
    Public Sub Entier_FromString_Et_Is_Entier(Texte As String, Negatif As Boolean, Attendu As Integer, Valide As Boolean)
        Assert.Equal(Attendu, Entier.ModEntier.FromString(Texte, Negatif))
        Assert.Equal(Valide, Entier.ModEntier.Is_Entier(Texte, Negatif))
    End Sub

    ''' <summary>
    ''' Under fr-FR the decimal separator is a comma. SQL must still write a point for the query
    ''' text, while Format follows the culture and FromString must read its own output back.
    ''' </summary>
    <Fact>
    Public Sub SQL_Invariant_Et_Format_Relu_Sous_Culture_Francaise()
        Dim Culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        ' The culture is restored in Finally even when an assertion fails, so the tests that
        ' follow still run under the original culture.
        Try
            Assert.Equal("1234.56", Nombre.ModNombre.SQL(1234.56D))
            Assert.Equal("-7", Entier.ModEntier.SQL(-7))
            ' Format keeps two decimals and groups thousands, so 1234.5 shows as "1 234,50".
            Assert.Equal("1 234,50", Nombre.ModNombre.Format(1234.5D))
            Assert.Equal(1234.5D, Nombre.ModNombre.FromString(Nombre.ModNombre.Format(1234.5D), False))
        Finally
            Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ''' <summary>
    ''' The bank record holds centimetres, and Dimension_Init turns them into whole millimetres:
    ''' 17.5 by 8 gives 175 by 80, and 0.8 gives 8.
    ''' </summary>
    <Fact>
    Public Sub Dimension_Init_Passe_La_Banque_De_Cm_En_Mm()
        Dim Data As BANQUE.ModBANQUE.sData = BANQUE.ModBANQUE.Init()
        Data.BANQUE_CHEQUE_Largeur = 17.5D
        Data.BANQUE_CHEQUE_Hauteur = 8D
        Data.BANQUE_MONTANT_LETTRE_01_X = 2D
        Data.BANQUE_MONTANT_LETTRE_01_Y = 1.5D
        Data.BANQUE_MONTANT_LETTRE_01_Largeur = 10D
        Data.BANQUE_MONTANT_LETTRE_01_Hauteur = 0.8D
        Data.BANQUE_SIGNATURE_X = 12D
        Data.BANQUE_SIGNATURE_Y = 5D
        Data.BANQUE_SIGNATURE_Largeur = 4D
        Data.BANQUE_SIGNATURE_Hauteur = 1.5D
        Data.BANQUE_DEVISE_Entier = "euros"
        Data.BANQUE_DEVISE_Decimale = "centimes"

        Using Recto As New usrCHEQUE_Recto, Verso As New usrCHEQUE_Verso
            Recto.Dimension_Init(Data)
            Verso.Dimension_Init(Data)
            Assert.Equal(New Size(175, 80), Recto.CHEQUE_Size)
            Assert.Equal(New Rectangle(20, 15, 100, 8), Recto.ZONE_MONTANT_Lettre_01)
            ' Signature 12, 5, 4 and 1.5 cm become 120, 50, 40 and 15 mm. The verso is expected to
            ' get the same size and signature zone.
            Assert.Equal(New Rectangle(120, 50, 40, 15), Recto.ZONE_Signature)
            Assert.Equal("euros", Recto.DEVISE_Entier)
            Assert.Equal("centimes", Recto.DEVISE_Decimale)
            Assert.Equal(New Size(175, 80), Verso.CHEQUE_Size)
            Assert.Equal(New Rectangle(120, 50, 40, 15), Verso.ZONE_Signature)
        End Using
    End Sub
End Class
