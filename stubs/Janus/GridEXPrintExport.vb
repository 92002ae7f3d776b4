' Stand-in for the Janus Windows Forms controls: Janus.Windows.GridEX.GridEXPrintDocument (prints a
' grid's visible columns and rows) and Janus.Windows.GridEX.Export.GridEXExporter (writes a grid as
' SpreadsheetML, the Excel 2003 XML format).

Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Xml

Namespace Janus.Windows.GridEX

    ''' <summary>Prints the grid's visible columns and rows, with page header and footer texts.</summary>
    Public Class GridEXPrintDocument
        Inherits PrintDocument

        Private mNextRow As Integer
        Private mPage As Integer

        Public Property GridEX As GridEX
        Public Property PageHeaderLeft As String = ""
        Public Property PageHeaderCenter As String = ""
        Public Property PageHeaderRight As String = ""
        Public Property PageFooterLeft As String = ""
        Public Property PageFooterCenter As String = ""
        Public Property PageFooterRight As String = ""
        Public Property PrintCellBackground As Boolean = True

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            mNextRow = 0
            mPage = 0
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            mPage += 1
            Dim g As Graphics = e.Graphics
            Dim area As Rectangle = e.MarginBounds
            Dim grid As GridEX = Me.GridEX
            Using font As New Font(If(grid Is Nothing, Control.DefaultFont, grid.Font).FontFamily, 8.0F),
                  bold As New Font(font, FontStyle.Bold),
                  titleFont As New Font(font.FontFamily, 10.0F, FontStyle.Bold)
                Dim lineHeight As Single = font.GetHeight(g) + 4
                Dim y As Single = area.Top
                DrawThree(g, titleFont, area, y, PageHeaderLeft, PageHeaderCenter, PageHeaderRight)
                y += titleFont.GetHeight(g) + 8
                Dim footerY As Single = area.Bottom - font.GetHeight(g)
                DrawThree(g, font, area, footerY, PageFooterLeft, PageFooterCenter, PageFooterRight)
                If grid Is Nothing Then Return
                Dim columns As List(Of GridEXColumn) = grid.VisibleColumns()
                If columns.Count = 0 Then Return
                Dim total As Single = 0
                For Each c As GridEXColumn In columns
                    total += Math.Max(c.Width, 1)
                Next
                Dim widths(columns.Count - 1) As Single
                For i As Integer = 0 To columns.Count - 1
                    widths(i) = area.Width * Math.Max(columns(i).Width, 1) / total
                Next
                Using fmt As New StringFormat() With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                    Dim headerHeight As Single = lineHeight * 2
                    DrawRow(g, bold, area.Left, y, widths, headerHeight, columns, Nothing, fmt)
                    y += headerHeight
                    While mNextRow < grid.RowCount AndAlso y + lineHeight <= footerY - 4
                        DrawRow(g, font, area.Left, y, widths, lineHeight, columns, grid.GetRow(mNextRow), fmt)
                        y += lineHeight
                        mNextRow += 1
                    End While
                End Using
                e.HasMorePages = mNextRow < grid.RowCount
            End Using
        End Sub

        Private Shared Sub DrawThree(ByVal g As Graphics, ByVal font As Font, ByVal area As Rectangle, ByVal y As Single,
                                     ByVal left As String, ByVal center As String, ByVal right As String)
            Dim box As New RectangleF(area.Left, y, area.Width, font.GetHeight(g) + 2)
            Using fmt As New StringFormat()
                fmt.Alignment = StringAlignment.Near
                Scrivi(g, left, font, box, fmt)
                fmt.Alignment = StringAlignment.Center
                Scrivi(g, center, font, box, fmt)
                fmt.Alignment = StringAlignment.Far
                Scrivi(g, right, font, box, fmt)
            End Using
        End Sub

        ''' <summary>
        ''' Text as filled outlines: Mono's printer output (libgdiplus' PostScript) drops text drawn
        ''' with DrawString, and keeps paths.
        ''' </summary>
        Private Shared Sub Scrivi(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal box As RectangleF, ByVal fmt As StringFormat)
            If String.IsNullOrEmpty(text) Then Return
            Dim em As Single = font.GetHeight(g) * font.FontFamily.GetEmHeight(font.Style) / font.FontFamily.GetLineSpacing(font.Style)
            Using path As New Drawing2D.GraphicsPath()
                path.AddString(text, font.FontFamily, font.Style, em, box, fmt)
                g.FillPath(Brushes.Black, path)
            End Using
        End Sub

        ''' <summary>One line of cells; row Nothing draws the column captions.</summary>
        Private Sub DrawRow(ByVal g As Graphics, ByVal font As Font, ByVal x As Single, ByVal y As Single, ByVal widths() As Single,
                            ByVal height As Single, ByVal columns As List(Of GridEXColumn), ByVal row As GridEXRow, ByVal fmt As StringFormat)
            For i As Integer = 0 To columns.Count - 1
                Dim cell As New RectangleF(x, y, widths(i), height)
                If row Is Nothing AndAlso PrintCellBackground Then g.FillRectangle(Brushes.Gainsboro, cell)
                g.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height)
                Dim text As String
                If row Is Nothing Then
                    text = columns(i).Caption
                    fmt.FormatFlags = 0
                Else
                    text = row.Cells(columns(i).Index).Text
                    fmt.FormatFlags = StringFormatFlags.NoWrap
                End If
                Select Case columns(i).TextAlignment
                    Case TextAlignment.Center
                        fmt.Alignment = StringAlignment.Center
                    Case TextAlignment.Far
                        fmt.Alignment = If(row Is Nothing, StringAlignment.Center, StringAlignment.Far)
                    Case Else
                        fmt.Alignment = StringAlignment.Near
                End Select
                fmt.LineAlignment = StringAlignment.Center
                Scrivi(g, text, font, RectangleF.Inflate(cell, -2, 0), fmt)
                x += widths(i)
            Next
        End Sub
    End Class

End Namespace

Namespace Janus.Windows.GridEX.Export

    ''' <summary>Writes a grid's visible columns and rows as a SpreadsheetML (Excel 2003 XML) workbook.</summary>
    Public Class GridEXExporter
        Inherits Component

        Private Const SS As String = "urn:schemas-microsoft-com:office:spreadsheet"

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property GridEX As Janus.Windows.GridEX.GridEX
        Public Property SheetName As String = "Sheet1"

        ''' <summary>Writes the workbook to the stream (left open).</summary>
        Public Sub Export(ByVal stream As Stream)
            Dim settings As New XmlWriterSettings() With {.Indent = True, .CloseOutput = False, .Encoding = New System.Text.UTF8Encoding(False)}
            Using w As XmlWriter = XmlWriter.Create(stream, settings)
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("", "Workbook", SS)
                w.WriteAttributeString("xmlns", "ss", Nothing, SS)
                w.WriteStartElement("", "Worksheet", SS)
                w.WriteAttributeString("ss", "Name", SS, If(SheetName, "Sheet1"))
                w.WriteStartElement("", "Table", SS)
                If GridEX IsNot Nothing Then
                    Dim columns As List(Of GridEXColumn) = GridEX.VisibleColumns()
                    w.WriteStartElement("", "Row", SS)
                    For Each c As GridEXColumn In columns
                        WriteCell(w, "String", c.Caption)
                    Next
                    w.WriteEndElement()
                    For r As Integer = 0 To GridEX.RowCount - 1
                        Dim row As GridEXRow = GridEX.GetRow(r)
                        w.WriteStartElement("", "Row", SS)
                        For Each c As GridEXColumn In columns
                            Dim value As Object = row.Cells(c.Index).Value
                            If value Is Nothing OrElse IsDBNull(value) Then
                                w.WriteElementString("", "Cell", SS, "")
                            ElseIf TypeOf value Is Boolean Then
                                WriteCell(w, "Boolean", If(CBool(value), "1", "0"))
                            ElseIf TypeOf value Is Date Then
                                WriteCell(w, "DateTime", CDate(value).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture))
                            ElseIf TypeOf value Is IConvertible AndAlso Not TypeOf value Is String AndAlso Not TypeOf value Is Char Then
                                WriteCell(w, "Number", Convert.ToString(value, CultureInfo.InvariantCulture))
                            Else
                                WriteCell(w, "String", Convert.ToString(value))
                            End If
                        Next
                        w.WriteEndElement()
                    Next
                End If
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        End Sub

        Private Shared Sub WriteCell(ByVal w As XmlWriter, ByVal type As String, ByVal text As String)
            w.WriteStartElement("", "Cell", SS)
            w.WriteStartElement("", "Data", SS)
            w.WriteAttributeString("ss", "Type", SS, type)
            w.WriteString(text)
            w.WriteEndElement()
            w.WriteEndElement()
        End Sub
    End Class

End Namespace
