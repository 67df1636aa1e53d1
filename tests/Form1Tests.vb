Imports System.Reflection
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each test shows a new Form1, whose Load binds GetTable() as at start.</summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets a fresh form, and Show raises
    ''' Load.
    ''' </summary>
    Private ReadOnly form As New wingrid.Form1
    Private ReadOnly grid As UltraGrid

    Public Sub New()
        form.Show()
        ' Controls.Find searches nested controls too; a name that is not found gives an empty
        ' array, and indexing it throws.
        grid = Find("UltraGrid1")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Find(name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    ' A press and release of the left button at (x, y), as a user's click reaches the control.
    Private Shared Sub Click(target As Control, x As Integer, y As Integer)
        ' Passing the same MouseEventArgs to both calls makes the press and the release land on
        ' one point, which is a header click rather than a drag.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        For Each name In {"OnMouseDown", "OnMouseUp"}
            ' The protected methods are looked up on Control, and Invoke dispatches virtually to
            ' the grid's or tab control's overrides, so no real window message is needed.
            GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
        Next
    End Sub

    Private Shared Function Shades(count As Integer) As IEnumerable(Of String)
        ' These are the expected alternating shades, starting with Gainsboro at index 0; a count
        ' of 3 gives Gainsboro, White, Gainsboro.
        Return Enumerable.Range(0, count).Select(Function(i) If(i Mod 2 = 0, "Gainsboro", "White"))
    End Function

    Private Shared Function BackColors(rows As IEnumerable(Of UltraGridRow)) As IEnumerable(Of String)
        ' Color.Name gives the name only for a known colour, so the comparison with Shades holds
        ' only if Form1 sets named colours.
        Return rows.Select(Function(r) r.Appearance.BackColor.Name).ToList()
    End Function

    Private Function Group(drug As String) As UltraGridRow
        ' This must run after grouping by Drug, because a data row has a Nothing Description and
        ' StartsWith would throw on it; First throws if no group matches.
        Return grid.Rows.First(Function(r) r.Description.StartsWith("Drug: " & drug))
    End Function

    <Fact>
    Sub StartBindsTheThirtyRowsOfGetTable()
        Assert.Equal(30, grid.Rows.Count)
        Assert.Equal("Indocin", grid.Rows(0).Cells("Drug").Value)
    End Sub

    <Fact>
    Sub RowsAreShadedInTurnAtStart()
        Assert.Equal(Shades(30), BackColors(grid.Rows))
    End Sub

    <Fact>
    Sub TickingCheckBox1ColoursByDrugAndUntickingShadesInTurn()
        Dim colours As New Dictionary(Of String, Color) From {
            {"Hydralazine", Color.PowderBlue}, {"Indocin", Color.Pink}, {"Enebrel", Color.Purple},
            {"Combivent", Color.Orange}, {"Dilantin", Color.PaleGreen}}
        Dim box As CheckBox = Find("CheckBox1")
        box.Checked = True
        Assert.All(grid.Rows, Sub(r) Assert.Equal(colours(r.Cells("Drug").Value), r.Appearance.BackColor))
        box.Checked = False
        Assert.Equal(Shades(30), BackColors(grid.Rows))
    End Sub

    <Fact>
    Sub SortingShadesInTurnAgainAndAgainReversesAndCtrlAddsAKey()
        Dim keys = Function() grid.Rows.Select(Function(r) (CStr(r.Cells("Patient").Value), CInt(r.Cells("Dosage").Value))).ToList()
        grid.SortBy("Patient")
        Assert.Equal(keys().OrderBy(Function(k) k.Item1), keys())
        Assert.Equal(Shades(30), BackColors(grid.Rows))
        ' The second call finds Patient as an ascending key, so it turns to descending; the Ctrl
        ' call then appends Dosage ascending as a tie-breaker.
        grid.SortBy("Patient")
        grid.SortBy("Dosage", True)
        Assert.Equal(keys().OrderByDescending(Function(k) k.Item1).ThenBy(Function(k) k.Item2), keys())
    End Sub

    <Fact>
    Sub GroupingByDrugGivesCollapsedLightCyanGroupsThatAClickOpens()
        grid.GroupBy("Drug")
        Assert.Equal({"Combivent", "Dilantin", "Enebrel", "Hydralazine", "Indocin"}.Select(Function(d) $"Drug: {d} (6 items)"), grid.Rows.Select(Function(r) r.Description))
        Assert.All(grid.Rows, Sub(r) Assert.True(r.IsGroupByRow And Not r.IsExpanded And r.Appearance.BackColor = Color.LightCyan))
        grid.GroupBy("Date")
        Assert.All(grid.Rows, Sub(r) Assert.InRange(r.ChildBands(0).Rows.Count, 1, 3))
        ' With no scrolling, y 50 minus the 26-pixel box and the 20-pixel header is 4, which falls
        ' in row 0, the Combivent group, so the click opens it.
        Click(grid, 10, 50)
        Assert.True(grid.Rows(0).IsExpanded)
        CType(Find("CheckBox1"), CheckBox).Checked = True
        Assert.Equal(Color.Pink, Group("Indocin").ChildBands(0).Rows(0).ChildBands(0).Rows(0).Appearance.BackColor)
    End Sub

    <Fact>
    Sub ReloadRecordsTheOpenGroupsAndReopensThem()
        grid.GroupBy("Drug")
        grid.GroupBy("Date")
        Group("Dilantin").Expanded = True
        Group("Indocin").Expanded = True
        Group("Indocin").ChildBands(0).Rows(0).Expanded = True
        Group("Enebrel").ChildBands(0).Rows(0).Expanded = True
        ' x 90 gives tab (90 - 2) \ 60 = 1, the second tab, and shows its page;
        ' Button.PerformClick does nothing for a button that cannot be selected.
        Click(Find("UltraTabControl1"), 90, 10)
        CType(Find("btnReload"), Button).PerformClick()
        Dim yesterday = Date.Today.AddDays(-1).ToShortDateString()
        ' Enebrel's inner group was opened, but its parent stays collapsed, and it is absent from
        ' the expected list.
        Assert.Equal({"Drug: Dilantin (6 items)", "Drug: Indocin (6 items)", $"Date: {yesterday} (2 items)"}, form.strRowExp.Cast(Of String))
        Assert.Equal({"Drug: Dilantin (6 items)", "Drug: Indocin (6 items)"}, grid.Rows.Where(Function(r) r.IsExpanded).Select(Function(r) r.Description))
        Assert.True(Group("Indocin").ChildBands(0).Rows(0).IsExpanded)
    End Sub

    <Fact>
    Sub ARecordedLabelReopensItsGroupWhateverTheCountInBrackets()
        ' The recorded count of 99 differs from the real 6, so the group can reopen only because
        ' the match ignores the bracketed count.
        form.strRowExp.Add("Drug: Indocin (99 items)")
        grid.GroupBy("Drug")
        Assert.Equal({"Drug: Indocin (6 items)"}, grid.Rows.Where(Function(r) r.IsExpanded).Select(Function(r) r.Description))
    End Sub

    <Fact>
    Sub ClickingATabShowsItsPage()
        Dim tabs = Find("UltraTabControl1"), page1 = Find("UltraTabPageControl1"), page2 = Find("UltraTabPageControl2")
        Click(tabs, 90, 10)
        Assert.True(page2.Visible And Not page1.Visible)
        Click(tabs, 30, 10)
        Assert.True(page1.Visible And Not page2.Visible)
    End Sub

    <Fact>
    Sub GridEventsAreTraced()
        Dim trace As New IO.StringWriter
        Dim listener As New TextWriterTraceListener(trace)
        ' The trace is collected only if Form1 writes it with Debug, which needs Form1 compiled
        ' with DEBUG defined.
        Debug.Listeners.Add(listener)
        grid.GroupBy("Drug")
        grid.SortBy("Dosage")
        ' Following the same arithmetic, the clicks at y 50, 70 and 50 open group 0, activate its
        ' first data row (index 1), then collapse the group, raising AfterRowActivate and
        ' AfterRowCollapsed.
        Click(grid, 10, 50)
        Click(grid, 10, 70)
        Click(grid, 10, 50)
        Debug.Listeners.Remove(listener)
        Dim lines = trace.ToString.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        ' Against a collection of strings, Assert.Contains needs a whole trace line equal to each
        ' name, case included.
        For Each name In {"InitializeRowsCollection", "InitializeGroupByRow", "InitializeRow", "AftersortChange", "AfterRowActivate", "AfterRowCollapsed"}
            Assert.Contains(name, lines)
        Next
    End Sub
End Class
