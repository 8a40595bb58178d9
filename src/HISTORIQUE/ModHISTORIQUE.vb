Imports MimeNex.Bool

Namespace HISTORIQUE
''' <summary>
''' Each database routine has two forms: one creates its own ClsDatabase_Access_2003 and disposes
''' it, and the other takes the caller's connection so several calls can share one open database.
''' </summary>
Public Module ModHISTORIQUE

#Region "Structures"

    ''' <summary>Données de la table : un chèque imprimé</summary>
    Public Structure sData
        ''' <summary>Issue du dialogue, pas une colonne de la table.</summary>
        Dim Result As DialogResult
        ''' <summary>
        ''' A value of 0 marks a cheque not yet stored; Memoriser inserts it and writes the new key
        ''' back here.
        ''' </summary>
        Dim HISTORIQUE_ID As Int64
        Dim BANQUE_ID As Int64
        Dim UTILISATEUR_ID As Int64
        Dim HISTORIQUE_Date As Date
        Dim HISTORIQUE_Num As Integer
        Dim HISTORIQUE_Ordre As String
        Dim HISTORIQUE_Montant As Decimal
        ''' <summary>
        ''' Saved as an integer through ToInt and read back through FromInt.
        ''' </summary>
        Dim HISTORIQUE_Inactif As Boolean
    End Structure

#End Region

#Region "Listing/Get"

    ''' <summary>Afficher l'historique des chèques imprimés</summary>
    Public Sub Gestion()
        Dim Feuil As New frmHISTORIQUE_Gestion
        Feuil.Init()
        Feuil.ShowDialog()
        Feuil.Dispose() : Feuil = Nothing
    End Sub

    ''' <summary>Sauvegarde/Insertion d'une structure en base</summary>
    Public Function Memoriser(ByRef Data As sData) As sData
        Dim DB As New ClsDatabase_Access_2003
        ' Data is passed ByRef, so after an insert the caller's own structure also holds the new
        ' key, not only the returned copy.
        Data = Memoriser(Data, DB)
        DB.Dispose() : DB = Nothing
        Return Data
    End Function

    ''' <summary>Sauvegarde/Insertion d'une structure en base : ID 0 insère, sinon met à jour.</summary>
    Public Function Memoriser(ByRef Data As sData, ByVal DB As ClsDatabase_Access_2003) As sData
        If Data.HISTORIQUE_ID = 0 Then
            DB.SQL = "INSERT INTO HISTORIQUE (BANQUE_ID, UTILISATEUR_ID, HISTORIQUE_Date, HISTORIQUE_Num, " & _
                     "HISTORIQUE_Ordre, HISTORIQUE_Montant, HISTORIQUE_Inactif) VALUES (?, ?, ?, ?, ?, ?, ?)"
        Else
            DB.SQL = "UPDATE HISTORIQUE SET BANQUE_ID=?, UTILISATEUR_ID=?, HISTORIQUE_Date=?, HISTORIQUE_Num=?, " & _
                     "HISTORIQUE_Ordre=?, HISTORIQUE_Montant=?, HISTORIQUE_Inactif=? WHERE HISTORIQUE_ID=?"
        End If
        ' OleDb parameters are positional, so the values must follow the order of the "?" markers;
        ' for the UPDATE the key goes last because its marker sits in the WHERE clause.
        DB.Parametres.Add(Data.BANQUE_ID)
        DB.Parametres.Add(Data.UTILISATEUR_ID)
        DB.Parametres.Add(Data.HISTORIQUE_Date)
        DB.Parametres.Add(Data.HISTORIQUE_Num)
        DB.Parametres.Add(Data.HISTORIQUE_Ordre)
        DB.Parametres.Add(Data.HISTORIQUE_Montant)
        DB.Parametres.Add(ToInt(Data.HISTORIQUE_Inactif))
        If Data.HISTORIQUE_ID = 0 Then
            ' Insert derives the key field "HISTORIQUE_ID" from the table name, runs the
            ' statement, then reads @@identity on the same connection; it gives 0 if no identity
            ' row comes back.
            Data.HISTORIQUE_ID = DB.Insert("HISTORIQUE")
        Else
            DB.Parametres.Add(Data.HISTORIQUE_ID)
            DB.Execute()
        End If
        Return Data
    End Function

    ''' <summary> Initialisation d'une structure dans NEW </summary>
    Public Function Init() As sData
        Dim Data As sData
        ' A blank structure keeps Cancel; only the loading Init sets OK, and only when a row is
        ' found.
        Data.Result = DialogResult.Cancel
        Data.HISTORIQUE_ID = 0
        Data.BANQUE_ID = 0
        Data.UTILISATEUR_ID = 0
        ' A new cheque defaults to the current date and time.
        Data.HISTORIQUE_Date = Now
        Data.HISTORIQUE_Num = 0
        Data.HISTORIQUE_Ordre = ""
        Data.HISTORIQUE_Montant = 0D
        Data.HISTORIQUE_Inactif = False
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal HISTORIQUE_ID As Int64) As sData
        Dim Data As sData
        Dim DB As New ClsDatabase_Access_2003
        Data = Init(HISTORIQUE_ID, DB)
        DB.Dispose() : DB = Nothing
        Return Data
    End Function

    ''' <summary>Récupération des données des tables et init dans une structure</summary>
    Public Function Init(ByVal HISTORIQUE_ID As Int64, ByVal DB As ClsDatabase_Access_2003) As sData
        ' Starting from the blank defaults means an unknown ID returns HISTORIQUE_ID 0 with Result
        ' Cancel, which Memoriser would then treat as a new record to insert.
        Dim Data As sData = Init()
        DB.SQL = "SELECT * FROM HISTORIQUE WHERE HISTORIQUE_ID=?"
        DB.Parametres.Add(HISTORIQUE_ID)
        DB.Reader()
        If DB.Reader_Next Then
            Data.Result = DialogResult.OK
            Data.HISTORIQUE_ID = CType(DB.Read("HISTORIQUE_ID"), Int64)
            Data.BANQUE_ID = CType(DB.Read("BANQUE_ID"), Int64)
            Data.UTILISATEUR_ID = CType(DB.Read("UTILISATEUR_ID"), Int64)
            Data.HISTORIQUE_Date = CType(DB.Read("HISTORIQUE_Date"), Date)
            Data.HISTORIQUE_Num = CType(DB.Read("HISTORIQUE_Num"), Integer)
            Data.HISTORIQUE_Ordre = CType(DB.Read("HISTORIQUE_Ordre"), String)
            Data.HISTORIQUE_Montant = CType(DB.Read("HISTORIQUE_Montant"), Decimal)
            Data.HISTORIQUE_Inactif = FromInt(CType(DB.Read("HISTORIQUE_Inactif"), Int32))
        End If
        ' Runs whether or not a row was found, so the reader is closed, the shared command
        ' disposed and SQL cleared before the next query on DB.
        DB.Reader_Close()
        Return Data
    End Function

#End Region

End Module
End Namespace
