' Stand-in for the Janus Windows Forms controls: Janus.Windows.UI.Tab (the tab control and its
' pages), built on TabControl and TabPage. A disabled page cannot be selected.

Imports System.Collections

Namespace Janus.Windows.UI.Tab

    Public Enum TabVisualStyle
        Standard = 0
        Office2003
        VS2005
        Office2007
        Office2010
    End Enum

    Public Class TabEventArgs
        Inherits EventArgs

        Private ReadOnly mPage As UITabPage

        Public Sub New(ByVal page As UITabPage)
            mPage = page
        End Sub

        Public ReadOnly Property Page As UITabPage
            Get
                Return mPage
            End Get
        End Property
    End Class

    Public Delegate Sub TabEventHandler(ByVal sender As Object, ByVal e As TabEventArgs)

    Public Class UITabPage
        Inherits TabPage

        Public Property Key As String = ""

        ''' <summary>True when this is the selected page of its tab; setting True selects it.</summary>
        Public Property Selected As Boolean
            Get
                Dim owner As TabControl = TryCast(Parent, TabControl)
                Return owner IsNot Nothing AndAlso owner.SelectedTab Is Me
            End Get
            Set(ByVal value As Boolean)
                Dim owner As TabControl = TryCast(Parent, TabControl)
                If value AndAlso owner IsNot Nothing Then owner.SelectedTab = Me
            End Set
        End Property
    End Class

    Public Class UITabPageCollection
        Implements IEnumerable

        Private ReadOnly mOwner As UITab

        Friend Sub New(ByVal owner As UITab)
            mOwner = owner
        End Sub

        Private ReadOnly Property Pages As TabControl.TabPageCollection
            Get
                Return mOwner.BasePages
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UITabPage
            Get
                Return DirectCast(Pages(index), UITabPage)
            End Get
        End Property

        ''' <summary>The page with this Key (or Name), or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As UITabPage
            Get
                For Each p As TabPage In Pages
                    Dim page As UITabPage = TryCast(p, UITabPage)
                    If page IsNot Nothing AndAlso (page.Key = key OrElse (page.Key = "" AndAlso page.Name = key)) Then Return page
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Pages.Count
            End Get
        End Property

        Public Sub Add(ByVal page As UITabPage)
            Pages.Add(page)
        End Sub

        Public Sub AddRange(ByVal pagesToAdd() As UITabPage)
            For Each p As UITabPage In pagesToAdd
                Pages.Add(p)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Pages.GetEnumerator()
        End Function
    End Class

    Public Class UITab
        Inherits TabControl
        Implements ISupportInitialize

        ''' <summary>Raised when the selected page changes after initialization.</summary>
        Public Event SelectedTabChanged As TabEventHandler

        Private ReadOnly mPages As UITabPageCollection
        Private mInitializing As Boolean

        Public Sub New()
            mPages = New UITabPageCollection(Me)
        End Sub

        ''' <summary>
        ''' FirstTabOffset and VisualStyle are only stored. Nothing in this stub reads them, so the
        ''' tabs keep the plain TabControl layout and look whatever values are set.
        ''' </summary>
        Public Property FirstTabOffset As Integer
        Public Property VisualStyle As TabVisualStyle

        Public Shadows ReadOnly Property TabPages As UITabPageCollection
            Get
                Return mPages
            End Get
        End Property

        Friend ReadOnly Property BasePages As TabControl.TabPageCollection
            Get
                Return MyBase.TabPages
            End Get
        End Property

        Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
            If e.TabPage IsNot Nothing AndAlso Not e.TabPage.Enabled Then e.Cancel = True
            MyBase.OnSelecting(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not mInitializing Then RaiseEvent SelectedTabChanged(Me, New TabEventArgs(TryCast(SelectedTab, UITabPage)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
        End Sub
    End Class

End Namespace
