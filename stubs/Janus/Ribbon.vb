' Stand-in for the Janus Windows Forms controls: Janus.Windows.Ribbon (the form adorner, and the
' ribbon status bar with its label and control commands), built on StatusStrip. Commands of the
' left side come first, those of the right side after a spring.

Imports System.Collections.ObjectModel

Namespace Janus.Windows.Ribbon

    Public Enum VisualStyle
        Custom = 0
        Office2007
        Office2010
        DefaultOffice2010
    End Enum

    ''' <summary>Styles the form in Janus; here it only holds its settings.</summary>
    Public Class OfficeFormAdorner
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Form As Form
        Public Property VisualStyle As VisualStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A command of the status bar, shown by one ToolStrip item.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public MustInherit Class CommandBase
        Inherits Component

        Private mVisible As Boolean = True
        Private mText As String = ""

        Public Property Key As String = ""
        Public Property Name As String = ""

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                Show()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                Show()
            End Set
        End Property

        Friend MustOverride ReadOnly Property Item As ToolStripItem

        Friend Overridable Sub Show()
            Item.Visible = mVisible
        End Sub
    End Class

    Public Class LabelCommand
        Inherits CommandBase

        Private ReadOnly mLabel As New ToolStripStatusLabel
        Private mImageKey As String = ""

        Public Property ImageKey As String
            Get
                Return mImageKey
            End Get
            Set(ByVal value As String)
                mImageKey = value
                Show()
            End Set
        End Property

        Friend Overrides ReadOnly Property Item As ToolStripItem
            Get
                Return mLabel
            End Get
        End Property

        Friend Overrides Sub Show()
            MyBase.Show()
            mLabel.Text = Text
            Dim bar As RibbonStatusBar = TryCast(mLabel.Owner, RibbonStatusBar)
            If bar IsNot Nothing AndAlso bar.ImageList IsNot Nothing AndAlso mImageKey <> "" AndAlso bar.ImageList.Images.ContainsKey(mImageKey) Then
                mLabel.Image = bar.ImageList.Images(mImageKey)
            Else
                mLabel.Image = Nothing
            End If
        End Sub
    End Class

    Public Class ContainerControlCommand
        Inherits CommandBase

        Private mHost As ToolStripControlHost
        Private mControl As Control
        Private mControlWidth As Integer = 100

        ''' <summary>The control shown in the status bar.</summary>
        Public Property Control As Control
            Get
                Return mControl
            End Get
            Set(ByVal value As Control)
                mControl = value
                Dim old As ToolStripControlHost = mHost
                mHost = Nothing
                If old IsNot Nothing AndAlso old.Owner IsNot Nothing Then
                    Dim bar As ToolStrip = old.Owner
                    Dim index As Integer = bar.Items.IndexOf(old)
                    bar.Items.RemoveAt(index)
                    bar.Items.Insert(index, Item)
                End If
            End Set
        End Property

        Public Property ControlWidth As Integer
            Get
                Return mControlWidth
            End Get
            Set(ByVal value As Integer)
                mControlWidth = value
                If mHost IsNot Nothing Then mHost.Width = value
            End Set
        End Property

        Friend Overrides ReadOnly Property Item As ToolStripItem
            Get
                If mHost Is Nothing Then
                    mHost = New ToolStripControlHost(If(mControl, New Label())) With {.AutoSize = False, .Width = mControlWidth}
                    mHost.Visible = Visible
                End If
                Return mHost
            End Get
        End Property
    End Class

    Public Class CommandBaseCollection
        Inherits Collection(Of CommandBase)

        Private ReadOnly mOwner As RibbonStatusBar

        Friend Sub New(ByVal owner As RibbonStatusBar)
            mOwner = owner
        End Sub

        Public Sub AddRange(ByVal commands() As CommandBase)
            For Each c As CommandBase In commands
                Add(c)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As CommandBase)
            MyBase.InsertItem(index, item)
            mOwner.Arrange()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            mOwner.Arrange()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            mOwner.Arrange()
        End Sub
    End Class

    ''' <summary>Settings of the status bar's tooltips (held only).</summary>
    Public Class SuperTipSettings
        Public Property AutoPopDelay As Integer
        Public Property ImageList As ImageList
    End Class

    Public Class RibbonStatusBar
        Inherits StatusStrip

        Private ReadOnly mLeft As CommandBaseCollection
        Private ReadOnly mRight As CommandBaseCollection
        Private ReadOnly mSpring As New ToolStripStatusLabel With {.Spring = True}
        Private mImageList As ImageList

        Public Sub New()
            mLeft = New CommandBaseCollection(Me)
            mRight = New CommandBaseCollection(Me)
        End Sub

        ''' <summary>
        ''' ShowToolTips and UseCompatibleTextRendering are only stored. Nothing in this stub reads
        ''' them, so setting them changes neither the bar's tooltips nor the way its text is drawn.
        ''' </summary>
        Public Property ShowToolTips As Boolean
        Public Property UseCompatibleTextRendering As Boolean
        Public ReadOnly Property SuperTipComponent As New SuperTipSettings

        Public Shadows Property ImageList As ImageList
            Get
                Return mImageList
            End Get
            Set(ByVal value As ImageList)
                mImageList = value
                Arrange()
            End Set
        End Property

        Public ReadOnly Property LeftPanelCommands As CommandBaseCollection
            Get
                Return mLeft
            End Get
        End Property

        Public ReadOnly Property RightPanelCommands As CommandBaseCollection
            Get
                Return mRight
            End Get
        End Property

        Friend Sub Arrange()
            If mLeft Is Nothing OrElse mRight Is Nothing Then Return
            Items.Clear()
            For Each c As CommandBase In mLeft
                Items.Add(c.Item)
            Next
            Items.Add(mSpring)
            For Each c As CommandBase In mRight
                Items.Add(c.Item)
            Next
            For Each c As CommandBase In mLeft
                c.Show()
            Next
            For Each c As CommandBase In mRight
                c.Show()
            Next
        End Sub
    End Class

End Namespace
