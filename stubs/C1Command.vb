' Small stand-in for the ComponentOne C1Command controls (commands, menus, tool bars, docking tabs),
' written from the program's calls, handing on to Windows Forms (MenuStrip, ToolStrip, TabControl).
Namespace C1.Win.C1Command

    Public Class ClickEventArgs
        Inherits EventArgs
    End Class

    Public Class SelectedIndexChangingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public ReadOnly NewIndex As Integer

        Public Sub New(ByVal NewIndex As Integer)
            Me.NewIndex = NewIndex
        End Sub
    End Class

    Public Class C1CommandHolder
        Inherits System.ComponentModel.Component

        Public ReadOnly Commands As New List(Of C1Command)
    End Class

    ''' <summary>
    ''' A command shown by every link to it: each property change is passed on to the links' items.
    ''' </summary>
    Public Class C1Command
        Inherits System.ComponentModel.Component

        Friend ReadOnly Links As New List(Of C1CommandLink)
        Private _Text As String = ""
        Private _Checked As Boolean
        Private _Enabled As Boolean = True
        Private _Visible As Boolean = True

        Public Event Click(ByVal sender As Object, ByVal e As ClickEventArgs)

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                _Text = value
                Appliquer()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(ByVal value As Boolean)
                _Checked = value
                Appliquer()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(ByVal value As Boolean)
                _Enabled = value
                Appliquer()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal value As Boolean)
                _Visible = value
                Appliquer()
            End Set
        End Property

        Private Sub Appliquer()
            For Each Link As C1CommandLink In Links
                Link.Appliquer()
            Next
        End Sub

        Friend Sub Cliquer()
            RaiseEvent Click(Me, New ClickEventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' A command that opens its own links as a drop-down menu.
    ''' </summary>
    Public Class C1CommandMenu
        Inherits C1Command

        Public ReadOnly CommandLinks As New C1CommandLinks(New ToolStripDropDownMenu())
    End Class

    ''' <summary>
    ''' One place where a command shows: a menu item in menus, a button in tool bars.
    ''' </summary>
    Public Class C1CommandLink
        Inherits System.ComponentModel.Component

        Private _Command As C1Command
        Private Item As ToolStripItem

        Public Property Command As C1Command
            Get
                Return _Command
            End Get
            Set(ByVal value As C1Command)
                If _Command IsNot Nothing Then _Command.Links.Remove(Me)
                _Command = value
                If value IsNot Nothing Then value.Links.Add(Me)
                Appliquer()
            End Set
        End Property

        Friend Sub Placer(ByVal Strip As ToolStrip)
            If TypeOf Strip Is C1ToolBar Then Item = New ToolStripButton() Else Item = New ToolStripMenuItem()
            AddHandler Item.Click, Sub() If _Command IsNot Nothing Then _Command.Cliquer()
            Strip.Items.Add(Item)
            Appliquer()
        End Sub

        Friend Sub Appliquer()
            If Item Is Nothing OrElse _Command Is Nothing Then Exit Sub
            Item.Text = _Command.Text
            Item.Enabled = _Command.Enabled
            Item.Available = _Command.Visible
            If TypeOf Item Is ToolStripButton Then
                CType(Item, ToolStripButton).Checked = _Command.Checked
            Else
                CType(Item, ToolStripMenuItem).Checked = _Command.Checked
                If TypeOf _Command Is C1CommandMenu Then Sous_Menu(CType(Item, ToolStripMenuItem), CType(_Command, C1CommandMenu).CommandLinks)
            End If
        End Sub

        ' The sub-menu's items move into the item's own drop-down (Mono ties the items to the
        ' item that opens them only there); links added later go straight to it.
        Private Shared Sub Sous_Menu(ByVal Menu As ToolStripMenuItem, ByVal Liens As C1CommandLinks)
            If Liens.Strip Is Menu.DropDown Then Exit Sub
            Dim Items(Liens.Strip.Items.Count - 1) As ToolStripItem
            Liens.Strip.Items.CopyTo(Items, 0)
            Liens.Strip.Items.Clear()
            Menu.DropDownItems.AddRange(Items)
            Liens.Strip = Menu.DropDown
        End Sub
    End Class

    ''' <summary>
    ''' The links of a menu, main menu or tool bar: each one added takes its place on the strip.
    ''' </summary>
    Public Class C1CommandLinks
        Inherits System.Collections.ObjectModel.Collection(Of C1CommandLink)

        Friend Strip As ToolStrip

        Friend Sub New(ByVal Strip As ToolStrip)
            Me.Strip = Strip
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C1CommandLink)
            MyBase.InsertItem(index, item)
            item.Placer(Strip)
        End Sub
    End Class

    Public Class C1MainMenu
        Inherits MenuStrip

        Public ReadOnly CommandLinks As C1CommandLinks
        Public Property CommandHolder As C1CommandHolder

        Public Sub New()
            CommandLinks = New C1CommandLinks(Me)
        End Sub
    End Class

    Public Class C1ToolBar
        Inherits ToolStrip

        Public ReadOnly CommandLinks As C1CommandLinks
        Public Property CommandHolder As C1CommandHolder

        ' Placed where the layout puts it, not docked like a plain ToolStrip.
        Public Sub New()
            MyBase.New()
            CommandLinks = New C1CommandLinks(Me)
            Dock = DockStyle.None
            GripStyle = ToolStripGripStyle.Hidden
        End Sub
    End Class

    ''' <summary>
    ''' A tab control whose tab headers can be hidden (ShowTabs) and that announces a change of
    ''' page before it happens (SelectedIndexChanging, SelectedIndex still the old page).
    ''' </summary>
    Public Class C1DockingTab
        Inherits TabControl

        Friend ReadOnly Pages As New List(Of C1DockingTabPage)
        Private _ShowTabs As Boolean = True
        Private Interne As Boolean

        Public Event SelectedIndexChanging(ByVal sender As Object, ByVal e As SelectedIndexChangingEventArgs)

        Public Property ShowTabs As Boolean
            Get
                Return _ShowTabs
            End Get
            Set(ByVal value As Boolean)
                _ShowTabs = value
                For Each Page As TabPage In TabPages
                    Page.Bounds = DisplayRectangle
                Next
            End Set
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                If _ShowTabs Then Return MyBase.DisplayRectangle
                Return ClientRectangle
            End Get
        End Property

        Public Shadows Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value = MyBase.SelectedIndex Then Exit Property
                Dim e As New SelectedIndexChangingEventArgs(value)
                RaiseEvent SelectedIndexChanging(Me, e)
                If e.Cancel Then Exit Property
                Interne = True
                MyBase.SelectedIndex = value
                Interne = False
            End Set
        End Property

        ' A click on a tab header.
        Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
            If Not Interne AndAlso e.TabPageIndex >= 0 Then
                Dim Args As New SelectedIndexChangingEventArgs(e.TabPageIndex)
                RaiseEvent SelectedIndexChanging(Me, Args)
                e.Cancel = Args.Cancel
            End If
            MyBase.OnSelecting(e)
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim Page As C1DockingTabPage = TryCast(e.Control, C1DockingTabPage)
            If Page Is Nothing OrElse Pages.Contains(Page) Then Exit Sub
            Pages.Add(Page)
            Page.Onglet = Me
        End Sub
    End Class

    ''' <summary>
    ''' A page whose tab can be taken out (TabVisible False) and put back at its first place.
    ''' </summary>
    Public Class C1DockingTabPage
        Inherits TabPage

        Friend Onglet As C1DockingTab
        Private _TabVisible As Boolean = True

        Public Property TabVisible As Boolean
            Get
                Return _TabVisible
            End Get
            Set(ByVal value As Boolean)
                If value = _TabVisible Then Exit Property
                _TabVisible = value
                If Onglet Is Nothing Then Exit Property
                If value = False Then
                    Onglet.TabPages.Remove(Me)
                Else
                    Dim Position As Integer = 0
                    For Each Page As C1DockingTabPage In Onglet.Pages
                        If Page Is Me Then Exit For
                        If Page.TabVisible Then Position += 1
                    Next
                    Onglet.TabPages.Insert(Position, Me)
                End If
                ' Mono keeps the selected index but not the page shown at it.
                If Onglet.SelectedTab IsNot Nothing Then Onglet.SelectedTab.Show()
            End Set
        End Property
    End Class

End Namespace
