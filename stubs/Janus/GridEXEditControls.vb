' Stand-in for the Janus Windows Forms controls: Janus.Windows.GridEX.EditControls (text box,
' numeric box, masked box), built on TextBox and MaskedTextBox.

Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Janus.Windows.GridEX

Namespace Janus.Windows.GridEX.EditControls

    Friend Module Alignments
        Function ToHorizontal(ByVal value As TextAlignment) As HorizontalAlignment
            Select Case value
                Case TextAlignment.Center
                    Return HorizontalAlignment.Center
                Case TextAlignment.Far
                    Return HorizontalAlignment.Right
                Case Else
                    Return HorizontalAlignment.Left
            End Select
        End Function
    End Module

    Public Class EditBox
        Inherits TextBox

        ''' <summary>
        ''' VisualStyle is only stored in this stub and changes nothing in how the box is drawn, and
        ''' the same holds for the VisualStyle properties of NumericEditBox and MaskedEditBox,
        ''' unlike Janus, where this property sets the control's look.
        ''' </summary>
        Public Property VisualStyle As VisualStyle
    End Class

    ''' <summary>A text box for a number. Value reads the text as the type ValueType names (0 when empty).</summary>
    Public Class NumericEditBox
        Inherits TextBox

        Private mValueType As NumericEditValueType = NumericEditValueType.Decimal
        Private mDecimalDigits As Integer = 2
        Private mFormatString As String = ""
        Private mTextAlignment As TextAlignment = TextAlignment.Far
        Private mPersisted As Object

        Public Sub New()
            TextAlign = HorizontalAlignment.Right
        End Sub

        Public Property VisualStyle As VisualStyle

        Public Property ValueType As NumericEditValueType
            Get
                Return mValueType
            End Get
            Set(ByVal value As NumericEditValueType)
                mValueType = value
            End Set
        End Property

        Public Property DecimalDigits As Integer
            Get
                Return mDecimalDigits
            End Get
            Set(ByVal value As Integer)
                mDecimalDigits = value
            End Set
        End Property

        Public Property FormatString As String
            Get
                Return mFormatString
            End Get
            Set(ByVal value As String)
                mFormatString = If(value, "")
            End Set
        End Property

        Public Property TextAlignment As TextAlignment
            Get
                Return mTextAlignment
            End Get
            Set(ByVal value As TextAlignment)
                mTextAlignment = value
                TextAlign = ToHorizontal(value)
            End Set
        End Property

        ''' <summary>The number in the box, of the type ValueType names; setting it shows it formatted.</summary>
        Public Property Value As Object
            Get
                Dim number As Decimal = 0
                Dim t As String = Text.Trim()
                If t <> "" AndAlso Not Decimal.TryParse(t, NumberStyles.Number, CultureInfo.CurrentCulture, number) Then number = 0
                Select Case mValueType
                    Case NumericEditValueType.Int32, NumericEditValueType.Integer
                        Return CInt(Math.Round(number))
                    Case NumericEditValueType.Long, NumericEditValueType.LongInteger
                        Return CLng(Math.Round(number))
                    Case NumericEditValueType.UInt64
                        Return CULng(Math.Max(Math.Round(number), 0D))
                    Case NumericEditValueType.Double
                        Return CDbl(number)
                    Case NumericEditValueType.PersistedValue
                        If mPersisted IsNot Nothing AndAlso Not TypeOf mPersisted Is String Then
                            Return Convert.ChangeType(number, mPersisted.GetType(), CultureInfo.InvariantCulture)
                        End If
                        Return number
                    Case Else
                        Return number
                End Select
            End Get
            Set(ByVal value As Object)
                mPersisted = value
                Dim number As Decimal = 0
                If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso IsNumeric(value) Then number = CDec(value)
                Text = Format(number)
            End Set
        End Property

        Private Function Format(ByVal number As Decimal) As String
            If mFormatString <> "" Then
                If mFormatString.Contains("{0") Then Return String.Format(mFormatString, number)
                Return number.ToString(mFormatString)
            End If
            Select Case mValueType
                Case NumericEditValueType.Int32, NumericEditValueType.Integer, NumericEditValueType.Long,
                     NumericEditValueType.LongInteger, NumericEditValueType.UInt64
                    Return number.ToString("0")
                Case Else
                    Return number.ToString("F" & Math.Max(mDecimalDigits, 0))
            End Select
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim nf As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso
               Not nf.NumberDecimalSeparator.Contains(e.KeyChar) AndAlso Not nf.NumberGroupSeparator.Contains(e.KeyChar) AndAlso
               Not nf.NegativeSign.Contains(e.KeyChar) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    ''' <summary>A masked text box. Text is "" while nothing has been typed.</summary>
    Public Class MaskedEditBox
        Inherits MaskedTextBox

        Private mTextAlignment As TextAlignment = TextAlignment.Near

        Public Property VisualStyle As VisualStyle
        Public Property Numeric As Boolean

        Public Property TextAlignment As TextAlignment
            Get
                Return mTextAlignment
            End Get
            Set(ByVal value As TextAlignment)
                mTextAlignment = value
                TextAlign = ToHorizontal(value)
            End Set
        End Property

        ''' <summary>For a date mask (00/00/0000) a date not already written as dd/MM/yyyy is shown so.</summary>
        Public Overrides Property Text As String
            Get
                If Mask <> "" AndAlso Not MaskedTextProvider Is Nothing Then
                    If MaskedTextProvider.AssignedEditPositionCount = 0 Then Return ""
                End If
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                If Mask = "00/00/0000" AndAlso value IsNot Nothing AndAlso Not Regex.IsMatch(value, "^\d\d/\d\d/\d{4}$") AndAlso IsDate(value) Then
                    value = CDate(value).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                End If
                MyBase.Text = value
            End Set
        End Property
    End Class

End Namespace
