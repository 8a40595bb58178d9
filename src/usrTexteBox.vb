''' <summary>
''' Text box that restricts and reformats its input according to a chosen data type: text, signed or
''' positive number, signed or positive integer, or duration. KeyDown marks keystrokes that must
''' bypass filtering, KeyPress rejects characters outside the type's set, and KeyUp clears the mark.
''' Formatter rewrites the text through the type's parser. It runs when the type is set, on focus
''' loss and before SQL builds a literal, so the value sent matches what is displayed. The first
''' click after entering selects the whole value when it is zero, so typing replaces it.
''' </summary>
Public Class usrTexteBox
#Region "Constructeur"
	Public Sub New()

		' Cet appel est requis par le concepteur.
		InitializeComponent()

		' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

	End Sub


#End Region

#Region "Déclarations"
    Public Enum eDatatype
        Texte
        Nombre
        NombrePositif
        Entier
        EntierPositif
        Duree
    End Enum


    Private _Datatype As eDatatype

    ''' <summary>Cette variable sert à entrer des arguments depuis une API extérieure.</summary>
    Private pArgument As String
 
    ''' <summary>Cette fonction permet de sélectionner le contenu du TextBox lors du premier click.</summary>
    Private Entered As Boolean = False

    ''' <summary>Cette fonction permet d'empêcher d'avoir un mauvais caractère en mode KeyPress.</summary>
    Private Keypress_Ignore As Boolean = False
#End Region

#Region "Semantique"
    ''' <summary>Type de donnée du champs de saisie.</summary>
    Public Property Datatype As eDatatype
        Get
            Return _Datatype
        End Get
        Set(value As eDatatype)
            _Datatype = value
            ' Every numeric and duration type is right-aligned and limited to 20 characters; free
            ' text is left-aligned with room for 100. The current text is reformatted immediately,
            ' so switching type converts what is already typed.
            Select Case _Datatype
                Case eDatatype.Entier
                    Me.TextAlign = HorizontalAlignment.Right
                    Me.MaxLength = 20
                Case eDatatype.EntierPositif
                    Me.TextAlign = HorizontalAlignment.Right
                    Me.MaxLength = 20
                Case eDatatype.Nombre
                    Me.TextAlign = HorizontalAlignment.Right
                    Me.MaxLength = 20
                Case eDatatype.NombrePositif
                    Me.TextAlign = HorizontalAlignment.Right
                    Me.MaxLength = 20
                Case eDatatype.Duree
                    Me.TextAlign = HorizontalAlignment.Right
                    Me.MaxLength = 20
                Case eDatatype.Texte
                    Me.TextAlign = HorizontalAlignment.Left
                    Me.MaxLength = 100
            End Select
            Formatter()
        End Set
    End Property

#End Region

#Region "Interactions"
    Public Function SQL() As String

        ' Reformatting first keeps the returned literal identical to the displayed value. Signed
        ' and positive variants differ only in the second argument given to FromString.
        Formatter()

        Select Case _Datatype
            Case eDatatype.Texte
                Return Chaine.SQL(Me.Text)
            Case eDatatype.Entier
                Return Entier.SQL(Entier.FromString(Me.Text, True))
            Case eDatatype.EntierPositif
                Return Entier.SQL(Entier.FromString(Me.Text, False))
            Case eDatatype.Duree
                Return Duree.SQL(Duree.FromString(Me.Text))
            Case eDatatype.Nombre
                Return Nombre.SQL(Nombre.FromString(Me.Text, True))
            Case eDatatype.NombrePositif
                Return Nombre.SQL(Nombre.FromString(Me.Text, False))
            Case Else
                Return Me.Text
        End Select
    End Function


#End Region

#Region "Afficheur"
    Private Sub AllarexTexteBox_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus
        Formatter()
    End Sub

    Private Sub Formatter()
        Select Case _Datatype
            Case eDatatype.Entier
                Me.Text = Entier.Format(Entier.FromString(Me.Text, True))
            Case eDatatype.EntierPositif
                Me.Text = Entier.Format(Entier.FromString(Me.Text, False))
            Case eDatatype.Nombre
                Me.Text = Nombre.Format(Nombre.FromString(Me.Text, True))
            Case eDatatype.NombrePositif
                Me.Text = Nombre.Format(Nombre.FromString(Me.Text, False))
            Case eDatatype.Duree
                ' Durations are rewritten directly with the parser's result, without a separate
                ' Format call; free text is left untouched.
                Me.Text = Duree.FromString(Me.Text)
            Case eDatatype.Texte

        End Select
    End Sub

    Private Sub AllarexTexteBox_Enter(sender As Object, e As System.EventArgs) Handles Me.Enter
        Entered = True
    End Sub
    Private Sub AllarexTexteBox_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        ' Entered is set by the Enter event and cleared after the first click, so only that click
        ' can select the value; later clicks place the caret normally.
        If Entered Then
            If Me.Datatype = eDatatype.Nombre Then
                If Nombre.FromString(Me.Text, True) = 0 Then
                    Me.SelectAll()
                End If
            ElseIf Me.Datatype = eDatatype.NombrePositif Then
                If Nombre.FromString(Me.Text, True) = 0 Then
                    Me.SelectAll()
                End If
            ElseIf Me.Datatype = eDatatype.Entier Then
                If Entier.FromString(Me.Text, True) = 0 Then
                    Me.SelectAll()
                End If
            ElseIf Me.Datatype = eDatatype.EntierPositif Then
                If Entier.FromString(Me.Text, True) = 0 Then
                    Me.SelectAll()
                End If
            ElseIf Me.Datatype = eDatatype.Duree Then
                ' The duration is checked first so that ToMinute only ever sees text it can parse.
                If Duree.Is_Duree(Me.Text) Then
                    If Duree.ToMinute(Me.Text) = 0 Then
                        Me.SelectAll()
                    End If
                End If
            End If
            Entered = False
        End If
    End Sub

    Private Sub usrTexteBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Any modifier key or any of the listed editing and navigation keys sets Keypress_Ignore,
        ' so the matching KeyPress passes its character unfiltered. For example, Backspace and
        ' Ctrl shortcuts still work in numeric fields, and while Shift is held no character is
        ' filtered.
        If e.Control Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.Alt Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.Shift Then
            Keypress_Ignore = True
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Delete Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Back Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.CapsLock Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Left Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Right Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Up Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            Keypress_Ignore = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Tab Then
            Keypress_Ignore = True
            Exit Sub
        End If
    End Sub


    Private Sub usrTexteBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Setting Handled discards the character. Only membership in the allowed set is checked,
        ' not position, so a minus sign or separator can be typed anywhere; the value is reparsed
        ' when focus leaves.
        If Keypress_Ignore Then Exit Sub

        Select Case _Datatype
            Case eDatatype.Texte
            Case eDatatype.Entier
                If Not "-0123456789".Contains(e.KeyChar) Then
                    e.Handled = True
                End If
            Case eDatatype.EntierPositif
                If Not "0123456789".Contains(e.KeyChar) Then
                    e.Handled = True
                End If
            Case eDatatype.Duree

                If Not "-,.:0123456789".Contains(e.KeyChar) Then
                    e.Handled = True
                End If
            Case eDatatype.Nombre
                If Not "-,.0123456789".Contains(e.KeyChar) Then
                    e.Handled = True
                End If
            Case eDatatype.NombrePositif
                If Not ",.0123456789".Contains(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub usrTexteBox_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' The bypass mark lasts from KeyDown until the key is released, covering the KeyPress in
        ' between.
        Keypress_Ignore = False
    End Sub
#End Region

End Class
