' Stands in for the Jet OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0), which
' Mono leaves unimplemented. The base.mdb of the connection string is kept as an SQLite file read
' through Mono.Data.Sqlite, and the Jet SQL the program writes is translated on the way:
' SELECT TOP n, #yyyy-MM-dd HH:mm:ss# date literals, select @@identity, positional ? parameters.
Imports System.Data
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace MimeNex.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend Base As SqliteConnection

        ''' <summary>Only the "data source=" part is kept; a missing file fails on Open, as Jet does.</summary>
        Public Sub New(ByVal ConnectionString As String)
            Dim Fichier As String = Regex.Match(ConnectionString, "data source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Base = New SqliteConnection("Data Source=" & Fichier.Replace("\", "/") & ";FailIfMissing=True")
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Base.State
            End Get
        End Property

        Public Sub Open()
            Base.Open()
        End Sub

        Public Sub Close()
            Base.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Base.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend Valeurs As New List(Of Object)

        ''' <summary>Jet binds by position: the name is ignored, the Nth value goes to the Nth "?".</summary>
        Public Function AddWithValue(ByVal Nom As String, ByVal Valeur As Object) As Object
            Valeurs.Add(Valeur)
            Return Valeur
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private Requete As String
        Private Connexion As OleDbConnection
        Private Base As SqliteCommand
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal Sql As String, ByVal Conn As OleDbConnection)
            Requete = Sql
            Connexion = Conn
        End Sub

        Private Function Preparer() As SqliteCommand
            Base = New SqliteCommand(Traduire(Requete), Connexion.Base)
            For i As Integer = 0 To Parameters.Valeurs.Count - 1
                Base.Parameters.AddWithValue("@p" & (i + 1), Parameters.Valeurs(i))
            Next
            Return Base
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Preparer().ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Preparer().ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Base IsNot Nothing Then Base.Dispose()
        End Sub

        ''' <summary>
        ''' Jet SQL to SQLite. Outside quoted text: each "?" becomes @p1, @p2...; #date# becomes
        ''' 'date'. Then TOP n moves to a final LIMIT n and @@identity becomes last_insert_rowid().
        ''' </summary>
        Private Shared Function Traduire(ByVal Sql As String) As String
            Dim Sortie As New StringBuilder
            Dim Num As Integer = 0
            Dim i As Integer = 0
            While i < Sql.Length
                Dim c As Char = Sql(i)
                If c = "'"c Then
                    ' Quoted text is copied as it is; a doubled quote inside it is part of it.
                    Dim Fin As Integer = i + 1
                    While Fin < Sql.Length
                        If Sql(Fin) = "'"c Then
                            If Fin + 1 < Sql.Length AndAlso Sql(Fin + 1) = "'"c Then Fin += 1 Else Exit While
                        End If
                        Fin += 1
                    End While
                    Fin = Math.Min(Fin, Sql.Length - 1)
                    Sortie.Append(Sql, i, Fin - i + 1)
                    i = Fin
                ElseIf c = "?"c Then
                    Num += 1
                    Sortie.Append("@p" & Num)
                ElseIf c = "#"c AndAlso Sql.IndexOf("#"c, i + 1) > 0 Then
                    Dim Fin As Integer = Sql.IndexOf("#"c, i + 1)
                    Sortie.Append("'" & Sql.Substring(i + 1, Fin - i - 1) & "'")
                    i = Fin
                Else
                    Sortie.Append(c)
                End If
                i += 1
            End While

            Dim Resultat As String = Regex.Replace(Sortie.ToString, "@@identity", "last_insert_rowid()", RegexOptions.IgnoreCase)
            Dim Top As Match = Regex.Match(Resultat, "^(\s*SELECT\s+)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If Top.Success Then
                Resultat = Top.Groups(1).Value & Resultat.Substring(Top.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & Top.Groups(2).Value
            End If
            Return Resultat
        End Function
    End Class

    Public Class OleDbDataReader
        Private Base As SqliteDataReader

        Friend Sub New(ByVal Lecteur As SqliteDataReader)
            Base = Lecteur
        End Sub

        Public Function Read() As Boolean
            Return Base.Read()
        End Function

        Public Sub Close()
            Base.Close()
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Base.FieldCount
            End Get
        End Property

        Public Function GetName(ByVal Index As Integer) As String
            Return Base.GetName(Index)
        End Function

        Public Function GetFieldType(ByVal Index As Integer) As Type
            Return Base.GetFieldType(Index)
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
            Get
                Return Base.GetValue(Index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Nom As String) As Object
            Get
                Return Base.GetValue(Base.GetOrdinal(Nom))
            End Get
        End Property
    End Class

End Namespace
