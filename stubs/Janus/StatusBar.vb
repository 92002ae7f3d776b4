' Stand-in for the Janus Windows Forms controls: Janus.Windows.UI.StatusBar (status bar and its
' panels), built on StatusStrip; a text panel is a ToolStripStatusLabel, a progress panel a
' ToolStripProgressBar.

Imports System.Collections.ObjectModel
Imports Janus.Windows.UI

Namespace Janus.Windows.UI.StatusBar

    Public Enum StatusBarPanelType
        Text = 0
        ProgressBar
    End Enum

    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class UIStatusBarPanel
        Inherits Component

        Private mItem As ToolStripItem
        Private mPanelType As StatusBarPanelType = StatusBarPanelType.Text
        Private mText As String = ""
        Private mVisible As Boolean = True
        Private mWidth As Integer = 100
        Private mAutoSize As StatusBarPanelAutoSize = StatusBarPanelAutoSize.None
        Private mMin As Integer = 0
        Private mMax As Integer = 100
        Private mValue As Integer = 0

        Public Property Key As String = ""
        ''' <summary>
        ''' BorderColor is only stored. This stub never draws a panel border, so the colour has no
        ''' visible effect.
        ''' </summary>
        Public Property BorderColor As Color

        Public Property PanelType As StatusBarPanelType
            Get
                Return mPanelType
            End Get
            Set(ByVal value As StatusBarPanelType)
                mPanelType = value
            End Set
        End Property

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

        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = value
                Show()
            End Set
        End Property

        Public Property AutoSize As StatusBarPanelAutoSize
            Get
                Return mAutoSize
            End Get
            Set(ByVal value As StatusBarPanelAutoSize)
                mAutoSize = value
                Show()
            End Set
        End Property

        Public Property ProgressBarMinValue As Integer
            Get
                Return mMin
            End Get
            Set(ByVal value As Integer)
                mMin = value
                Show()
            End Set
        End Property

        Public Property ProgressBarMaxValue As Integer
            Get
                Return mMax
            End Get
            Set(ByVal value As Integer)
                mMax = value
                Show()
            End Set
        End Property

        ''' <summary>The progress value, kept within the minimum and maximum.</summary>
        Public Property ProgressBarValue As Integer
            Get
                Return mValue
            End Get
            Set(ByVal value As Integer)
                mValue = value
                Show()
            End Set
        End Property

        ''' <summary>The item that shows this panel on the bar (made on first use).</summary>
        Friend Function Item() As ToolStripItem
            If mItem Is Nothing Then
                If mPanelType = StatusBarPanelType.ProgressBar Then
                    mItem = New ToolStripProgressBar()
                Else
                    mItem = New ToolStripStatusLabel() With {.TextAlign = ContentAlignment.MiddleLeft}
                End If
                Show()
            End If
            Return mItem
        End Function

        Private Sub Show()
            If mItem Is Nothing Then Return
            mItem.Visible = mVisible
            Dim bar As ToolStripProgressBar = TryCast(mItem, ToolStripProgressBar)
            If bar IsNot Nothing Then
                bar.Minimum = Math.Min(mMin, mMax)
                bar.Maximum = Math.Max(mMin, mMax)
                bar.Value = Math.Min(Math.Max(mValue, bar.Minimum), bar.Maximum)
                bar.Width = mWidth
            Else
                Dim label As ToolStripStatusLabel = DirectCast(mItem, ToolStripStatusLabel)
                label.Text = mText
                label.Spring = (mAutoSize = StatusBarPanelAutoSize.Spring)
                If Not label.Spring Then
                    label.AutoSize = (mAutoSize = StatusBarPanelAutoSize.Contents)
                    If Not label.AutoSize Then label.Width = mWidth
                End If
            End If
        End Sub
    End Class

    Public Class UIStatusBarPanelCollection
        Inherits Collection(Of UIStatusBarPanel)

        Private ReadOnly mOwner As UIStatusBar

        Friend Sub New(ByVal owner As UIStatusBar)
            mOwner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UIStatusBarPanel
            Get
                For Each p As UIStatusBarPanel In Me
                    If p.Key = key Then Return p
                Next
                Return Nothing
            End Get
        End Property

        Public Sub AddRange(ByVal panels() As UIStatusBarPanel)
            For Each p As UIStatusBarPanel In panels
                Add(p)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UIStatusBarPanel)
            MyBase.InsertItem(index, item)
            mOwner.Items.Insert(index, item.Item())
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            mOwner.Items.Remove(Me(index).Item())
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each p As UIStatusBarPanel In Me
                mOwner.Items.Remove(p.Item())
            Next
            MyBase.ClearItems()
        End Sub
    End Class

    Public Class UIStatusBar
        Inherits StatusStrip

        Private ReadOnly mPanels As UIStatusBarPanelCollection

        Public Sub New()
            mPanels = New UIStatusBarPanelCollection(Me)
        End Sub

        ''' <summary>
        ''' VisualStyle is only stored here, and the bar keeps the plain StatusStrip look whatever
        ''' value is set, unlike Janus, which draws the bar in the chosen style.
        ''' </summary>
        Public Property VisualStyle As VisualStyle

        Public ReadOnly Property Panels As UIStatusBarPanelCollection
            Get
                Return mPanels
            End Get
        End Property
    End Class

End Namespace
