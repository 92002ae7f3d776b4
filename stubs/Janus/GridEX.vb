' Stand-in for the Janus Windows Forms controls: Janus.Windows.GridEX (the grid, its table,
' columns, rows, cells and layout), built on DataGridView.
'
' RootTable.Columns decide what the grid shows and in which order. Bound (SetDataBinding, or
' DataSource + DataMember naming a DataTable), the rows are the table's rows that are not deleted,
' as read at binding time or by the last Refetch, and those added to the table since (shown at once,
' as the real grid follows its table); a cell reads and writes the DataRow field its
' column's DataMember names. Unbound, AddItem appends a row holding its own values.
' Row is the current row's position; SelectedItems holds the current row.

Imports System.Collections
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Xml

Namespace Janus.Windows.GridEX

    Public Enum InheritableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum BoundMode
        Bound = 0
        Unbound
    End Enum

    Public Enum TextAlignment
        Empty = 0
        Near
        Center
        Far
    End Enum

    Public Enum FormatMode
        UseIFormattable = 0
        UserDefined
    End Enum

    Public Enum FilterRowButtonStyle
        None = 0
        ConditionOperatorDropDown
    End Enum

    Public Enum FilterRowUpdateMode
        WhenValueChanges = 0
        WhenEnterKeyPressed
    End Enum

    Public Enum EnterKeyBehavior
        None = 0
        NextRow
    End Enum

    Public Enum VisualStyle
        Standard = 0
        Office2003
        VS2005
        Office2007
        Office2010
    End Enum

    Public Enum NumericEditValueType
        [Decimal] = 0
        [Double]
        Int32
        [Integer]
        [Long]
        LongInteger
        UInt64
        PersistedValue
    End Enum

    Public Enum RowCheckState
        Unchecked = 0
        Checked = 1
        Indeterminate = 2
    End Enum

    Public Class RowActionEventArgs
        Inherits EventArgs

        Private ReadOnly mRow As GridEXRow

        Public Sub New(ByVal row As GridEXRow)
            mRow = row
        End Sub

        Public ReadOnly Property Row As GridEXRow
            Get
                Return mRow
            End Get
        End Property
    End Class

    Public Delegate Sub RowActionEventHandler(ByVal sender As Object, ByVal e As RowActionEventArgs)

    ''' <summary>A grid layout; LayoutString is read into the grid's columns when it becomes DesignTimeLayout.</summary>
    Public Class GridEXLayout
        Public Property LayoutString As String = ""
    End Class

    Public Class GridEXFormatStyle
        Private ReadOnly mTable As GridEXTable
        Private mTextAlignment As TextAlignment = TextAlignment.Empty

        Friend Sub New(ByVal table As GridEXTable)
            mTable = table
        End Sub

        Public Property TextAlignment As TextAlignment
            Get
                Return mTextAlignment
            End Get
            Set(ByVal value As TextAlignment)
                mTextAlignment = value
                mTable.Grid.ApplyHeader()
            End Set
        End Property
    End Class

    Public Class GridEXTable
        Private ReadOnly mGrid As GridEX
        Private ReadOnly mColumns As GridEXColumnCollection
        Private ReadOnly mHeaderFormatStyle As GridEXFormatStyle
        Private mHeaderLines As Integer = 1

        Friend Sub New(ByVal grid As GridEX)
            mGrid = grid
            mColumns = New GridEXColumnCollection(grid)
            mHeaderFormatStyle = New GridEXFormatStyle(Me)
        End Sub

        Friend ReadOnly Property Grid As GridEX
            Get
                Return mGrid
            End Get
        End Property

        Public ReadOnly Property Columns As GridEXColumnCollection
            Get
                Return mColumns
            End Get
        End Property

        Public ReadOnly Property HeaderFormatStyle As GridEXFormatStyle
            Get
                Return mHeaderFormatStyle
            End Get
        End Property

        Public Property HeaderLines As Integer
            Get
                Return mHeaderLines
            End Get
            Set(ByVal value As Integer)
                mHeaderLines = Math.Max(value, 1)
                mGrid.ApplyHeader()
            End Set
        End Property
    End Class

    Public Class GridEXColumn
        Private ReadOnly mGrid As GridEX
        Private mKey As String
        Private mCaption As String
        Private mDataMember As String = ""
        Private mWidth As Integer = 100
        Private mVisible As Boolean = True
        Private mFormatString As String = ""
        Private mFormatMode As FormatMode = FormatMode.UseIFormattable
        Private mTextAlignment As TextAlignment = TextAlignment.Empty
        Private mActAsSelector As Boolean

        Friend Sub New(ByVal grid As GridEX, ByVal key As String)
            mGrid = grid
            mKey = key
        End Sub

        Public Property Key As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = value
                mGrid.ColumnChanged(Me, False)
            End Set
        End Property

        ''' <summary>The header text; the Key while no caption was given.</summary>
        Public Property Caption As String
            Get
                If mCaption Is Nothing Then Return mKey
                Return mCaption
            End Get
            Set(ByVal value As String)
                mCaption = value
                mGrid.ColumnChanged(Me, False)
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return mDataMember
            End Get
            Set(ByVal value As String)
                mDataMember = If(value, "")
                mGrid.ColumnChanged(Me, True)
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = value
                mGrid.ColumnChanged(Me, False)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                mGrid.ColumnChanged(Me, False)
            End Set
        End Property

        Public Property FormatString As String
            Get
                Return mFormatString
            End Get
            Set(ByVal value As String)
                mFormatString = If(value, "")
                mGrid.ColumnChanged(Me, True)
            End Set
        End Property

        Public Property FormatMode As FormatMode
            Get
                Return mFormatMode
            End Get
            Set(ByVal value As FormatMode)
                mFormatMode = value
            End Set
        End Property

        Public Property TextAlignment As TextAlignment
            Get
                Return mTextAlignment
            End Get
            Set(ByVal value As TextAlignment)
                mTextAlignment = value
                mGrid.ColumnChanged(Me, False)
            End Set
        End Property

        ''' <summary>A tick column: its value is the row's CheckState.</summary>
        Public Property ActAsSelector As Boolean
            Get
                Return mActAsSelector
            End Get
            Set(ByVal value As Boolean)
                mActAsSelector = value
                mGrid.RebuildColumns()
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return mGrid.RootTable.Columns.IndexOf(Me)
            End Get
        End Property

        ''' <summary>The value as the grid shows it: FormatString applied, "" for no value.</summary>
        Friend Function FormatValue(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If mFormatString <> "" Then
                If mFormatString.Contains("{") Then Return String.Format(mFormatString, value)
                Dim f As IFormattable = TryCast(value, IFormattable)
                If f IsNot Nothing Then Return f.ToString(mFormatString, Nothing)
            End If
            If TypeOf value Is Date AndAlso DirectCast(value, Date).TimeOfDay = TimeSpan.Zero Then
                Return DirectCast(value, Date).ToShortDateString()
            End If
            Return Convert.ToString(value)
        End Function
    End Class

    Public Class GridEXColumnCollection
        Inherits Collection(Of GridEXColumn)

        Private ReadOnly mGrid As GridEX

        Friend Sub New(ByVal grid As GridEX)
            mGrid = grid
        End Sub

        ''' <summary>The column with this key, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal key As String) As GridEXColumn
            Get
                For Each c As GridEXColumn In Me
                    If c.Key = key Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Public Overloads Function Add(ByVal key As String) As GridEXColumn
            Dim c As New GridEXColumn(mGrid, key)
            Add(c)
            Return c
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridEXColumn)
            MyBase.InsertItem(index, item)
            mGrid.RebuildColumns()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As GridEXColumn)
            MyBase.SetItem(index, item)
            mGrid.RebuildColumns()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            mGrid.RebuildColumns()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            mGrid.RebuildColumns()
        End Sub
    End Class

    Public Class GridEXCell
        Private ReadOnly mRow As GridEXRow
        Private ReadOnly mColumn As GridEXColumn

        Friend Sub New(ByVal row As GridEXRow, ByVal column As GridEXColumn)
            mRow = row
            mColumn = column
        End Sub

        Public ReadOnly Property Column As GridEXColumn
            Get
                Return mColumn
            End Get
        End Property

        Public Property Value As Object
            Get
                Return mRow.GetValue(mColumn)
            End Get
            Set(ByVal value As Object)
                mRow.SetValue(mColumn, value)
            End Set
        End Property

        ''' <summary>The value as the grid shows it.</summary>
        Public ReadOnly Property Text As String
            Get
                If mColumn.ActAsSelector Then Return Convert.ToString(Value)
                Return mColumn.FormatValue(Value)
            End Get
        End Property
    End Class

    Public Class GridEXCellCollection
        Private ReadOnly mRow As GridEXRow

        Friend Sub New(ByVal row As GridEXRow)
            mRow = row
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXCell
            Get
                Return New GridEXCell(mRow, mRow.Grid.RootTable.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As GridEXCell
            Get
                Dim c As GridEXColumn = mRow.Grid.RootTable.Columns(key)
                If c Is Nothing Then Throw New ArgumentException("No column with key " & key)
                Return New GridEXCell(mRow, c)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mRow.Grid.RootTable.Columns.Count
            End Get
        End Property
    End Class

    Public Class GridEXRow
        Private ReadOnly mGrid As GridEX
        Private ReadOnly mDataRow As DataRow
        Private ReadOnly mValues As New Dictionary(Of GridEXColumn, Object)
        Private mCheckState As RowCheckState = RowCheckState.Unchecked
        Friend Index As Integer = -1

        Friend Sub New(ByVal grid As GridEX, ByVal dataRow As DataRow)
            mGrid = grid
            mDataRow = dataRow
        End Sub

        Friend ReadOnly Property Grid As GridEX
            Get
                Return mGrid
            End Get
        End Property

        Public ReadOnly Property Cells As GridEXCellCollection
            Get
                Return New GridEXCellCollection(Me)
            End Get
        End Property

        ''' <summary>The DataRow behind a bound row (Nothing when unbound).</summary>
        Public ReadOnly Property DataRow As Object
            Get
                Return mDataRow
            End Get
        End Property

        Public ReadOnly Property RowState As DataRowState
            Get
                If mDataRow Is Nothing Then Return DataRowState.Unchanged
                Return mDataRow.RowState
            End Get
        End Property

        Public ReadOnly Property Position As Integer
            Get
                Return mGrid.PositionOf(Me)
            End Get
        End Property

        Public Property CheckState As RowCheckState
            Get
                Return mCheckState
            End Get
            Set(ByVal value As RowCheckState)
                mCheckState = value
                mGrid.ShowRow(Me)
            End Set
        End Property

        Public Sub BeginEdit()
            If mDataRow IsNot Nothing Then mDataRow.BeginEdit()
        End Sub

        Public Sub EndEdit()
            If mDataRow IsNot Nothing Then mDataRow.EndEdit()
            mGrid.ShowRow(Me)
        End Sub

        ''' <summary>Deletes the row: a bound row's DataRow is deleted; the grid drops it at once.</summary>
        Public Sub Delete()
            mGrid.DeleteRow(Me)
            If mDataRow IsNot Nothing Then mDataRow.Delete()
        End Sub

        Friend Function GetValue(ByVal column As GridEXColumn) As Object
            If column.ActAsSelector Then Return mCheckState = RowCheckState.Checked
            Dim dc As DataColumn = BoundColumn(column)
            If dc IsNot Nothing Then
                If mDataRow.RowState = DataRowState.Deleted Then Return mDataRow(dc, DataRowVersion.Original)
                Return mDataRow(dc)
            End If
            Dim value As Object = Nothing
            mValues.TryGetValue(column, value)
            Return value
        End Function

        Friend Sub SetValue(ByVal column As GridEXColumn, ByVal value As Object)
            If column.ActAsSelector Then
                CheckState = If(value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso CBool(value), RowCheckState.Checked, RowCheckState.Unchecked)
                Return
            End If
            Dim dc As DataColumn = BoundColumn(column)
            If dc IsNot Nothing Then
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso dc.DataType IsNot GetType(String)) Then
                    value = DBNull.Value
                End If
                mDataRow(dc) = value
            Else
                mValues(column) = value
            End If
            mGrid.ShowRow(Me)
        End Sub

        Private Function BoundColumn(ByVal column As GridEXColumn) As DataColumn
            If mDataRow Is Nothing OrElse column.DataMember = "" Then Return Nothing
            Dim table As DataTable = mDataRow.Table
            If table Is Nothing OrElse Not table.Columns.Contains(column.DataMember) Then Return Nothing
            Return table.Columns(column.DataMember)
        End Function
    End Class

    Public Class GridEXSelectedItem
        Private ReadOnly mRow As GridEXRow

        Friend Sub New(ByVal row As GridEXRow)
            mRow = row
        End Sub

        Public Function GetRow() As GridEXRow
            Return mRow
        End Function

        Public ReadOnly Property Position As Integer
            Get
                Return mRow.Position
            End Get
        End Property
    End Class

    Public Class GridEXSelectedItemCollection
        Inherits ReadOnlyCollection(Of GridEXSelectedItem)

        Friend Sub New(ByVal items As IList(Of GridEXSelectedItem))
            MyBase.New(items)
        End Sub
    End Class

    Public Class GridEX
        Inherits DataGridView

        ''' <summary>Raised when a row is double-clicked.</summary>
        Public Event RowDoubleClick As RowActionEventHandler

        Private ReadOnly mRootTable As GridEXTable
        Private mRows As New List(Of GridEXRow)
        Private ReadOnly mUnbound As New List(Of GridEXRow)
        Private mDataSource As Object
        Private mDataMember As String = ""
        Private mDataTable As DataTable
        Private mPosition As Integer = -1
        Private mSyncing As Boolean
        Private mLayout As GridEXLayout
        Private mAllowEdit As InheritableBoolean = InheritableBoolean.Default
        Private mColumnAutoResize As Boolean

        Public Sub New()
            mRootTable = New GridEXTable(Me)
            mRows = mUnbound
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = False
            AllowUserToResizeRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            BackgroundColor = SystemColors.Window
        End Sub

        ' Settings that only style the grid: their value is kept.
        Public Property AllowColumnDrag As Boolean
        ''' <summary>
        ''' AllowDelete is only held and AllowUserToDeleteRows stays False, so in this stub the user
        ''' cannot delete a row from the keyboard, unlike Janus, where True lets the user delete
        ''' records.
        ''' </summary>
        Public Property AllowDelete As InheritableBoolean
        Public Property AlternatingColors As Boolean
        Public Property BoundMode As BoundMode
        Public Property BuiltInTextsData As String = ""
        Public Property CenterSingleCard As Boolean
        Public Property DynamicFiltering As Boolean
        Public Property EnterKeyBehavior As EnterKeyBehavior
        ''' <summary>
        ''' The filter-row settings draw and filter nothing in this stub, unlike Janus, where they
        ''' shape the row in which the user types filter conditions.
        ''' </summary>
        Public Property FilterRowButtonStyle As FilterRowButtonStyle
        Public Property FilterRowUpdateMode As FilterRowUpdateMode
        ''' <summary>
        ''' No group-by box is drawn in this stub whatever this holds, unlike Janus, which shows a
        ''' box above the rows for grouping by column.
        ''' </summary>
        Public Property GroupByBoxVisible As Boolean
        ''' <summary>
        ''' No record navigator is drawn in this stub, unlike Janus, which shows a bar for moving
        ''' between records when this is True.
        ''' </summary>
        Public Property RecordNavigator As Boolean
        Public Property SettingsKey As String = ""
        Public Property UseCompatibleTextRendering As Boolean
        Public Property VisualStyle As VisualStyle

        Public ReadOnly Property RootTable As GridEXTable
            Get
                Return mRootTable
            End Get
        End Property

        ''' <summary>Cells can be edited unless this is False.</summary>
        Public Property AllowEdit As InheritableBoolean
            Get
                Return mAllowEdit
            End Get
            Set(ByVal value As InheritableBoolean)
                mAllowEdit = value
                [ReadOnly] = (value = InheritableBoolean.False)
            End Set
        End Property

        ''' <summary>Columns share the grid's width (in proportion to their Width).</summary>
        Public Property ColumnAutoResize As Boolean
            Get
                Return mColumnAutoResize
            End Get
            Set(ByVal value As Boolean)
                mColumnAutoResize = value
                AutoSizeColumnsMode = If(value, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            End Set
        End Property

        ''' <summary>Assigning a layout loads its columns (see GridEXLayout).</summary>
        Public Property DesignTimeLayout As GridEXLayout
            Get
                Return mLayout
            End Get
            Set(ByVal value As GridEXLayout)
                mLayout = value
                LoadLayout(If(value Is Nothing, Nothing, value.LayoutString))
            End Set
        End Property

        Public Shadows Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(ByVal value As Object)
                mDataSource = value
                Bind()
            End Set
        End Property

        Public Shadows Property DataMember As String
            Get
                Return mDataMember
            End Get
            Set(ByVal value As String)
                mDataMember = If(value, "")
                Bind()
            End Set
        End Property

        Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
            mDataSource = dataSource
            mDataMember = If(dataMember, "")
            Bind()
        End Sub

        ''' <summary>The number of rows the grid holds.</summary>
        Public Shadows ReadOnly Property RowCount As Integer
            Get
                Return mRows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return mRows.Count
            End Get
        End Property

        ''' <summary>The position of the current row (-1 when none); setting it moves the current row.</summary>
        Public Property Row As Integer
            Get
                Return mPosition
            End Get
            Set(ByVal value As Integer)
                mPosition = If(value < 0 OrElse mRows.Count = 0, -1, Math.Min(value, mRows.Count - 1))
                ShowPosition()
            End Set
        End Property

        Public ReadOnly Property SelectedItems As GridEXSelectedItemCollection
            Get
                Dim items As New List(Of GridEXSelectedItem)
                If mPosition >= 0 AndAlso mPosition < mRows.Count Then items.Add(New GridEXSelectedItem(mRows(mPosition)))
                Return New GridEXSelectedItemCollection(items)
            End Get
        End Property

        ''' <summary>The current row, or Nothing.</summary>
        Public Function GetRow() As GridEXRow
            If mPosition < 0 OrElse mPosition >= mRows.Count Then Return Nothing
            Return mRows(mPosition)
        End Function

        Public Function GetRow(ByVal position As Integer) As GridEXRow
            Return mRows(position)
        End Function

        ''' <summary>Appends an unbound row and returns it.</summary>
        Public Function AddItem() As GridEXRow
            If mDataTable IsNot Nothing Then Throw New InvalidOperationException("AddItem needs an unbound grid.")
            Dim r As New GridEXRow(Me, Nothing)
            r.Index = mUnbound.Count
            mUnbound.Add(r)
            If MyBase.Columns.Count > 0 Then
                mSyncing = True
                MyBase.Rows.Add(DisplayValues(r))
                mSyncing = False
            End If
            If mPosition < 0 Then
                mPosition = 0
                ShowPosition()
            End If
            Return r
        End Function

        ''' <summary>Removes every unbound row.</summary>
        Public Sub ClearItems()
            mUnbound.Clear()
            If mDataTable Is Nothing Then
                mPosition = -1
                FillRows()
            End If
        End Sub

        ''' <summary>Reads the rows again: bound, the table's rows that are not deleted.</summary>
        Public Sub Refetch()
            If mDataTable IsNot Nothing Then
                Dim rows As New List(Of GridEXRow)
                For Each dr As DataRow In mDataTable.Rows
                    If dr.RowState <> DataRowState.Deleted AndAlso dr.RowState <> DataRowState.Detached Then rows.Add(New GridEXRow(Me, dr))
                Next
                mRows = rows
            Else
                mRows = mUnbound
            End If
            If mRows.Count = 0 Then
                mPosition = -1
            ElseIf mPosition < 0 Then
                mPosition = 0
            ElseIf mPosition >= mRows.Count Then
                mPosition = mRows.Count - 1
            End If
            FillRows()
        End Sub

        ''' <summary>The columns the grid shows, in order.</summary>
        Friend Function VisibleColumns() As List(Of GridEXColumn)
            Dim list As New List(Of GridEXColumn)
            For Each c As GridEXColumn In mRootTable.Columns
                If c.Visible Then list.Add(c)
            Next
            Return list
        End Function

        Friend Function PositionOf(ByVal r As GridEXRow) As Integer
            If r.Index >= 0 AndAlso r.Index < mRows.Count AndAlso mRows(r.Index) Is r Then Return r.Index
            Return mRows.IndexOf(r)
        End Function

        Private Sub Bind()
            Dim table As DataTable = Nothing
            If TypeOf mDataSource Is DataSet Then
                Dim ds As DataSet = DirectCast(mDataSource, DataSet)
                If mDataMember <> "" Then
                    table = ds.Tables(mDataMember)
                ElseIf ds.Tables.Count > 0 Then
                    table = ds.Tables(0)
                End If
            ElseIf TypeOf mDataSource Is DataTable Then
                table = DirectCast(mDataSource, DataTable)
            ElseIf TypeOf mDataSource Is DataView Then
                table = DirectCast(mDataSource, DataView).Table
            End If
            If mDataTable IsNot Nothing Then RemoveHandler mDataTable.RowChanged, AddressOf TableRowChanged
            mDataTable = table
            If table IsNot Nothing Then AddHandler table.RowChanged, AddressOf TableRowChanged
            If table IsNot Nothing AndAlso mRootTable.Columns.Count = 0 Then
                For Each dc As DataColumn In table.Columns
                    mRootTable.Columns.Add(dc.ColumnName).DataMember = dc.ColumnName
                Next
            End If
            mPosition = -1
            Refetch()
        End Sub

        ' A row added to the bound table shows at once (RowCount counts it), and its values as they are set.
        Private Sub TableRowChanged(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
            If e.Action = DataRowAction.Add Then
                Dim r As New GridEXRow(Me, e.Row)
                r.Index = mRows.Count
                mRows.Add(r)
                If MyBase.Columns.Count > 0 Then
                    mSyncing = True
                    MyBase.Rows.Add(DisplayValues(r))
                    mSyncing = False
                End If
            ElseIf e.Action = DataRowAction.Change Then
                Dim r As GridEXRow = mRows.FindLast(Function(x) x.DataRow Is e.Row)
                If r IsNot Nothing Then ShowRow(r)
            End If
        End Sub

        Private Sub LoadLayout(ByVal layout As String)
            mRootTable.Columns.Clear()
            If String.IsNullOrEmpty(layout) Then Return
            Dim doc As New XmlDocument()
            doc.LoadXml(layout)
            For Each node As XmlElement In doc.DocumentElement.SelectNodes("RootTable/Columns/Column")
                Dim c As GridEXColumn = mRootTable.Columns.Add(If(node.HasAttribute("Key"), node.GetAttribute("Key"), "Column" & mRootTable.Columns.Count))
                If node.HasAttribute("Caption") Then c.Caption = node.GetAttribute("Caption")
                If node.HasAttribute("DataMember") Then c.DataMember = node.GetAttribute("DataMember")
                If node.HasAttribute("Width") Then c.Width = Integer.Parse(node.GetAttribute("Width"), CultureInfo.InvariantCulture)
                If node.HasAttribute("Visible") Then c.Visible = Boolean.Parse(node.GetAttribute("Visible"))
                If node.HasAttribute("FormatString") Then c.FormatString = node.GetAttribute("FormatString")
                If node.HasAttribute("TextAlignment") Then c.TextAlignment = CType([Enum].Parse(GetType(TextAlignment), node.GetAttribute("TextAlignment")), TextAlignment)
                If node.HasAttribute("ActAsSelector") Then c.ActAsSelector = Boolean.Parse(node.GetAttribute("ActAsSelector"))
            Next
        End Sub

        ' ---- what the DataGridView shows ----

        Friend Sub RebuildColumns()
            mSyncing = True
            MyBase.Rows.Clear()
            MyBase.Columns.Clear()
            For Each c As GridEXColumn In mRootTable.Columns
                Dim dc As DataGridViewColumn
                If c.ActAsSelector Then
                    dc = New DataGridViewCheckBoxColumn()
                Else
                    dc = New DataGridViewTextBoxColumn()
                End If
                dc.SortMode = DataGridViewColumnSortMode.NotSortable
                dc.Tag = c
                ApplyColumn(dc, c)
                MyBase.Columns.Add(dc)
            Next
            mSyncing = False
            FillRows()
        End Sub

        Friend Sub ColumnChanged(ByVal c As GridEXColumn, ByVal values As Boolean)
            Dim index As Integer = mRootTable.Columns.IndexOf(c)
            If index < 0 OrElse index >= MyBase.Columns.Count Then Return
            ApplyColumn(MyBase.Columns(index), c)
            If values Then
                mSyncing = True
                For i As Integer = 0 To Math.Min(mRows.Count, MyBase.Rows.Count) - 1
                    MyBase.Rows(i).Cells(index).Value = DisplayValue(mRows(i), c)
                Next
                mSyncing = False
            End If
        End Sub

        Private Sub ApplyColumn(ByVal dc As DataGridViewColumn, ByVal c As GridEXColumn)
            dc.HeaderText = c.Caption
            dc.Visible = c.Visible
            dc.Width = Math.Max(c.Width, 5)
            dc.FillWeight = Math.Max(c.Width, 1)
            Select Case c.TextAlignment
                Case TextAlignment.Center
                    dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case TextAlignment.Far
                    dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case Else
                    dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End Select
        End Sub

        Friend Sub ApplyHeader()
            If mRootTable Is Nothing Then Return
            Select Case mRootTable.HeaderFormatStyle.TextAlignment
                Case TextAlignment.Center
                    ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case TextAlignment.Far
                    ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case Else
                    ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End Select
            ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ColumnHeadersHeight = mRootTable.HeaderLines * (Font.Height + 2) + 6
        End Sub

        Private Function DisplayValue(ByVal r As GridEXRow, ByVal c As GridEXColumn) As Object
            If c.ActAsSelector Then Return r.CheckState = RowCheckState.Checked
            Return c.FormatValue(r.GetValue(c))
        End Function

        Private Function DisplayValues(ByVal r As GridEXRow) As Object()
            Dim values(mRootTable.Columns.Count - 1) As Object
            For i As Integer = 0 To mRootTable.Columns.Count - 1
                values(i) = DisplayValue(r, mRootTable.Columns(i))
            Next
            Return values
        End Function

        Private Sub FillRows()
            mSyncing = True
            MyBase.Rows.Clear()
            If MyBase.Columns.Count > 0 Then
                For i As Integer = 0 To mRows.Count - 1
                    mRows(i).Index = i
                    MyBase.Rows.Add(DisplayValues(mRows(i)))
                Next
            End If
            mSyncing = False
            ShowPosition()
        End Sub

        Friend Sub ShowRow(ByVal r As GridEXRow)
            Dim index As Integer = PositionOf(r)
            If index < 0 OrElse index >= MyBase.Rows.Count Then Return
            mSyncing = True
            For i As Integer = 0 To Math.Min(mRootTable.Columns.Count, MyBase.Columns.Count) - 1
                MyBase.Rows(index).Cells(i).Value = DisplayValue(r, mRootTable.Columns(i))
            Next
            mSyncing = False
        End Sub

        Friend Sub DeleteRow(ByVal r As GridEXRow)
            Dim index As Integer = PositionOf(r)
            If index < 0 Then Return
            mRows.RemoveAt(index)
            For i As Integer = index To mRows.Count - 1
                mRows(i).Index = i
            Next
            mSyncing = True
            If index < MyBase.Rows.Count Then MyBase.Rows.RemoveAt(index)
            mSyncing = False
            If mPosition >= mRows.Count Then mPosition = mRows.Count - 1
            ShowPosition()
        End Sub

        Private Sub ShowPosition()
            If mPosition < 0 OrElse mPosition >= MyBase.Rows.Count Then Return
            For Each dc As DataGridViewColumn In MyBase.Columns
                If dc.Visible Then
                    mSyncing = True
                    MyBase.CurrentCell = MyBase.Rows(mPosition).Cells(dc.Index)
                    mSyncing = False
                    Return
                End If
            Next
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If Not mSyncing AndAlso MyBase.CurrentCell IsNot Nothing Then mPosition = MyBase.CurrentCell.RowIndex
        End Sub

        Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDown(e)
            If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.RowIndex < mRows.Count Then Row = e.RowIndex
        End Sub

        Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            If e.RowIndex >= 0 AndAlso e.RowIndex < mRows.Count Then
                mPosition = e.RowIndex
                RaiseEvent RowDoubleClick(Me, New RowActionEventArgs(mRows(e.RowIndex)))
            End If
        End Sub

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If IsCurrentCellDirty AndAlso TypeOf MyBase.CurrentCell Is DataGridViewCheckBoxCell Then
                CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        ''' <summary>A value typed in the grid goes to the row's cell (the tick column to CheckState).</summary>
        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If mSyncing OrElse e.RowIndex < 0 OrElse e.RowIndex >= mRows.Count OrElse e.ColumnIndex < 0 Then Return
            Dim c As GridEXColumn = TryCast(MyBase.Columns(e.ColumnIndex).Tag, GridEXColumn)
            If c Is Nothing Then Return
            mRows(e.RowIndex).SetValue(c, MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        End Sub
    End Class

End Namespace
