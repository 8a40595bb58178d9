' Query helpers for tables named by the convention Table_ID, Table_Nom, Table_Inactif and
' Table_Parent_ID, skipping rows whose Inactif column is not 0. Each builds SQL text on a
' ClsDatabase_Access_2003, opens a reader, reads, and closes it before returning, so one
' connection can serve many calls. SQL_Enumerateur builds a WHERE fragment from an ID list, and
' Enfants_GetID walks a parent-child tree.
Imports MimeNex.Chaine

Namespace Database
Public Module ModDatabase_Access
    ''' <summary>
    ''' Returns the ID of the first active row whose name matches, or 0 when none does.
    ''' </summary>
    Public Function GetIDByNom(Nom As String, Table As String, DB As ClsDatabase_Access_2003) As Long
        Dim ID As Long = 0

        DB.SQL = "SELECT " & Table & "_ID "
        DB.SQL &= "FROM " & Table & " "
        DB.SQL &= "WHERE " & Table & "_Nom='" & ModChaine.SQL(Nom) & "' "
        DB.SQL &= "AND " & Table & "_Inactif=0 "

        DB.Reader()
        If DB.Reader_Next Then
            ID = DB.Read(0)
        End If
        DB.Reader_Close()

        Return ID
    End Function

    ''' <summary>
    ''' True when at least one active row in the linked table points to ID. ComplementSQL is
    ''' appended verbatim after the Inactif test, so it must be empty or start with a joiner such as
    ''' AND.
    ''' </summary>
    Public Function Is_Utiliser(Table_Liee As String, Champ_Lie As String, ID As Long, ComplementSQL As String, DB As ClsDatabase_Access_2003) As Boolean
        Dim Existe As Boolean = False

        DB.SQL = "SELECT TOP 1 " & Champ_Lie & " "
        DB.SQL &= "FROM " & Table_Liee & " "
        DB.SQL &= "WHERE " & Champ_Lie & "=" & ID & " "
        DB.SQL &= "AND " & Table_Liee & "_Inactif=0 "
        DB.SQL &= ComplementSQL

        DB.Reader()
        If DB.Reader_Next Then
            Existe = True
        End If
        DB.Reader_Close()

        Return Existe
    End Function

    ''' <summary>
    ''' True when any active row already holds Valeur in Champ; ComplementSQL follows the same rule
    ''' as in Is_Utiliser.
    ''' </summary>
    Public Function Is_Doublon(Table As String, Champ As String, Valeur As String, ComplementSQL As String, DB As ClsDatabase_Access_2003) As Boolean
        Dim Resultat As Boolean = False

        DB.SQL = "SELECT " & Champ & " "
        DB.SQL &= "FROM " & Table & " "
        DB.SQL &= "WHERE " & Champ & "='" & ModChaine.SQL(Valeur) & "' "
        DB.SQL &= "AND " & Table & "_Inactif=0 "
        DB.SQL &= ComplementSQL

        DB.Reader()
        If DB.Reader_Next Then
            Resultat = True
        End If
        DB.Reader_Close()

        Return Resultat
    End Function

    ''' <summary>
    ''' Opens its own connection and disposes it after the check.
    ''' </summary>
    Public Function Is_Doublon(Table As String, Champ As String, Valeur As String, ComplementSQL As String) As Boolean
        Dim Resultat As Boolean = False
        Dim DB As New ClsDatabase_Access_2003

        Resultat = Is_Doublon(Table, Champ, Valeur, ComplementSQL, DB)

        DB.Dispose()
        DB = Nothing

        Return Resultat
    End Function

    ''' <summary>
    ''' An empty list, or one starting with "-" such as "-1", yields no filter. "3,7" gives "AND
    ''' (Champ=3 OR Champ=7 ) ".
    ''' </summary>
    Public Function SQL_Enumerateur(Champ As String, IDs As String)
        If IDs = "" Then Return ""
        If IDs.StartsWith("-") Then Return ""
        Return SQL_Enumerateur(Champ, IDs.Split(","c))
    End Function

    Public Function SQL_Enumerateur(Champ As String, IDs() As String)
        Dim SQL As String = ""
        Dim Cpt As Integer

        If IDs.Length = 0 Then Return ""
        ' A single ID needs no parentheses: {"5"} gives "AND Champ=5 ".
        If IDs.Length = 1 Then Return "AND " & Champ & "=" & IDs(0) & " "

        SQL &= "AND (" & Champ & "=" & IDs(0) & " "
        For Cpt = 1 To IDs.Length - 1
            ' Empty entries after the first are skipped, so "3,,7" still yields two terms.
            If IDs(Cpt) <> "" Then SQL &= "OR " & Champ & "=" & IDs(Cpt) & " "
        Next
        SQL &= ") "

        Return SQL
    End Function

    ''' <summary>
    ''' With root 1 having children 2 and 3, and 2 having child 4, this returns {2, 3, 4}, or {1, 2,
    ''' 3, 4} when Include_Parent_ID is set.
    ''' </summary>
    Public Function Enfants_GetID(Table As String, Parent_ID As Long, DB As ClsDatabase_Access_2003, Optional Include_Parent_ID As Boolean = False) As Long()
        Dim IDs As Long() = {}
        If Include_Parent_ID Then
            ReDim Preserve IDs(IDs.Length)
            IDs(IDs.Length - 1) = Parent_ID
        End If
        Enfants_GetID(Table, Parent_ID, DB, IDs)
        Return IDs
    End Function
    ''' <summary>
    ''' All direct children are collected and the reader closed before recursing, because each
    ''' recursive call runs a new query on the same DB. The Parent_ID links must not form a cycle,
    ''' or the recursion never ends.
    ''' </summary>
    Private Sub Enfants_GetID(Table As String, Parent_ID As Long, DB As ClsDatabase_Access_2003, ByRef IDs As Long())
        Dim Cpt As Integer
        Dim Liste As Long() = {}

        DB.SQL = "SELECT " & Table & "_ID "
        DB.SQL &= "FROM " & Table & " "
        DB.SQL &= "WHERE " & Table & "_Inactif=0 "
        DB.SQL &= "AND " & Table & "_Parent_ID=" & Parent_ID

        DB.Reader()
        Do While DB.Reader_Next
            ReDim Preserve Liste(Liste.Length)
            Liste(Liste.Length - 1) = DB.Read(0)

            ReDim Preserve IDs(IDs.Length)
            IDs(IDs.Length - 1) = DB.Read(0)
        Loop
        DB.Reader_Close()

        For Cpt = 0 To Liste.Length - 1
            Enfants_GetID(Table, Liste(Cpt), DB, IDs)
        Next
    End Sub
End Module
End Namespace
