' Stand-in for the Janus Windows Forms controls: Janus.Windows.UI.CommandBars (command manager,
' command bars, context menus and rebars), built on ToolStrip and ContextMenuStrip.
'
' A command placed on a bar or menu is an instance that takes what it leaves unset (text, image,
' tooltip, shortcut, type, sub-commands) from the command with the same Key in the manager's
' Commands; Enabled and Visible are off when either of the two is off.
' Each activation, by click or by shortcut, raises CommandClick once on the bar or context menu
' that holds the command, then once on the manager. A shortcut goes through the first command bar
' (in the manager's CommandBars order), else the first context menu, that holds an enabled and
' visible instance of the command; a command on no bar raises only the manager's event.

Imports System.Collections.ObjectModel
Imports Janus.Windows.UI

Namespace Janus.Windows.UI.CommandBars

    Public Enum CommandType
        Command = 0
        Separator
        CommandGroup
    End Enum

    Public Enum CommandBarType
        ToolBar = 0
        Menu
    End Enum

    Public Enum CommandStyle
        [Default] = 0
        Image
        Text
        TextImage
    End Enum

    Public Enum View
        [Default] = 0
        OfficeXp
    End Enum

    Public Class CommandEventArgs
        Inherits EventArgs

        Private ReadOnly mCommand As UICommand

        Public Sub New(ByVal command As UICommand)
            mCommand = command
        End Sub

        Public ReadOnly Property Command As UICommand
            Get
                Return mCommand
            End Get
        End Property
    End Class

    Public Delegate Sub CommandEventHandler(ByVal sender As Object, ByVal e As CommandEventArgs)

    Public Class UICommandCollection
        Inherits Collection(Of UICommand)

        Friend Event Changed As EventHandler

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UICommand
            Get
                For Each c As UICommand In Me
                    If c.Key = key Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Public Sub AddRange(ByVal commands() As UICommand)
            For Each c As UICommand In commands
                Add(c)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UICommand)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As UICommand)
            MyBase.SetItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class UICommand
        Inherits Component

        Private mKey As String = ""
        Private mText As String = ""
        Private mToolTipText As String = ""
        Private mImageIndex As Integer = -1
        Private mEnabled As InheritableBoolean = InheritableBoolean.Default
        Private mVisible As InheritableBoolean = InheritableBoolean.Default
        Private mShortcut As Shortcut = Shortcut.None
        Private mCommandType As CommandType = CommandType.Command
        Private WithEvents mCommands As New UICommandCollection

        ''' <summary>Raised when a property that shows on a bar changes.</summary>
        Friend Event StateChanged As EventHandler
        ''' <summary>Raised when the sub-commands change.</summary>
        Friend Event StructureChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            mKey = key
        End Sub

        Public Property Name As String = ""

        Public Property Key As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = value
                RaiseEvent StructureChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return mToolTipText
            End Get
            Set(ByVal value As String)
                mToolTipText = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return mImageIndex
            End Get
            Set(ByVal value As Integer)
                mImageIndex = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Enabled As InheritableBoolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As InheritableBoolean)
                mEnabled = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As InheritableBoolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As InheritableBoolean)
                mVisible = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Shortcut As Shortcut
            Get
                Return mShortcut
            End Get
            Set(ByVal value As Shortcut)
                mShortcut = value
                RaiseEvent StateChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property CommandType As CommandType
            Get
                Return mCommandType
            End Get
            Set(ByVal value As CommandType)
                mCommandType = value
                RaiseEvent StructureChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property Commands As UICommandCollection
            Get
                Return mCommands
            End Get
        End Property

        Private Sub mCommands_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mCommands.Changed
            RaiseEvent StructureChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>What a bar or context menu does with the commands it shows.</summary>
    Friend Interface ICommandView
        ReadOnly Property Manager As UICommandManager
        ReadOnly Property ViewCommands As UICommandCollection
        Sub RaiseCommand(ByVal command As UICommand)
        Sub Rebuild()
        Sub RefreshState()
    End Interface

    ''' <summary>Resolves an instance against its master command and builds the ToolStrip items.</summary>
    Friend Module CommandLogic

        Function MasterOf(ByVal c As UICommand, ByVal manager As UICommandManager) As UICommand
            If manager Is Nothing Then Return c
            Dim m As UICommand = manager.Commands(c.Key)
            If m Is Nothing Then Return c
            Return m
        End Function

        Function KindOf(ByVal c As UICommand, ByVal m As UICommand) As CommandType
            If c.CommandType <> CommandType.Command Then Return c.CommandType
            Return m.CommandType
        End Function

        Function ChildrenOf(ByVal c As UICommand, ByVal m As UICommand) As UICommandCollection
            If c.Commands.Count > 0 OrElse m Is c Then Return c.Commands
            Return m.Commands
        End Function

        Function TextOf(ByVal c As UICommand, ByVal m As UICommand) As String
            If c.Text <> "" Then Return c.Text
            If m.Text <> "" Then Return m.Text
            Return c.Key
        End Function

        Function IsOn(ByVal a As InheritableBoolean, ByVal b As InheritableBoolean) As Boolean
            Return a <> InheritableBoolean.False AndAlso b <> InheritableBoolean.False
        End Function

        Function ShortcutOf(ByVal c As UICommand, ByVal m As UICommand) As Shortcut
            If c.Shortcut <> Shortcut.None Then Return c.Shortcut
            Return m.Shortcut
        End Function

        ''' <summary>The first enabled, visible instance (searching sub-commands) whose shortcut is keyData.</summary>
        Function FindShortcut(ByVal commands As UICommandCollection, ByVal manager As UICommandManager, ByVal keyData As Keys, ByVal depth As Integer) As UICommand
            If depth > 8 Then Return Nothing
            For Each c As UICommand In commands
                Dim m As UICommand = MasterOf(c, manager)
                If Not IsOn(c.Enabled, m.Enabled) OrElse Not IsOn(c.Visible, m.Visible) Then Continue For
                Dim children As UICommandCollection = ChildrenOf(c, m)
                If children.Count > 0 Then
                    Dim hit As UICommand = FindShortcut(children, manager, keyData, depth + 1)
                    If hit IsNot Nothing Then Return hit
                ElseIf KindOf(c, m) = CommandType.Command AndAlso CType(ShortcutOf(c, m), Keys) = keyData Then
                    Return c
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>Fills items with one ToolStrip item per command; inDropDown gives menu items.</summary>
        Sub Build(ByVal items As ToolStripItemCollection, ByVal commands As UICommandCollection, ByVal view As ICommandView,
                  ByVal inDropDown As Boolean, ByVal menuBar As Boolean, ByVal depth As Integer)
            If depth > 8 Then Return
            For Each c As UICommand In commands
                Dim cmd As UICommand = c
                Dim m As UICommand = MasterOf(cmd, view.Manager)
                If KindOf(cmd, m) = CommandType.Separator Then
                    items.Add(New ToolStripSeparator() With {.Tag = cmd})
                    Continue For
                End If
                Dim children As UICommandCollection = ChildrenOf(cmd, m)
                Dim item As ToolStripItem
                If inDropDown Then
                    Dim mi As New ToolStripMenuItem()
                    If children.Count > 0 Then Build(mi.DropDownItems, children, view, True, menuBar, depth + 1)
                    item = mi
                ElseIf children.Count > 0 Then
                    Dim dd As New ToolStripDropDownButton()
                    dd.ShowDropDownArrow = Not menuBar
                    Build(dd.DropDownItems, children, view, True, menuBar, depth + 1)
                    item = dd
                Else
                    item = New ToolStripButton()
                End If
                item.Tag = cmd
                If children.Count = 0 Then
                    AddHandler item.Click, Sub(sender As Object, e As EventArgs) view.RaiseCommand(cmd)
                End If
                items.Add(item)
            Next
        End Sub

        ''' <summary>Shows on each item the text, image, tooltip, shortcut, enabled and visible state of its command.</summary>
        Sub Apply(ByVal items As ToolStripItemCollection, ByVal manager As UICommandManager, ByVal style As CommandStyle, ByVal menuBar As Boolean)
            For Each item As ToolStripItem In items
                Dim c As UICommand = TryCast(item.Tag, UICommand)
                If c Is Nothing Then Continue For
                Dim m As UICommand = MasterOf(c, manager)
                item.Visible = IsOn(c.Visible, m.Visible)
                If TypeOf item Is ToolStripSeparator Then Continue For
                item.Text = TextOf(c, m)
                item.Enabled = IsOn(c.Enabled, m.Enabled)
                item.AutoToolTip = False
                item.ToolTipText = If(c.ToolTipText <> "", c.ToolTipText, m.ToolTipText)
                Dim index As Integer = If(c.ImageIndex >= 0, c.ImageIndex, m.ImageIndex)
                Dim images As ImageList = If(manager Is Nothing, Nothing, manager.ImageList)
                If images IsNot Nothing AndAlso index >= 0 AndAlso index < images.Images.Count Then
                    item.Image = images.Images(index)
                Else
                    item.Image = Nothing
                End If
                Dim mi As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
                If mi IsNot Nothing Then
                    Dim sc As Shortcut = ShortcutOf(c, m)
                    mi.ShortcutKeyDisplayString = If(sc = Shortcut.None, Nothing, New KeysConverter().ConvertToString(CType(sc, Keys)))
                    Apply(mi.DropDownItems, manager, style, menuBar)
                Else
                    Select Case style
                        Case CommandStyle.Image
                            item.DisplayStyle = ToolStripItemDisplayStyle.Image
                        Case CommandStyle.Text
                            item.DisplayStyle = ToolStripItemDisplayStyle.Text
                        Case CommandStyle.TextImage
                            item.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                        Case Else
                            item.DisplayStyle = If(menuBar OrElse item.Image Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.Image)
                    End Select
                    Dim dd As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
                    If dd IsNot Nothing Then Apply(dd.DropDownItems, manager, style, menuBar)
                End If
            Next
        End Sub

        ''' <summary>Every command a view uses (instances, their masters and sub-commands), for change notification.</summary>
        Sub Collect(ByVal commands As UICommandCollection, ByVal manager As UICommandManager, ByVal into As List(Of UICommand), ByVal depth As Integer)
            If depth > 8 Then Return
            For Each c As UICommand In commands
                Dim m As UICommand = MasterOf(c, manager)
                If Not into.Contains(c) Then into.Add(c)
                If Not into.Contains(m) Then into.Add(m)
                Collect(ChildrenOf(c, m), manager, into, depth + 1)
            Next
        End Sub
    End Module

    ''' <summary>Keeps a view's ToolStrip items in step with its commands.</summary>
    Friend Class ViewBinder
        Private ReadOnly mView As ICommandView
        Private ReadOnly mWatched As New List(Of UICommand)

        Public Sub New(ByVal view As ICommandView)
            mView = view
        End Sub

        Public Sub Watch()
            Unwatch()
            Collect(mView.ViewCommands, mView.Manager, mWatched, 0)
            For Each c As UICommand In mWatched
                AddHandler c.StateChanged, AddressOf OnState
                AddHandler c.StructureChanged, AddressOf OnStructure
            Next
        End Sub

        Public Sub Unwatch()
            For Each c As UICommand In mWatched
                RemoveHandler c.StateChanged, AddressOf OnState
                RemoveHandler c.StructureChanged, AddressOf OnStructure
            Next
            mWatched.Clear()
        End Sub

        Private Sub OnState(ByVal sender As Object, ByVal e As EventArgs)
            mView.RefreshState()
        End Sub

        Private Sub OnStructure(ByVal sender As Object, ByVal e As EventArgs)
            mView.Rebuild()
        End Sub
    End Class

    Public Class UICommandBarCollection
        Inherits Collection(Of UICommandBar)

        Public Sub AddRange(ByVal bars() As UICommandBar)
            For Each b As UICommandBar In bars
                Add(b)
            Next
        End Sub
    End Class

    Public Class UIContextMenuCollection
        Inherits Collection(Of UIContextMenu)

        Public Sub AddRange(ByVal menus() As UIContextMenu)
            For Each m As UIContextMenu In menus
                Add(m)
            Next
        End Sub
    End Class

    ''' <summary>A menu bar or toolbar: a ToolStrip showing its commands.</summary>
    Public Class UICommandBar
        Inherits ToolStrip
        Implements ISupportInitialize, ICommandView

        Public Event CommandClick As CommandEventHandler

        Private WithEvents mCommands As New UICommandCollection
        Private mManager As UICommandManager
        Private mInitializing As Boolean
        Private mCommandBarType As CommandBarType = CommandBarType.ToolBar
        Private mCommandsStyle As CommandStyle = CommandStyle.Default
        Private mShowToolTips As InheritableBoolean = InheritableBoolean.Default
        Private ReadOnly mBinder As ViewBinder

        Public Sub New()
            MyBase.New()
            mBinder = New ViewBinder(Me)
            GripStyle = ToolStripGripStyle.Hidden
        End Sub

        Public Property Key As String = ""
        ''' <summary>
        ''' FullRow, AllowClose, Animation, LockCommandBar, ShowAddRemoveButton, ShowCustomizeButton
        ''' and VisualStyle are only stored and change nothing in this stub, unlike Janus, where
        ''' they set the bar's layout, drop-down animation, customize buttons and look.
        ''' </summary>
        Public Property FullRow As Boolean
        Public Property RowIndex As Integer
        Public Property AllowClose As InheritableBoolean
        Public Property Animation As DropDownAnimation
        Public Property LockCommandBar As InheritableBoolean
        Public Property ShowAddRemoveButton As InheritableBoolean
        Public Property ShowCustomizeButton As InheritableBoolean
        Public Property VisualStyle As VisualStyle

        Public Property ShowToolTips As InheritableBoolean
            Get
                Return mShowToolTips
            End Get
            Set(ByVal value As InheritableBoolean)
                mShowToolTips = value
                ShowItemToolTips = value <> InheritableBoolean.False
            End Set
        End Property

        Public Property CommandBarType As CommandBarType
            Get
                Return mCommandBarType
            End Get
            Set(ByVal value As CommandBarType)
                mCommandBarType = value
                Rebuild()
            End Set
        End Property

        Public Property CommandsStyle As CommandStyle
            Get
                Return mCommandsStyle
            End Get
            Set(ByVal value As CommandStyle)
                mCommandsStyle = value
                RefreshState()
            End Set
        End Property

        Public Property CommandManager As UICommandManager
            Get
                Return mManager
            End Get
            Set(ByVal value As UICommandManager)
                If mManager IsNot Nothing Then mManager.UnregisterView(Me)
                mManager = value
                If mManager IsNot Nothing Then mManager.RegisterView(Me)
                Rebuild()
            End Set
        End Property

        Public ReadOnly Property Commands As UICommandCollection
            Get
                Return mCommands
            End Get
        End Property

        Private ReadOnly Property Manager As UICommandManager Implements ICommandView.Manager
            Get
                Return mManager
            End Get
        End Property

        Private ReadOnly Property ViewCommands As UICommandCollection Implements ICommandView.ViewCommands
            Get
                Return mCommands
            End Get
        End Property

        Private Sub mCommands_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mCommands.Changed
            Rebuild()
        End Sub

        Friend Sub RaiseCommand(ByVal command As UICommand) Implements ICommandView.RaiseCommand
            RaiseEvent CommandClick(Me, New CommandEventArgs(command))
            If mManager IsNot Nothing Then mManager.RaiseManagerCommand(command)
        End Sub

        Friend Sub Rebuild() Implements ICommandView.Rebuild
            If mInitializing Then Return
            Items.Clear()
            Build(Items, mCommands, Me, False, mCommandBarType = CommandBarType.Menu, 0)
            mBinder.Watch()
            RefreshState()
        End Sub

        Friend Sub RefreshState() Implements ICommandView.RefreshState
            If mInitializing Then Return
            Apply(Items, mManager, mCommandsStyle, mCommandBarType = CommandBarType.Menu)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            Rebuild()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                mBinder.Unwatch()
                If mManager IsNot Nothing Then mManager.UnregisterView(Me)
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A context menu: a ContextMenuStrip showing its commands.</summary>
    <ToolboxItem(False)>
    Public Class UIContextMenu
        Inherits Component
        Implements ISupportInitialize, ICommandView

        Public Event CommandClick As CommandEventHandler

        Private WithEvents mCommands As New UICommandCollection
        Private mManager As UICommandManager
        Private mInitializing As Boolean
        Private ReadOnly mStrip As New ContextMenuStrip
        Private ReadOnly mBinder As ViewBinder

        Public Sub New()
            mBinder = New ViewBinder(Me)
        End Sub

        Public Property Key As String = ""
        ''' <summary>
        ''' View and VisualStyle are only stored here; the menu is always drawn in the default
        ''' ContextMenuStrip style, unlike Janus, where they choose how the context menu looks.
        ''' </summary>
        Public Property View As View
        Public Property VisualStyle As VisualStyle

        Public Property CommandManager As UICommandManager
            Get
                Return mManager
            End Get
            Set(ByVal value As UICommandManager)
                If mManager IsNot Nothing Then mManager.UnregisterView(Me)
                mManager = value
                If mManager IsNot Nothing Then mManager.RegisterView(Me)
                Rebuild()
            End Set
        End Property

        Public ReadOnly Property Commands As UICommandCollection
            Get
                Return mCommands
            End Get
        End Property

        ''' <summary>The WinForms menu that shows the commands.</summary>
        Friend ReadOnly Property Strip As ContextMenuStrip
            Get
                Return mStrip
            End Get
        End Property

        Private ReadOnly Property Manager As UICommandManager Implements ICommandView.Manager
            Get
                Return mManager
            End Get
        End Property

        Private ReadOnly Property ViewCommands As UICommandCollection Implements ICommandView.ViewCommands
            Get
                Return mCommands
            End Get
        End Property

        Private Sub mCommands_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mCommands.Changed
            Rebuild()
        End Sub

        Friend Sub RaiseCommand(ByVal command As UICommand) Implements ICommandView.RaiseCommand
            RaiseEvent CommandClick(Me, New CommandEventArgs(command))
            If mManager IsNot Nothing Then mManager.RaiseManagerCommand(command)
        End Sub

        Friend Sub Rebuild() Implements ICommandView.Rebuild
            If mInitializing Then Return
            mStrip.Items.Clear()
            Build(mStrip.Items, mCommands, Me, True, False, 0)
            mBinder.Watch()
            RefreshState()
        End Sub

        Friend Sub RefreshState() Implements ICommandView.RefreshState
            If mInitializing Then Return
            Apply(mStrip.Items, mManager, CommandStyle.Default, False)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            Rebuild()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                mBinder.Unwatch()
                If mManager IsNot Nothing Then mManager.UnregisterView(Me)
                mStrip.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The area along one side of the form that holds command bars.</summary>
    Public Class UIRebar
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly mCommandBars As New UICommandBarCollection

        Public Property CommandManager As UICommandManager
        Public Property VisualStyle As VisualStyle

        Public ReadOnly Property CommandBars As UICommandBarCollection
            Get
                Return mCommandBars
            End Get
        End Property

        ''' <summary>Stacks the bars by RowIndex (row 0 first).</summary>
        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim bars As New List(Of UICommandBar)
            For Each c As Control In Controls
                If TypeOf c Is UICommandBar Then bars.Add(DirectCast(c, UICommandBar))
            Next
            bars.Sort(Function(a, b) a.RowIndex.CompareTo(b.RowIndex))
            For i As Integer = 0 To bars.Count - 1
                Controls.SetChildIndex(bars(i), Controls.Count - 1 - i)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Holds the commands and their bars, and runs the commands' shortcuts on its form.</summary>
    Public Class UICommandManager
        Inherits Component
        Implements ISupportInitialize

        Public Event CommandClick As CommandEventHandler

        Private WithEvents mCommands As New UICommandCollection
        Private ReadOnly mCommandBars As New UICommandBarCollection
        Private ReadOnly mContextMenus As New UIContextMenuCollection
        Private ReadOnly mViews As New List(Of ICommandView)
        Private ReadOnly mEditContextMenu As New UIContextMenu
        Private mImageList As ImageList
        Private mContainer As Control
        Private mFilter As ShortcutFilter

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property BottomRebar As UIRebar
        Public Property LeftRebar As UIRebar
        Public Property RightRebar As UIRebar
        Public Property TopRebar As UIRebar
        ''' <summary>
        ''' Stored and never read in this stub, whereas Janus uses this data for the texts of its
        ''' built-in items.
        ''' </summary>
        Public Property BuiltInTextsData As String = ""
        Public Property Id As Guid
        Public Property VisualStyle As VisualStyle

        Public ReadOnly Property Commands As UICommandCollection
            Get
                Return mCommands
            End Get
        End Property

        Public ReadOnly Property CommandBars As UICommandBarCollection
            Get
                Return mCommandBars
            End Get
        End Property

        Public ReadOnly Property ContextMenus As UIContextMenuCollection
            Get
                Return mContextMenus
            End Get
        End Property

        Public ReadOnly Property EditContextMenu As UIContextMenu
            Get
                Return mEditContextMenu
            End Get
        End Property

        Public Property ImageList As ImageList
            Get
                Return mImageList
            End Get
            Set(ByVal value As ImageList)
                mImageList = value
                RefreshViews(False)
            End Set
        End Property

        ''' <summary>The form whose keys run the commands' shortcuts.</summary>
        Public Property ContainerControl As Control
            Get
                Return mContainer
            End Get
            Set(ByVal value As Control)
                If mFilter IsNot Nothing Then
                    Application.RemoveMessageFilter(mFilter)
                    mFilter = Nothing
                End If
                mContainer = value
                If mContainer IsNot Nothing Then
                    mFilter = New ShortcutFilter(Me)
                    Application.AddMessageFilter(mFilter)
                    AddHandler mContainer.Disposed, AddressOf Container_Disposed
                End If
            End Set
        End Property

        Public Sub SetContextMenu(ByVal control As Control, ByVal menu As UIContextMenu)
            control.ContextMenuStrip = If(menu Is Nothing, Nothing, menu.Strip)
        End Sub

        Friend Sub RegisterView(ByVal view As ICommandView)
            If Not mViews.Contains(view) Then mViews.Add(view)
        End Sub

        Friend Sub UnregisterView(ByVal view As ICommandView)
            mViews.Remove(view)
        End Sub

        Friend Sub RaiseManagerCommand(ByVal command As UICommand)
            RaiseEvent CommandClick(Me, New CommandEventArgs(command))
        End Sub

        ''' <summary>Runs the command whose shortcut is keyData; True when one ran.</summary>
        Friend Function ProcessShortcut(ByVal keyData As Keys) As Boolean
            If keyData = Keys.None Then Return False
            Dim views As New List(Of ICommandView)
            For Each b As UICommandBar In mCommandBars
                views.Add(b)
            Next
            For Each cm As UIContextMenu In mContextMenus
                views.Add(cm)
            Next
            For Each v As ICommandView In mViews
                If Not views.Contains(v) Then views.Add(v)
            Next
            For Each v As ICommandView In views
                Dim hit As UICommand = FindShortcut(v.ViewCommands, Me, keyData, 0)
                If hit IsNot Nothing Then
                    v.RaiseCommand(hit)
                    Return True
                End If
            Next
            For Each c As UICommand In mCommands
                If c.CommandType = CommandType.Command AndAlso CType(c.Shortcut, Keys) = keyData AndAlso
                   IsOn(c.Enabled, c.Visible) Then
                    RaiseManagerCommand(c)
                    Return True
                End If
            Next
            Return False
        End Function

        Private Sub mCommands_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mCommands.Changed
            RefreshViews(True)
        End Sub

        Private Sub RefreshViews(ByVal rebuild As Boolean)
            For Each v As ICommandView In mViews.ToArray()
                If rebuild Then v.Rebuild() Else v.RefreshState()
            Next
        End Sub

        Private Sub Container_Disposed(ByVal sender As Object, ByVal e As EventArgs)
            If mFilter IsNot Nothing Then
                Application.RemoveMessageFilter(mFilter)
                mFilter = Nothing
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso mFilter IsNot Nothing Then
                Application.RemoveMessageFilter(mFilter)
                mFilter = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Sees the key presses of the manager's form before its controls do.</summary>
        Private Class ShortcutFilter
            Implements IMessageFilter

            Private Const WM_KEYDOWN As Integer = &H100
            Private Const WM_SYSKEYDOWN As Integer = &H104
            Private ReadOnly mOwner As UICommandManager

            Public Sub New(ByVal owner As UICommandManager)
                mOwner = owner
            End Sub

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                If m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN Then Return False
                Dim form As Control = mOwner.mContainer
                If form Is Nothing Then Return False
                Dim target As Control = Control.FromChildHandle(m.HWnd)
                If target Is Nothing Then Return False
                If target IsNot form AndAlso target.FindForm() IsNot form Then Return False
                Dim keyData As Keys = CType(m.WParam.ToInt64() And &HFFFF, Keys) Or Control.ModifierKeys
                Return mOwner.ProcessShortcut(keyData)
            End Function
        End Class
    End Class

End Namespace
