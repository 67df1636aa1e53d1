' Stand-in for the vendor's grid control, written from Form1's calls: it binds a DataTable, raises
' the grid's events, paints the rows on their appearance, sorts on a header click and groups the
' rows by the columns whose headers are dragged into the group-by box.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinGrid

    Public Enum CellClickAction
        EditAndSelectText
    End Enum

    Public Enum HeaderClickAction
        SortMulti
    End Enum

    Public Enum ScrollBounds
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        Immediate
    End Enum

    Public Enum ViewStyleBand
        OutlookGroupBy
    End Enum

    Public Enum RefreshRow
        FireInitializeRow
    End Enum

    Public Class UltraGridLayout
        Public Property Appearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public ReadOnly Property [Override] As New UltraGridOverride
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyleBand As ViewStyleBand
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowAppearance As Appearance
        Public Property RowSelectors As DefaultableBoolean
        Public Property TemplateAddRowAppearance As Appearance
    End Class

    Public Class RowEventArgs
        Inherits EventArgs
        Public Property Row As UltraGridRow
    End Class

    Public Class InitializeRowEventArgs
        Inherits RowEventArgs
    End Class

    Public Class InitializeGroupByRowEventArgs
        Inherits RowEventArgs
    End Class

    Public Class InitializeRowsCollectionEventArgs
        Inherits EventArgs
    End Class

    Public Class BandEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterGroupPosChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterUltraGridPerformActionEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterHeaderCheckStateChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class UltraGridCell
        Public Property Value As Object
    End Class

    Public Class UltraGridChildBand
        Public Property Rows As RowsCollection
    End Class

    ''' <summary>A data row, or a group-by row (no data) whose child band holds its group.</summary>
    Public Class UltraGridRow
        Private ReadOnly grid As UltraGrid, data As DataRow
        Private open As Boolean
        Public ReadOnly Property Appearance As New Appearance
        Public ReadOnly Property Description As String
        Public ReadOnly Property ChildBands As New List(Of UltraGridChildBand)

        Friend Sub New(grid As UltraGrid, data As DataRow, description As String)
            Me.grid = grid
            Me.data = data
            Me.Description = description
        End Sub

        Public ReadOnly Property Cells(key As String) As UltraGridCell
            Get
                ' This returns a new cell holding a copy of the DataRow's value on every call, so
                ' setting Value on it never reaches the data; in the Infragistics grid a row keeps
                ' its cells, and setting a cell's Value writes through to the bound source.
                Return New UltraGridCell With {.Value = data(key)}
            End Get
        End Property

        Public ReadOnly Property IsGroupByRow As Boolean
            Get
                Return data Is Nothing
            End Get
        End Property

        Public ReadOnly Property HasChild As Boolean
            Get
                Return ChildBands.Count > 0
            End Get
        End Property

        Public ReadOnly Property IsExpanded As Boolean
            Get
                Return open
            End Get
        End Property

        Public Property Expanded As Boolean
            Get
                Return open
            End Get
            Set(value As Boolean)
                ' A data row has no child band, yet this stub still lets it be expanded, and
                ' painting or hit-testing then fails on ChildBands(0); the Infragistics grid does
                ' not fail when a row with no children is expanded.
                If open = value Then Return
                open = value
                grid.Invalidate()
                If Not value Then grid.RaiseRowCollapsed(Me)
            End Set
        End Property
    End Class

    Public Class RowsCollection
        Inherits List(Of UltraGridRow)
        Friend Grid As UltraGrid

        Public Shadows Function GetEnumerator() As RowEnumerator
            Return New RowEnumerator(Me)
        End Function

        Public Sub Refresh(action As RefreshRow, recursive As Boolean)
            Grid.Fire(Me, False, recursive)
        End Sub
    End Class

    Public Class RowEnumerator
        Private ReadOnly rows As RowsCollection
        Private index As Integer = -1

        Friend Sub New(rows As RowsCollection)
            Me.rows = rows
        End Sub

        Public Function MoveNext() As Boolean
            index += 1
            Return index < rows.Count
        End Function

        Public ReadOnly Property Current As UltraGridRow
            Get
                Return rows(index)
            End Get
        End Property
    End Class

    Public Class UltraGrid
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const BoxHeight = 26, HeaderHeight = 20, RowHeight = 18, Indent = 16
        Private ReadOnly sortKeys As New List(Of (Key As String, Descending As Boolean))
        Private ReadOnly groupKeys As New List(Of String)
        Private ReadOnly cellFormat As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
        Private ReadOnly rowOrder As IComparer(Of UltraGridRow) = Comparer(Of UltraGridRow).Create(AddressOf Compare)
        Private table As DataTable
        Private _rows As New RowsCollection With {.Grid = Me}
        Private dragKey As String
        Private activeRow As UltraGridRow

        Public Event InitializeRowsCollection As EventHandler(Of InitializeRowsCollectionEventArgs)
        Public Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Public Event InitializeGroupByRow As EventHandler(Of InitializeGroupByRowEventArgs)
        Public Event AfterSortChange As EventHandler(Of BandEventArgs)
        Public Event AfterRowCollapsed As EventHandler(Of RowEventArgs)
        Public Event AfterRowActivate As EventHandler
        ' Column groups, actions and header check boxes are not offered here, so these never fire.
        Public Event AfterGroupPosChanged As EventHandler(Of AfterGroupPosChangedEventArgs)
        Public Event AfterPerformAction As EventHandler(Of AfterUltraGridPerformActionEventArgs)
        Public Event AfterHeaderCheckStateChanged As EventHandler(Of AfterHeaderCheckStateChangedEventArgs)

        Public ReadOnly Property DisplayLayout As New UltraGridLayout

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            AutoScroll = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property

        ''' <summary>A DataTable; setting it builds the rows again, grouped and sorted as before.</summary>
        Public Property DataSource As Object
            Get
                Return table
            End Get
            Set(value As Object)
                ' This stub takes only a DataTable and rebuilds from it straight away, so a
                ' DataSet, a list or Nothing throws here, while the Infragistics grid accepts any
                ' of these and Nothing simply empties it.
                table = value
                Rebuild()
            End Set
        End Property

        ''' <summary>
        ''' A header click: sorts by the column alone, ascending, or descending when it was already
        ''' a sort key and ascending. With addKey (Ctrl held) the other sort keys stay.
        ''' </summary>
        Public Sub SortBy(key As String, Optional addKey As Boolean = False)
            Dim i = sortKeys.FindIndex(Function(k) k.Key = key)
            Dim sortKey = (key, i >= 0 AndAlso Not sortKeys(i).Descending)
            If addKey AndAlso i >= 0 Then
                sortKeys(i) = sortKey
            Else
                If Not addKey Then sortKeys.Clear()
                sortKeys.Add(sortKey)
            End If
            SortRows(_rows)
            Invalidate()
            RaiseEvent AfterSortChange(Me, New BandEventArgs)
        End Sub

        ''' <summary>A header dropped into the group-by box: groups within the present groups.</summary>
        Public Sub GroupBy(key As String)
            If groupKeys.Contains(key) Then Return
            groupKeys.Add(key)
            Rebuild()
        End Sub

        Private Sub Rebuild()
            _rows = Group(table.Rows.Cast(Of DataRow)().Select(Function(d) New UltraGridRow(Me, d, Nothing)).OrderBy(Function(r) r, rowOrder).ToList(), 0)
            activeRow = Nothing
            Fire(_rows, True, True)
        End Sub

        ' One group-by row for each value of the level's column (a date's day), ascending.
        Private Function Group(data As IEnumerable(Of UltraGridRow), level As Integer) As RowsCollection
            Dim rows As New RowsCollection With {.Grid = Me}
            If level = groupKeys.Count Then
                rows.AddRange(data)
                Return rows
            End If
            Dim key = groupKeys(level)
            For Each g In data.GroupBy(Function(r) DayOf(r.Cells(key).Value)).OrderBy(Function(values) values.Key)
                Dim value = If(TypeOf g.Key Is Date, CDate(g.Key).ToShortDateString(), g.Key)
                Dim groupRow As New UltraGridRow(Me, Nothing, $"{key}: {value} ({g.Count} items)")
                groupRow.ChildBands.Add(New UltraGridChildBand With {.Rows = Group(g, level + 1)})
                rows.Add(groupRow)
            Next
            Return rows
        End Function

        Private Shared Function DayOf(value As Object) As Object
            Return If(TypeOf value Is Date, CDate(value).Date, value)
        End Function

        Private Function Compare(a As UltraGridRow, b As UltraGridRow) As Integer
            For Each k In sortKeys
                Dim c = Comparer.Default.Compare(a.Cells(k.Key).Value, b.Cells(k.Key).Value)
                If c <> 0 Then Return If(k.Descending, -c, c)
            Next
            Return 0
        End Function

        ' Sorts the data rows inside each group; the groups keep their order.
        Private Sub SortRows(rows As RowsCollection)
            If rows.Count > 0 AndAlso rows(0).IsGroupByRow Then
                For Each row In rows
                    SortRows(row.ChildBands(0).Rows)
                Next
            Else
                Dim sorted = rows.OrderBy(Function(r) r, rowOrder).ToList()
                rows.Clear()
                rows.AddRange(sorted)
            End If
        End Sub

        ''' <summary>
        ''' Raises InitializeRow for each data row in display order; with newRows also
        ''' InitializeRowsCollection for each collection and InitializeGroupByRow for each group-by row.
        ''' </summary>
        Friend Sub Fire(rows As RowsCollection, newRows As Boolean, recursive As Boolean)
            If newRows Then RaiseEvent InitializeRowsCollection(Me, New InitializeRowsCollectionEventArgs)
            For Each row In rows
                If Not row.IsGroupByRow Then
                    RaiseEvent InitializeRow(Me, New InitializeRowEventArgs With {.Row = row})
                Else
                    If newRows Then RaiseEvent InitializeGroupByRow(Me, New InitializeGroupByRowEventArgs With {.Row = row})
                    If recursive Then Fire(row.ChildBands(0).Rows, newRows, True)
                End If
            Next
            Invalidate()
        End Sub

        Friend Sub RaiseRowCollapsed(row As UltraGridRow)
            RaiseEvent AfterRowCollapsed(Me, New RowEventArgs With {.Row = row})
        End Sub

        ' The rows on screen, in order, with their depth: none inside a collapsed group.
        Private Function Shown(rows As RowsCollection, level As Integer) As List(Of (Row As UltraGridRow, Level As Integer))
            Dim list As New List(Of (Row As UltraGridRow, Level As Integer))
            For Each row In rows
                list.Add((row, level))
                If row.IsExpanded Then list.AddRange(Shown(row.ChildBands(0).Rows, level + 1))
            Next
            Return list
        End Function

        ' Each column is painted this wide, from the left edge.
        Private ReadOnly Property CellWidth As Integer
            Get
                Return ClientSize.Width \ table.Columns.Count
            End Get
        End Property

        Private Function ColumnAt(x As Integer) As String
            Return table.Columns(Math.Min(x \ CellWidth, table.Columns.Count - 1)).ColumnName
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics, width = ClientSize.Width
            g.Clear(DisplayLayout.Appearance.BackColor)
            g.TranslateTransform(0, AutoScrollPosition.Y)
            g.FillRectangle(New SolidBrush(DisplayLayout.GroupByBox.Appearance.BackColor), 0, 0, width, BoxHeight)
            g.DrawString(If(groupKeys.Count = 0, "Drag a column header here to group by that column", String.Join(" > ", groupKeys)), Font, SystemBrushes.ControlText, 4, 6)
            If table Is Nothing Then Return
            Dim columns = table.Columns.Count, y = BoxHeight + HeaderHeight
            For i = 0 To columns - 1
                ControlPaint.DrawButton(g, New Rectangle(i * CellWidth, BoxHeight, CellWidth, HeaderHeight), ButtonState.Normal)
                g.DrawString(table.Columns(i).ColumnName, Font, SystemBrushes.ControlText, i * CellWidth + 3, BoxHeight + 3)
            Next
            For Each line In Shown(_rows, 0)
                Dim row = line.Row, back = row.Appearance.BackColor
                If back.IsEmpty Then back = If(row.IsGroupByRow, DisplayLayout.Override.GroupByRowAppearance, DisplayLayout.Override.RowAppearance).BackColor
                g.FillRectangle(New SolidBrush(back), 0, y, width, RowHeight)
                g.DrawLine(Pens.Silver, 0, y + RowHeight - 1, width, y + RowHeight - 1)
                If row.IsGroupByRow Then
                    g.DrawString(If(row.IsExpanded, "- ", "+ ") & row.Description, Font, Brushes.Black, line.Level * Indent + 3, y + 2)
                Else
                    For i = 0 To columns - 1
                        g.DrawString(row.Cells(table.Columns(i).ColumnName).Value.ToString, Font, Brushes.Black, New RectangleF(i * CellWidth + 3, y + 2, CellWidth - 4, RowHeight - 2), cellFormat)
                    Next
                End If
                If row Is activeRow Then ControlPaint.DrawFocusRectangle(g, New Rectangle(0, y, width, RowHeight))
                y += RowHeight
            Next
            AutoScrollMinSize = New Size(0, y)
        End Sub

        ' A press on a header starts a click or a drag, which OnMouseUp ends; a press on a group-by
        ' row opens or closes it, and one on a data row activates it.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim y = e.Y - AutoScrollPosition.Y - BoxHeight - HeaderHeight
            If table Is Nothing OrElse y < -HeaderHeight Then Return
            If y < 0 Then
                dragKey = ColumnAt(e.X)
                Return
            End If
            Dim lines = Shown(_rows, 0)
            If y \ RowHeight >= lines.Count Then Return
            Dim row = lines(y \ RowHeight).Row
            If row.IsGroupByRow Then
                row.Expanded = Not row.IsExpanded
            ElseIf row IsNot activeRow Then
                activeRow = row
                Invalidate()
                RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim y = e.Y - AutoScrollPosition.Y
            If dragKey Is Nothing Then Return
            If y < BoxHeight Then
                GroupBy(dragKey)
            ElseIf y < BoxHeight + HeaderHeight Then
                SortBy(dragKey, (ModifierKeys And Keys.Control) = Keys.Control)
            End If
            dragKey = Nothing
        End Sub
    End Class

End Namespace
