' Stand-in for the Janus Windows Forms controls: Janus.Windows.EditControls (group box, button,
' radio button, check box, combo box, progress bar), built on the matching WinForms controls.

Imports System.Collections
Imports Janus.Windows.UI

Namespace Janus.Windows.EditControls

    Public Enum TextAlignment
        Near = 0
        Center
        Far
        Empty
    End Enum

    Public Enum ComboStyle
        Combo = 0
        DropDownList
    End Enum

    Public Class UIGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Property VisualStyle As Janus.Windows.UI.Dock.PanelVisualStyle
        Public Property TextAlignment As TextAlignment

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UIButton
        Inherits Button

        ''' <summary>
        ''' ToolTipText is only held in this stub, so hovering shows no tip, unlike the Janus
        ''' UIButton, which shows this text as its tooltip.
        ''' </summary>
        Public Property ToolTipText As String = ""
        Public Property TextHorizontalAlignment As TextAlignment
        ''' <summary>
        ''' VisualStyle is only held here, so the button keeps the plain WinForms look, unlike the
        ''' Janus UIButton, which draws itself in the chosen style.
        ''' </summary>
        Public Property VisualStyle As VisualStyle

        ' Mono's Button draws no caption whose line is taller than the button less 4 pixels a side
        ' (the designers' 21 pixels with the default font): the caption is then drawn here, centred.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ClientSize.Height - 8 < TextRenderer.MeasureText(Text, Font).Height Then
                TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub
    End Class

    Public Class UIRadioButton
        Inherits RadioButton

        ''' <summary>
        ''' As on UIButton, the tooltip text is held but never shown in this stub, unlike Janus.
        ''' </summary>
        Public Property ToolTipText As String = ""
        Public Property VisualStyle As VisualStyle
    End Class

    Public Class UICheckBox
        Inherits CheckBox

        Public Property VisualStyle As VisualStyle
    End Class

    Public Class UIProgressBar
        Inherits ProgressBar

        Public Property VisualStyle As VisualStyle
    End Class

    ''' <summary>Formatting of a combo item (held only).</summary>
    Public Class UIComboBoxItemFormatStyle
        Public Property Alpha As Integer
    End Class

    ''' <summary>An item of a UIComboBox: the text shown and the value behind it.</summary>
    Public Class UIComboBoxItem
        Public Property Text As String = ""
        Public Property Value As Object
        Public Property IsSeparator As Boolean
        Public ReadOnly Property FormatStyle As New UIComboBoxItemFormatStyle

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String, ByVal value As Object)
            Me.Text = text
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class UIComboBoxItemCollection
        Implements IEnumerable

        Private ReadOnly mOwner As UIComboBox

        Friend Sub New(ByVal owner As UIComboBox)
            mOwner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As UIComboBoxItem
            Get
                Return DirectCast(mOwner.BaseItems(index), UIComboBoxItem)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mOwner.BaseItems.Count
            End Get
        End Property

        Public Function Add(ByVal item As UIComboBoxItem) As Integer
            Return mOwner.BaseItems.Add(item)
        End Function

        ''' <summary>Adds an item showing text, with value behind it.</summary>
        Public Function Add(ByVal text As String, ByVal value As Object) As Integer
            Return mOwner.BaseItems.Add(New UIComboBoxItem(text, value))
        End Function

        Public Sub AddRange(ByVal items() As UIComboBoxItem)
            For Each i As UIComboBoxItem In items
                mOwner.BaseItems.Add(i)
            Next
        End Sub

        Public Sub Clear()
            mOwner.BaseItems.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mOwner.BaseItems.GetEnumerator()
        End Function
    End Class

    Public Class UIComboBox
        Inherits ComboBox

        Private ReadOnly mItems As UIComboBoxItemCollection
        Private mComboStyle As ComboStyle = ComboStyle.Combo

        Public Sub New()
            mItems = New UIComboBoxItemCollection(Me)
        End Sub

        Public Property VisualStyle As VisualStyle

        Public Property ComboStyle As ComboStyle
            Get
                Return mComboStyle
            End Get
            Set(ByVal value As ComboStyle)
                mComboStyle = value
                DropDownStyle = If(value = ComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Shadows ReadOnly Property Items As UIComboBoxItemCollection
            Get
                Return mItems
            End Get
        End Property

        Friend ReadOnly Property BaseItems As ComboBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        ''' <summary>The Value of the selected item (Nothing when none); setting it selects the item with that value.</summary>
        Public Shadows Property SelectedValue As Object
            Get
                Dim item As UIComboBoxItem = TryCast(SelectedItem, UIComboBoxItem)
                If item Is Nothing Then Return Nothing
                Return item.Value
            End Get
            Set(ByVal value As Object)
                For i As Integer = 0 To MyBase.Items.Count - 1
                    Dim item As UIComboBoxItem = TryCast(MyBase.Items(i), UIComboBoxItem)
                    If item IsNot Nothing AndAlso SameValue(item.Value, value) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property

        Private Shared Function SameValue(ByVal a As Object, ByVal b As Object) As Boolean
            If a Is Nothing OrElse IsDBNull(a) Then Return b Is Nothing OrElse IsDBNull(b)
            If b Is Nothing OrElse IsDBNull(b) Then Return False
            Return Object.Equals(a, b) OrElse a.ToString() = b.ToString()
        End Function
    End Class

End Namespace
