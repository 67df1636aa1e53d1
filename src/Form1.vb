''' <summary>
''' Binds a grid to a generated table of drug doses and colors its rows either by drug name or in
''' alternating bands, depending on a check box. Toggling the check box, or sorting while in banded
''' mode, makes the grid initialize its rows again so colors are reapplied in the current order.
''' Reload first saves the descriptions of expanded group-by rows into strRowExp and then rebinds a
''' fresh table. As the new group-by rows are initialized, initGroupByRow expands any whose leading
''' text matches a saved entry, so the expansion state survives the rebind. The bColorFlag field
''' carries the alternation from one initialized row to the next.
''' </summary>
Public Class Form1


    Public iRowCnt As Integer = 0
    ''' <summary>
    ''' Descriptions of the group-by rows that were expanded at the last reload; btnReload_Click
    ''' clears and refills it, and initGroupByRow reads it.
    ''' </summary>
    Public strRowExp As New ArrayList()

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Debug.Print("#######")
        ' Binding makes the grid raise InitializeRow for each row, which applies the first
        ' coloring.
        UltraGrid1.DataSource = GetTable()
    End Sub

    Public Function GetTable() As DataTable

        ' Builds a fresh table on every call, with 30 rows: five drugs, six rows each, dated
        ' today, one day back or two days back from the current clock, so the dates shift between
        ' runs.
        Dim table As New DataTable()
        table.Columns.Add("Dosage", GetType(Integer))
        table.Columns.Add("Drug", GetType(String))
        table.Columns.Add("Patient", GetType(String))
        table.Columns.Add("Date", GetType(DateTime))

        table.Rows.Add(25, "Indocin", "David", DateTime.Now)
        table.Rows.Add(50, "Enebrel", "Sam", DateAdd(DateInterval.Day, -1, DateTime.Now))
        table.Rows.Add(10, "Hydralazine", "Christoff", DateTime.Now)
        table.Rows.Add(21, "Combivent", "Janet", DateAdd(DateInterval.Day, -1, DateTime.Now))
        table.Rows.Add(100, "Dilantin", "Melanie", DateTime.Now)
        table.Rows.Add(25, "Indocin", "Kim", DateAdd(DateInterval.Day, -1, DateTime.Now))
        table.Rows.Add(50, "Enebrel", "Vin", DateTime.Now)
        table.Rows.Add(10, "Hydralazine", "Chris", DateAdd(DateInterval.Day, -2, DateTime.Now))
        table.Rows.Add(21, "Combivent", "Kristin", DateTime.Now)
        table.Rows.Add(100, "Dilantin", "Mike", DateAdd(DateInterval.Day, -2, DateTime.Now))
        table.Rows.Add(25, "Indocin", "Anna", DateTime.Now)
        table.Rows.Add(50, "Enebrel", "Louis", DateAdd(DateInterval.Day, -2, DateTime.Now))
        table.Rows.Add(10, "Hydralazine", "Steve", DateTime.Now)
        table.Rows.Add(21, "Combivent", "Reg", DateTime.Now)
        table.Rows.Add(100, "Dilantin", "Tom", DateTime.Now)
        table.Rows.Add(50, "Indocin", "David", DateTime.Now)
        table.Rows.Add(75, "Enebrel", "Sam", DateAdd(DateInterval.Day, -1, DateTime.Now))
        table.Rows.Add(21, "Hydralazine", "Christoff", DateTime.Now)
        table.Rows.Add(35, "Combivent", "Janet", DateAdd(DateInterval.Day, -1, DateTime.Now))
        table.Rows.Add(50, "Dilantin", "Melanie", DateTime.Now)
        table.Rows.Add(50, "Indocin", "Kim", DateAdd(DateInterval.Day, -1, DateTime.Now))
        table.Rows.Add(25, "Enebrel", "Vin", DateTime.Now)
        table.Rows.Add(35, "Hydralazine", "Chris", DateAdd(DateInterval.Day, -2, DateTime.Now))
        table.Rows.Add(50, "Combivent", "Kristin", DateTime.Now)
        table.Rows.Add(75, "Dilantin", "Mike", DateAdd(DateInterval.Day, -2, DateTime.Now))
        table.Rows.Add(10, "Indocin", "Anna", DateTime.Now)
        table.Rows.Add(21, "Enebrel", "Louis", DateAdd(DateInterval.Day, -2, DateTime.Now))
        table.Rows.Add(25, "Hydralazine", "Steve", DateTime.Now)
        table.Rows.Add(50, "Combivent", "Reg", DateTime.Now)
        table.Rows.Add(10, "Dilantin", "Tom", DateTime.Now)

        Return table
    End Function


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Colors are set only in InitializeRow, so rows already shown must be initialized again;
        ' the True argument extends the refresh to descendant rows, which under grouping are the
        ' data rows beneath group-by rows.
        UltraGrid1.Rows.Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.FireInitializeRow, True)
    End Sub


    Private Sub initRow(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles UltraGrid1.InitializeRow

        Debug.Print("InitializeRow")

        ' Checked mode colors by drug name; a drug outside the five listed keeps whatever back
        ' color the row already had.
        Select Case CheckBox1.Checked
            Case True


                Dim sDrugName As String = e.Row.Cells("Drug").Value.ToString
                Select Case sDrugName
                    Case "Hydralazine"
                        e.Row.Appearance.BackColor = Color.PowderBlue
                    Case "Indocin"
                        e.Row.Appearance.BackColor = Color.Pink
                    Case "Enebrel"
                        e.Row.Appearance.BackColor = Color.Purple
                    Case "Combivent"
                        e.Row.Appearance.BackColor = Color.Orange
                    Case "Dilantin"
                        e.Row.Appearance.BackColor = Color.PaleGreen
                End Select


            Case Else
                ' Flips the shared flag before each row, so with the flag starting False the first
                ' row gets Gainsboro, the second White and the third Gainsboro; the flag is never
                ' reset, so a refresh starts from wherever the previous pass left it.
                bColorFlag = Not (bColorFlag)
                If bColorFlag = True Then
                    e.Row.Appearance.BackColor = Color.Gainsboro
                Else
                    e.Row.Appearance.BackColor = Color.White
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Alternation state kept across InitializeRow calls; only initRow reads or changes it.
    ''' </summary>
    Dim bColorFlag As Boolean

    Private Sub initGroupByRow(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeGroupByRowEventArgs) Handles UltraGrid1.InitializeGroupByRow
        Debug.Print("InitializeGroupByRow")
        ' Keeps only the text before the first "(" of the description, so the match below ignores
        ' whatever follows it; this description and each saved one are assumed to contain "(".
        Dim i As Integer = InStr(e.Row.Description, "(")
        Dim sDesc As String = Mid(e.Row.Description, 1, i - 1)
        e.Row.Appearance.BackColor = Color.LightCyan
        ' Matching compares text only, not position, so a saved nested group re-expands every
        ' group-by row with the same leading text, whatever its parent.
        For Each sText As String In strRowExp
            i = InStr(sText, "(")
            If Mid(sText, 1, i - 1) = sDesc Then
                e.Row.Expanded = True
            End If

        Next

    End Sub

    ''' <summary>
    ''' This handler and the next several only write their event name to the debug output, tracing
    ''' the order in which the grid raises events.
    ''' </summary>
    Private Sub AfterRowCollapsed(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles UltraGrid1.AfterRowCollapsed
        Debug.Print("AfterRowCollapsed")

    End Sub

    Private Sub AfterGroupPosChanged(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterGroupPosChangedEventArgs) Handles UltraGrid1.AfterGroupPosChanged
        Debug.Print("AfterGroupPosChanged")
    End Sub


    Private Sub AfterPerformAction(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterUltraGridPerformActionEventArgs) Handles UltraGrid1.AfterPerformAction
        Debug.Print("AfterPerformAction")
    End Sub
    Private Sub AfterHeaderCheckStateChanged(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterHeaderCheckStateChangedEventArgs) Handles UltraGrid1.AfterHeaderCheckStateChanged

        Debug.Print("AfterHeaderCheckStateChanged")
    End Sub
    Private Sub AfterRowActivate(ByVal Sender As Object, ByVal e As System.EventArgs) Handles UltraGrid1.AfterRowActivate
        Debug.Print("AfterRowActivate")
        Debug.Print("----------------")

    End Sub

    Private Sub InitializeRowsCollection(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowsCollectionEventArgs) Handles UltraGrid1.InitializeRowsCollection

        Debug.Print("InitializeRowsCollection")
    End Sub
    Private Sub AftersortChange(ByVal Sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles UltraGrid1.AfterSortChange
        Debug.Print("AftersortChange")
        If CheckBox1.Checked = False Then
            ' In banded mode the colors follow row order, so after a sort the rows are initialized
            ' again to restore the alternating pattern; drug coloring does not depend on order and
            ' is left alone.
            UltraGrid1.Rows.Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.FireInitializeRow, True)
        End If


    End Sub


    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        Dim e1 As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim ugRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Expansion state is read from the current rows before the rebind below, and
        ' initGroupByRow reapplies it as the new group-by rows are initialized.
        strRowExp.Clear()


        ' Only top-level rows are walked here; IsItGroupBy descends into the nested ones.
        e1 = UltraGrid1.Rows.GetEnumerator
        While (e1.MoveNext())
            ugRow = e1.Current
            IsItGroupBy(ugRow)

        End While
        UltraGrid1.DataSource = GetTable()

    End Sub
    Private Sub IsItGroupBy(ByVal ugRow As Infragistics.Win.UltraWinGrid.UltraGridRow)


        Dim CRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim e1 As Infragistics.Win.UltraWinGrid.RowEnumerator

        ' Records an expanded group-by row and recurses into its first child band; a collapsed
        ' group-by row or a data row ends the descent, so groups inside a collapsed group are not
        ' recorded even if they were expanded.
        If ugRow.IsGroupByRow Then
            If ugRow.IsExpanded Then
                strRowExp.Add(ugRow.Description)

                If ugRow.HasChild Then
                    e1 = ugRow.ChildBands(0).Rows.GetEnumerator
                    While (e1.MoveNext())
                        CRow = e1.Current
                        IsItGroupBy(CRow)
                    End While
                End If
            End If
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
