' Runs SQL against the Access data file over one Jet OLE DB connection, opened in the constructor.
' Callers set SQL and add values to Parametres, then call Execute, Insert or Reader; each builds
' its command through Commande. Reader leaves dbRead open for Reader_Next and Read until
' Reader_Close. Execute, Insert and Reader_Close reset SQL, and Dispose closes reader, command and
' connection.
Imports System.Data.OleDb

Public Class ClsDatabase_Access_2003
    Private Connecteur As String = ""
    Private dbConn As OleDb.OleDbConnection
    Private dbComm As OleDb.OleDbCommand
    Friend dbRead As OleDb.OleDbDataReader
    Public SQL As String = ""
    ''' <summary>Valeurs des paramètres positionnels "?" de la prochaine requête, vidées après chaque exécution.</summary>
    Public Parametres As New List(Of Object)

    ''' <summary>
    ''' OLE DB binds "?" placeholders by position, so values are added in the order the SQL uses
    ''' them; clearing the list keeps them out of the next query.
    ''' </summary>
    Private Function Commande(ByVal Requete As String) As OleDb.OleDbCommand
        Commande = New OleDb.OleDbCommand(Requete, dbConn)
        For Each Valeur As Object In Parametres
            Commande.Parameters.AddWithValue("?", Valeur)
        Next
        Parametres.Clear()
    End Function

    Public Sub New()
        Dim ChaineConnexion As String

        ChaineConnexion = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=;" _
                        & "data source=" & Fichiers.ModFichier.DataFolderGet() & Variables.ModVariables.DATABASE_Path & ";"

        Try
            dbConn = New OleDb.OleDbConnection(ChaineConnexion)
            dbConn.Open()

        Catch ex As Exception
            ' A failure only shows a message, so dbConn may stay closed and later calls then fail
            ' on it.
            MsgBox("Erreur de connection à la base de données : " & ex.Message)
        End Try
    End Sub

    Public Sub Execute()
        dbComm = Commande(SQL)
        dbComm.ExecuteNonQuery()
        dbComm.Dispose()

        SQL = ""

    End Sub

    Public Function Insert(ByVal Table As String) As Long
        ' Example: Insert("ORDRE") passes "ORDRE_ID" as the field.
        Return Insert(Table & "_ID", Table)
    End Function

    Public Function Insert(ByVal Champ As String, ByVal Table As String) As Long
        Dim ID As Long
        Dim dbR As OleDb.OleDbDataReader

        dbComm = Commande(SQL)
        dbComm.ExecuteNonQuery()
        dbComm.Dispose()

        ' @@identity gives the last autonumber made on this connection, so it runs on dbConn right
        ' after the insert.
        dbComm = New OleDb.OleDbCommand("select @@identity;", dbConn)

        dbR = dbComm.ExecuteReader

        If dbR.Read Then
            ID = CLng(dbR(0))
        Else
            ID = 0
        End If

        dbR.Close()
        dbComm.Dispose()

        SQL = ""

        Return ID
    End Function


    Public Sub Reader()
        dbComm = Commande(SQL)
        ' dbRead holds the connection busy until Reader_Close, so no other command should run in
        ' between.
        dbRead = dbComm.ExecuteReader()
    End Sub

    Public Function Reader_Next() As Boolean
        Return dbRead.Read()
    End Function

    Public Sub Reader_Close()
        dbRead.Close()
        dbComm.Dispose()
        SQL = ""
    End Sub

    Public Function Read(ByVal Champ As String) As Object
        Return dbRead.Item(Champ)
    End Function

    Public Function Read(ByVal Champ As Integer) As Object
        Return dbRead.Item(Champ)
    End Function

    Public Sub Dispose()
        If IsNothing(dbRead) = False Then
            Try
                dbRead.Close()
            Catch
            End Try
        End If
        Try
            dbComm.Dispose()
        Catch
        End Try

        If dbConn.State = ConnectionState.Open Then
            Try
                dbConn.Close()
            Catch
            End Try
        End If
        Try
            dbConn.Dispose()
        Catch
        End Try

    End Sub
End Class
