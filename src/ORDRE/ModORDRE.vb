Imports MimeNex.Bool

Namespace ORDRE
Public Module ModORDRE

#Region "Structures"

    ''' <summary>Données de la table</summary>
    Public Structure sData
        ''' <summary>Issue du dialogue, pas une colonne de la table.</summary>
        Dim Result As DialogResult
        Dim ORDRE_ID As Int64
        Dim ORDRE_Nom As String
        Dim ORDRE_Inactif As Boolean
    End Structure

#End Region

#Region "Listing/Ajout/Modif/Suppr/Get"

    ''' <summary>Afficher/Ajouter/Modifier/Supprimer</summary>
    Public Sub Gestion()
        Dim Feuil As New frmORDRE_Gestion
        Feuil.Init()
        Feuil.ShowDialog()
        Feuil.Dispose() : Feuil = Nothing
    End Sub

    ''' <summary>Ajout d'un ORDRE</summary>
    Public Function Ajouter() As sData
        Dim Data As sData = Init()
        Dim Feuil As New frmORDRE_Modifier
        Feuil.Init(Data)
        Data.Result = Feuil.ShowDialog()
        If Data.Result = DialogResult.OK Then
            Data = SetData(Data, Feuil)
            Data = Memoriser(Data)
        End If
        Feuil.Dispose() : Feuil = Nothing
        Return Data
    End Function

    ''' <summary>Affichage/Modification des données de la table ORDRE</summary>
    Public Function Modifier(ByVal ORDRE_ID As Int64) As sData
        Dim Data As sData = Init(ORDRE_ID)
        Dim Feuil As New frmORDRE_Modifier
        Feuil.Init(Data)
        Data.Result = Feuil.ShowDialog()
        If Data.Result = DialogResult.OK Then
            Data = SetData(Data, Feuil)
            Data = Memoriser(Data)
        End If
        Feuil.Dispose() : Feuil = Nothing
        Return Data
    End Function

    ''' <summary>Sauvegarde/Insertion d'une structure en base</summary>
    Public Function Memoriser(ByRef Data As sData) As sData
        Dim DB As New ClsDatabase_Access_2003
        Data = Memoriser(Data, DB)
        DB.Dispose() : DB = Nothing
        Return Data
    End Function

    ''' <summary>Sauvegarde/Insertion d'une structure en base : ID 0 insère, sinon met à jour.</summary>
    Public Function Memoriser(ByRef Data As sData, ByVal DB As ClsDatabase_Access_2003) As sData
        If Data.ORDRE_ID = 0 Then
            DB.SQL = "INSERT INTO ORDRE (ORDRE_Nom, ORDRE_Inactif) VALUES (?, ?)"
            DB.Parametres.Add(Data.ORDRE_Nom)
            DB.Parametres.Add(ToInt(Data.ORDRE_Inactif))
            Data.ORDRE_ID = DB.Insert("ORDRE")
        Else
            ' Comme pour les autres tables, la mise à jour laisse l'indicateur d'inactivité.
            DB.SQL = "UPDATE ORDRE SET ORDRE_Nom=? WHERE ORDRE_ID=?"
            DB.Parametres.Add(Data.ORDRE_Nom)
            DB.Parametres.Add(Data.ORDRE_ID)
            DB.Execute()
        End If
        Return Data
    End Function

    ''' <summary> Passage des données de la feuille à la structure </summary>
    Private Function SetData(ByVal Data As sData, ByVal Feuil As frmORDRE_Modifier) As sData
        Data.ORDRE_Nom = Feuil.txtORDRE_Nom.Text
        Return Data
    End Function

    ''' <summary>Suppression d'une structure en base</summary>
    Public Function Supprimer(ByVal ORDRE_ID As Int64) As Boolean
        Dim DB As New ClsDatabase_Access_2003
        If MsgBox("Etes-vous sûr de vouloir supprimer cet item ?", MsgBoxStyle.YesNo, "Confirmation avant suppression") = MsgBoxResult.No Then
            DB.Dispose() : DB = Nothing
            Return False
        End If
        Supprimer(ORDRE_ID, DB)
        DB.Dispose() : DB = Nothing
        Return True
    End Function

    ''' <summary>Suppression logique : la ligne reste, marquée inactive.</summary>
    Public Sub Supprimer(ByVal ORDRE_ID As Int64, ByVal DB As ClsDatabase_Access_2003)
        DB.SQL = "UPDATE ORDRE SET ORDRE_Inactif=1 WHERE ORDRE_ID=?"
        DB.Parametres.Add(ORDRE_ID)
        DB.Execute()
    End Sub

    ''' <summary> Initialisation d'une structure dans NEW </summary>
    Public Function Init() As sData
        Dim Data As sData
        Data.Result = DialogResult.Cancel
        Data.ORDRE_ID = 0
        Data.ORDRE_Nom = ""
        Data.ORDRE_Inactif = False
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal ORDRE_ID As Int64) As sData
        Dim Data As sData
        Dim DB As New ClsDatabase_Access_2003
        Data = Init(ORDRE_ID, DB)
        DB.Dispose() : DB = Nothing
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal ORDRE_ID As Int64, ByVal DB As ClsDatabase_Access_2003) As sData
        Dim Data As sData = Init()
        DB.SQL = "SELECT * FROM ORDRE WHERE ORDRE_ID=?"
        DB.Parametres.Add(ORDRE_ID)
        DB.Reader()
        If DB.Reader_Next Then
            Data.Result = DialogResult.OK
            Data.ORDRE_ID = CType(DB.Read("ORDRE_ID"), Int64)
            Data.ORDRE_Nom = CType(DB.Read("ORDRE_Nom"), String)
            Data.ORDRE_Inactif = FromInt(CType(DB.Read("ORDRE_Inactif"), Int32))
        End If
        DB.Reader_Close()
        Return Data
    End Function

#End Region

End Module
End Namespace
