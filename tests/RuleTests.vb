Imports LEDcontroller

''' <summary>Adding, deleting and moving rules through frmMain and frmEventSwitch.</summary>
Public Class RuleTests

    ''' <summary>
    ''' The frmMain default instance that each test drives, reaching its grids, tabs and buttons
    ''' directly.
    ''' </summary>
    Private ReadOnly Main As frmMain

    Public Sub New()
        ' The default instances belong to the test's thread; each test starts with a new frmMain.
        My.MyProject.Forms.frmMain = Nothing
        Main = My.MyProject.Forms.frmMain
        ' Showing it makes frmMain the topmost open form, which Modal.Click records as the form to
        ' skip, so only forms opened by a click get answers.
        Main.Show()
    End Sub

    ''' <summary>The dialog's answer: picks the event, sets blinking, then presses Save.</summary>
    Private Shared Function Rule(ByVal eventIndex As Integer, Optional ByVal blinkRate As String = Nothing) As Action(Of Form)
        ' Blinking is set before the event is picked. Picking an event that asks for values opens
        ' InputBoxes at once, and Click answers them with the entries queued after this one.
        Return Sub(dialog)
                   With CType(dialog, frmEventSwitch)
                       .chkBlink.Checked = blinkRate IsNot Nothing
                       If blinkRate IsNot Nothing Then .txtBlinkRate.Text = blinkRate
                       .cmbEvent.SelectedIndex = eventIndex
                       ' Once an InputBox is cancelled the dialog is no longer visible, as the
                       ' cancel test asserts, so Save is pressed only while the dialog is still
                       ' showing.
                       If .Visible Then .cmdSave.PerformClick()
                   End With
               End Sub
    End Function

    ''' <summary>
    ''' The four cells that the asserts read as the event, its stored answers, the blink flag and
    ''' the blink rate.
    ''' </summary>
    Private Shared Function Cells(ByVal grid As DataGridView, ByVal row As Integer) As Object()
        Return {grid.Rows(row).Cells(0).Value, grid.Rows(row).Cells(1).Value, grid.Rows(row).Cells(2).Value, grid.Rows(row).Cells(3).Value}
    End Function

    <Fact>
    Public Sub AddPutsTheRuleOnTheSelectedTab()
        Main.TabControl1.SelectedIndex = 1
        ' The dialog adds to the selected tab's grid, so the tab is chosen first. Event 0 with a
        ' blink rate of 500 gives the row checked below.
        Click(Main.cmdAdd2, Rule(0, "500"))

        Assert.Equal(1, Main.dbGrid2.RowCount)
        Assert.Equal(New Object() {"Power On", "", True, "500"}, Cells(Main.dbGrid2, 0))
        Assert.True(Main.cmdDelete2.Enabled)
        ' With a single rule, Delete is enabled but Up stays disabled.
        Assert.False(Main.cmdUp2.Enabled)
        Assert.Equal(0, Main.dbGrid1.RowCount)
        Assert.Equal(0, Main.dbGrid3.RowCount)
    End Sub

    <Fact>
    Public Sub EventsThatAskStoreTheAnswersAndACancelAddsNothing()
        Click(Main.cmdAdd1, Rule(5), Typed("C"), Typed("500"))
        ' Event 5 asks twice, and the answers are joined with "*": "C" and "500" give "C*500".
        ' With blinking off, the rate cell stays Nothing.
        Assert.Equal(New Object() {"Disk Space - Low", "C*500", False, Nothing}, Cells(Main.dbGrid1, 0))

        ' The dialog opens afresh: an event that asks nothing stores no earlier answer.
        Click(Main.cmdAdd1, Rule(11))
        Assert.Equal("", Main.dbGrid1.Rows(1).Cells(1).Value)

        ' Nor does one picked after an event that asked, in the same dialog.
        Click(Main.cmdAdd1, Sub(dialog) CType(dialog, frmEventSwitch).cmbEvent.SelectedIndex = 5, Typed("C"), Typed("500"), Rule(0))
        ' Only the event picked last counts, so row 2 holds Power On with empty answers.
        Assert.Equal(New Object() {"Power On", "", False, Nothing}, Cells(Main.dbGrid1, 2))

        ' Cancelling the second InputBox, or event 7's only one, adds no row, so the grid keeps
        ' its three rules.
        Click(Main.cmdAdd1, Rule(5), Typed("D"), Typed(Nothing))
        Click(Main.cmdAdd1, Rule(7), Typed(Nothing))
        Assert.Equal(3, Main.dbGrid1.RowCount)
        Assert.False(My.MyProject.Forms.frmEventSwitch.Visible)
    End Sub

    <Fact>
    Public Sub SaveWithNoEventWarnsAndAddsNothing()
        Dim warning As Form = Nothing
        ' Three answers in turn: press Save with no event, close the warning box it opens, then
        ' close the dialog unsaved.
        Click(Main.cmdAdd1,
              Sub(dialog) CType(dialog, frmEventSwitch).cmdSave.PerformClick(),
              Sub(box)
                  warning = box
                  box.Close()
              End Sub,
              Sub(dialog) dialog.Close())

        Assert.Equal("MessageBoxForm", warning.GetType().Name)
        Assert.Equal(0, Main.dbGrid1.RowCount)
        ' Nothing was added, so Delete stays disabled.
        Assert.False(Main.cmdDelete1.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedRule()
        Click(Main.cmdAdd1, Rule(0))
        Click(Main.cmdAdd1, Rule(11))
        ' frmEventSwitch selects the rule it has just added.
        Main.cmdDelete1.PerformClick()

        ' Delete removed the second rule, which was selected, and left the first.
        Assert.Equal(1, Main.dbGrid1.RowCount)
        Assert.Equal("Power On", Main.dbGrid1.Rows(0).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub UpAndDownMoveTheSelectedRuleWithAllItsCells()
        Main.TabControl1.SelectedIndex = 1
        Click(Main.cmdAdd2, Rule(0))
        Click(Main.cmdAdd2, Rule(13, "250"), Typed("80"))
        Click(Main.cmdAdd2, Rule(11))
        ' Selects the middle rule. Up then swaps it with row 0, cell by cell, and the selection
        ' follows it to row 0.
        Main.dbGrid2.CurrentCell = Main.dbGrid2.Rows(1).Cells(0)

        Main.cmdUp2.PerformClick()
        Assert.Equal(New Object() {"CPU Usage - Low", "80", True, "250"}, Cells(Main.dbGrid2, 0))
        Assert.Equal(New Object() {"Power On", "", False, Nothing}, Cells(Main.dbGrid2, 1))
        Assert.Equal(0, Main.dbGrid2.SelectedRows(0).Index)

        Main.cmdDown2.PerformClick()
        ' Two Downs move Power On from row 0 to row 1 and then to row 2, leaving Power On,
        ' Network, CPU.
        Main.cmdDown2.PerformClick()
        Assert.Equal({"Power On", "Network - Connected", "CPU Usage - Low"}, {Main.dbGrid2.Rows(0).Cells(0).Value, Main.dbGrid2.Rows(1).Cells(0).Value, Main.dbGrid2.Rows(2).Cells(0).Value})
        Assert.Equal(2, Main.dbGrid2.SelectedRows(0).Index)
    End Sub

    <Fact>
    Public Sub NothingMovesPastAnEndAndTooFewRulesDisableTheButtons()
        Main.TabControl1.SelectedIndex = 2
        Click(Main.cmdAdd3, Rule(0))
        Click(Main.cmdAdd3, Rule(11))

        ' The rule just added sits at the bottom, so Down leaves it in place, just as Up leaves
        ' the top one.
        Main.cmdDown3.PerformClick()
        Main.dbGrid3.CurrentCell = Main.dbGrid3.Rows(0).Cells(0)
        Main.cmdUp3.PerformClick()
        Assert.Equal("Power On", Main.dbGrid3.Rows(0).Cells(0).Value)
        Assert.Equal("Network - Connected", Main.dbGrid3.Rows(1).Cells(0).Value)

        ' This deletes Power On, the selected row 0. With one rule left, Delete stays enabled
        ' while Up and Down turn off.
        Main.cmdDelete3.PerformClick()
        Assert.True(Main.cmdDelete3.Enabled)
        Assert.False(Main.cmdUp3.Enabled)
        Assert.False(Main.cmdDown3.Enabled)

        Main.dbGrid3.CurrentCell = Main.dbGrid3.Rows(0).Cells(0)
        Main.cmdDelete3.PerformClick()
        Assert.Equal(0, Main.dbGrid3.RowCount)
        ' Deleting the last rule disables Delete too.
        Assert.False(Main.cmdDelete3.Enabled)
    End Sub

End Class
