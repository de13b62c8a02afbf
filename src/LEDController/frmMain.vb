Namespace LEDcontroller
Public Class frmMain

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd1.Click, cmdAdd2.Click, cmdAdd3.Click
        ' frmEventSwitch adds the rule to the grid of the selected tab.
        frmEventSwitch.ShowDialog(Me)
    End Sub

    Private Sub cmdDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete1.Click
        DeleteRule(dbGrid1, cmdDelete1, cmdUp1, cmdDown1)
    End Sub

    Private Sub cmdDelete2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete2.Click
        DeleteRule(dbGrid2, cmdDelete2, cmdUp2, cmdDown2)
    End Sub

    Private Sub cmdDelete3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete3.Click
        DeleteRule(dbGrid3, cmdDelete3, cmdUp3, cmdDown3)
    End Sub

    Private Sub cmdUp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp1.Click
        MoveRule(dbGrid1, -1)
    End Sub

    Private Sub cmdUp2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp2.Click
        MoveRule(dbGrid2, -1)
    End Sub

    Private Sub cmdUp3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp3.Click
        MoveRule(dbGrid3, -1)
    End Sub

    Private Sub cmdDown1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown1.Click
        MoveRule(dbGrid1, 1)
    End Sub

    Private Sub cmdDown2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown2.Click
        MoveRule(dbGrid2, 1)
    End Sub

    Private Sub cmdDown3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown3.Click
        MoveRule(dbGrid3, 1)
    End Sub

    ''' <summary>
    ''' Removes the selected rule, then disables Delete on an empty grid and Up and Down when fewer
    ''' than two rules remain: the mirror of what frmEventSwitch enables when it adds.
    ''' </summary>
    Private Sub DeleteRule(ByVal grid As DataGridView, ByVal cmdDelete As Button, ByVal cmdUp As Button, ByVal cmdDown As Button)
        If grid.SelectedRows.Count > 0 Then grid.Rows.Remove(grid.SelectedRows(0))

        If grid.RowCount = 0 Then cmdDelete.Enabled = False
        If grid.RowCount < 2 Then
            cmdUp.Enabled = False
            cmdDown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Swaps all cells of the selected rule with those of its neighbour, offset -1 for up and 1 for
    ''' down, and keeps it selected. The top rule stays put on up, the bottom one on down.
    ''' </summary>
    Private Sub MoveRule(ByVal grid As DataGridView, ByVal offset As Integer)
        If grid.SelectedRows.Count = 0 Then Exit Sub
        Dim R As Integer = grid.SelectedRows(0).Index
        If R + offset < 0 Or R + offset >= grid.RowCount Then Exit Sub

        For C As Integer = 0 To grid.ColumnCount - 1
            Dim Value As Object = grid.Rows(R).Cells(C).Value
            grid.Rows(R).Cells(C).Value = grid.Rows(R + offset).Cells(C).Value
            grid.Rows(R + offset).Cells(C).Value = Value
        Next
        grid.CurrentCell = grid.Rows(R + offset).Cells(0)
    End Sub

End Class
End Namespace
