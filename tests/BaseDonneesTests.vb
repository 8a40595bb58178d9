Imports System.IO
Imports MimeNex
Imports Xunit.Abstractions

<Assembly: TestFramework("MimeNex.Tests.BaseDonneesCadre", "MimeNex.Tests")>
' Les tests passent l'un après l'autre : sous Mono, deux fils qui lisent la liste des imprimantes
' (PrintingServicesUnix) en même temps peuvent la corrompre et boucler sans fin.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs before any test. Under dotnet test, DataFolderGet falls back to LocalApplicationData, which
''' Mono reads from XDG_DATA_HOME: pointed at an emptied folder beside the tests that gets a copy of
''' the base the build laid there, every run starts from a fresh base.
''' </summary>
Public Class BaseDonneesCadre
    Inherits Sdk.XunitTestFramework

    Public Sub New(ByVal Sink As IMessageSink)
        MyBase.New(Sink)
        Dim Racine As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DonneesTests")
        If Directory.Exists(Racine) Then Directory.Delete(Racine, True)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Racine)
        Dim Dossier As String = Fichiers.ModFichier.DataFolderGet().Replace("\", "/")
        Directory.CreateDirectory(Dossier)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "base.mdb"), Dossier & Variables.ModVariables.DATABASE_Path.Replace("\", "/"))
    End Sub
End Class

Public Class BaseDonneesTests

    <Fact>
    Public Sub Banque_Inseree_Puis_Relue_Avec_Son_Identifiant_Et_Sa_Date()
        Dim DB As New ClsDatabase_Access_2003
        Dim Data As BANQUE.sData = BANQUE.ModBANQUE.Init()
        Data.BANQUE_Nom = "Crédit de l'Ouest"
        Data.BANQUE_CHEQUE_Num_Last = 42
        Data.BANQUE_CHEQUE_Largeur = 17.5D
        Data.BANQUE_WEB_Date = New Date(2024, 3, 9, 15, 4, 5)
        Data = BANQUE.ModBANQUE.Memoriser(Data, DB)
        Dim Copie As BANQUE.sData = Data
        Copie.BANQUE_ID = 0
        Dim Suivant As Long = BANQUE.ModBANQUE.Memoriser(Copie, DB).BANQUE_ID

        Dim Lu As BANQUE.sData = BANQUE.ModBANQUE.Init(Data.BANQUE_ID, DB)
        DB.Dispose()

        Assert.True(Data.BANQUE_ID > 0)
        Assert.True(Suivant > Data.BANQUE_ID)
        Assert.Equal(DialogResult.OK, Lu.Result)
        Assert.Equal("Crédit de l'Ouest", Lu.BANQUE_Nom)
        Assert.Equal(42, Lu.BANQUE_CHEQUE_Num_Last)
        Assert.Equal(17.5D, Lu.BANQUE_CHEQUE_Largeur)
        Assert.Equal(New Date(2024, 3, 9, 15, 4, 5), Lu.BANQUE_WEB_Date)
    End Sub

    <Fact>
    Public Sub Parametre_Et_Texte_Cite_Gardent_Apostrophe_Et_Signes_Jet()
        Dim DB As New ClsDatabase_Access_2003
        Dim Data As ORDRE.sData = ORDRE.ModORDRE.Init()
        Data.ORDRE_Nom = "L'Épicerie ? #2024-01-01 00:00:00# TOP 1"
        ORDRE.ModORDRE.Memoriser(Data, DB)

        Dim Lu As ORDRE.sData = ORDRE.ModORDRE.Init(Data.ORDRE_ID, DB)
        Dim ID_Par_Nom As Long = Database.ModDatabase_Access.GetIDByNom(Data.ORDRE_Nom, "ORDRE", DB)
        DB.Dispose()

        Assert.Equal(Data.ORDRE_Nom, Lu.ORDRE_Nom)
        Assert.Equal(Data.ORDRE_ID, ID_Par_Nom)
    End Sub

    <Fact>
    Public Sub Top_Limite_Le_Nombre_De_Lignes()
        Dim DB As New ClsDatabase_Access_2003
        Dim IDs As New List(Of Integer)
        DB.SQL = "SELECT TOP 2 CONFIG_INT_ID FROM CONFIG_INT WHERE CONFIG_INT_ID>=0 ORDER BY CONFIG_INT_ID DESC;"
        DB.Reader()
        While DB.Reader_Next()
            IDs.Add(CInt(DB.Read(0)))
        End While
        DB.Reader_Close()
        DB.SQL = "INSERT INTO ORDRE (ORDRE_Nom) VALUES (?)"
        DB.Parametres.Add("Durand")
        Dim ID As Long = DB.Insert("ORDRE")
        Dim Utilise As Boolean = Database.ModDatabase_Access.Is_Utiliser("ORDRE", "ORDRE_ID", ID, "ORDER BY ORDRE_Nom", DB)
        Dim Absent As Boolean = Database.ModDatabase_Access.Is_Utiliser("ORDRE", "ORDRE_ID", ID + 1000, "", DB)
        DB.Dispose()

        Assert.Equal({11, 10}, IDs.ToArray())
        Assert.True(Utilise)
        Assert.False(Absent)
    End Sub

End Class
