' Lets the user pick an event from a combo box, asks for that event's details through input boxes,
' and adds the result as a new row to one of three grids on frmMain. The EventSettings field is
' shared by all three handlers. Load clears it, each selection change rebuilds it from the
' prompts, and Save copies it into the new row. The tab selected on frmMain decides which grid and
' which Delete/Up/Down buttons are updated. Leaving any prompt empty or cancelling it closes the
' form, so no row is added.
Namespace LEDcontroller
Public Class frmEventSwitch
    ''' <summary>
    ''' Holds one answer or two answers joined by "*". It stays empty for events that ask nothing.
    ''' </summary>
    Dim EventSettings As String = ""

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Without a chosen event a warning is shown and the form stays open, so no row is added.
        If cmbEvent.SelectedItem = Nothing Then
            MessageBox.Show("Select an event!", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else

            ' Tabs 0, 1 and 2 map to dbGrid1, dbGrid2 and dbGrid3 with matching button sets, and
            ' the three blocks differ only in that. On any other tab no row is added, but the form
            ' still closes.
            If frmMain.TabControl1.SelectedIndex = 0 Then
                frmMain.dbGrid1.Rows.Add()
                ' RowCount is read after Add, so the new row sits at R - 1. For example, a grid
                ' with 2 rows gives R = 3 and fills row index 2.
                Dim R As Integer = frmMain.dbGrid1.RowCount

                frmMain.dbGrid1.Rows(R - 1).Cells(0).Value = cmbEvent.Text
                frmMain.dbGrid1.Rows(R - 1).Cells(1).Value = EventSettings
                ' Cell 2 always gets a Boolean. Cell 3 gets the blink rate text only when blinking
                ' is checked and is otherwise left as Add created it.
                If chkBlink.Checked = True Then
                    frmMain.dbGrid1.Rows(R - 1).Cells(2).Value = True
                    frmMain.dbGrid1.Rows(R - 1).Cells(3).Value = txtBlinkRate.Text
                Else
                    frmMain.dbGrid1.Rows(R - 1).Cells(2).Value = False
                End If

                ' Delete only needs one row, so it is enabled as soon as any row is added.
                If Not frmMain.cmdDelete1.Enabled Then frmMain.cmdDelete1.Enabled = True
                ' Moving a row needs another row to swap with, so Up and Down are enabled only
                ' from two rows on.
                If R >= 2 Then
                    frmMain.cmdUp1.Enabled = True
                    frmMain.cmdDown1.Enabled = True
                End If

                ' Scrolling to the last row and selecting it shows the user the entry just added.
                frmMain.dbGrid1.FirstDisplayedScrollingRowIndex = frmMain.dbGrid1.RowCount - 1
                frmMain.dbGrid1.Rows(frmMain.dbGrid1.RowCount - 1).Selected = True
            End If

            If frmMain.TabControl1.SelectedIndex = 1 Then
                frmMain.dbGrid2.Rows.Add()
                Dim R As Integer = frmMain.dbGrid2.RowCount

                frmMain.dbGrid2.Rows(R - 1).Cells(0).Value = cmbEvent.Text
                frmMain.dbGrid2.Rows(R - 1).Cells(1).Value = EventSettings
                If chkBlink.Checked = True Then
                    frmMain.dbGrid2.Rows(R - 1).Cells(2).Value = True
                    frmMain.dbGrid2.Rows(R - 1).Cells(3).Value = txtBlinkRate.Text
                Else
                    frmMain.dbGrid2.Rows(R - 1).Cells(2).Value = False
                End If

                If Not frmMain.cmdDelete2.Enabled Then frmMain.cmdDelete2.Enabled = True
                If R >= 2 Then
                    frmMain.cmdUp2.Enabled = True
                    frmMain.cmdDown2.Enabled = True
                End If

                frmMain.dbGrid2.FirstDisplayedScrollingRowIndex = frmMain.dbGrid2.RowCount - 1
                frmMain.dbGrid2.Rows(frmMain.dbGrid2.RowCount - 1).Selected = True
            End If

            If frmMain.TabControl1.SelectedIndex = 2 Then
                frmMain.dbGrid3.Rows.Add()
                Dim R As Integer = frmMain.dbGrid3.RowCount

                frmMain.dbGrid3.Rows(R - 1).Cells(0).Value = cmbEvent.Text
                frmMain.dbGrid3.Rows(R - 1).Cells(1).Value = EventSettings
                If chkBlink.Checked = True Then
                    frmMain.dbGrid3.Rows(R - 1).Cells(2).Value = True
                    frmMain.dbGrid3.Rows(R - 1).Cells(3).Value = txtBlinkRate.Text
                Else
                    frmMain.dbGrid3.Rows(R - 1).Cells(2).Value = False
                End If

                If Not frmMain.cmdDelete3.Enabled Then frmMain.cmdDelete3.Enabled = True
                If R >= 2 Then
                    frmMain.cmdUp3.Enabled = True
                    frmMain.cmdDown3.Enabled = True
                End If

                frmMain.dbGrid3.FirstDisplayedScrollingRowIndex = frmMain.dbGrid3.RowCount - 1
                frmMain.dbGrid3.Rows(frmMain.dbGrid3.RowCount - 1).Selected = True
            End If

            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Resetting everything on Load means a reopened form starts with no event, no details,
    ''' blinking off and a blink rate of "1000".
    ''' </summary>
    Private Sub frmEventSwitch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbEvent.SelectedItem = Nothing
        EventSettings = ""
        chkBlink.Checked = False
        txtBlinkRate.Text = "1000"
    End Sub

    Private Sub cmbEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEvent.SelectedIndexChanged
        ' Each pick starts without details, so no earlier pick's answers stay with this event.
        EventSettings = ""
        If cmbEvent.Text <> "" Then
            ' Index groups: 1–4 ask for a server IP, 5–6 for a drive letter and threshold, 7–8 for
            ' a service name, 9–10 for a process name and 13–14 for a CPU threshold. Indexes 0, 11
            ' and 12 ask nothing, so EventSettings stays empty.
            If (cmbEvent.SelectedIndex = 1 Or cmbEvent.SelectedIndex = 2 Or cmbEvent.SelectedIndex = 3 Or cmbEvent.SelectedIndex = 4) Then
                Dim sMpIP As String = InputBox("Give server IP:", My.Application.Info.ProductName)
                If sMpIP <> "" Then
                    EventSettings = sMpIP
                Else
                    ' An empty or cancelled answer closes the form, so a half-filled event never
                    ' reaches Save.
                    Me.Close()
                End If
            End If

            If (cmbEvent.SelectedIndex = 5 Or cmbEvent.SelectedIndex = 6) Then
                Dim sDriveLetter As String = InputBox("Give drive letter:", My.Application.Info.ProductName)
                If sDriveLetter <> "" Then
                    EventSettings = sDriveLetter

                    Dim sDiskspace As String = InputBox("Give treshold for low diskspace (in MB):", My.Application.Info.ProductName)
                    If sDiskspace <> "" Then
                        ' Two answers are joined with "*". For example, drive "D" and "500" give
                        ' "D*500".
                        EventSettings += "*" + sDiskspace
                    Else
                        Me.Close()
                    End If
                Else
                    Me.Close()
                End If
            End If

            If (cmbEvent.SelectedIndex = 7 Or cmbEvent.SelectedIndex = 8) Then
                Dim sServiceName As String = InputBox("Give name of service:", My.Application.Info.ProductName)
                If sServiceName <> "" Then
                    EventSettings = sServiceName
                Else
                    Me.Close()
                End If
            End If

            If (cmbEvent.SelectedIndex = 9 Or cmbEvent.SelectedIndex = 10) Then
                Dim sProcessname As String = InputBox("Give name of process:", My.Application.Info.ProductName)
                If sProcessname <> "" Then
                    EventSettings = sProcessname
                Else
                    Me.Close()
                End If
            End If

            If (cmbEvent.SelectedIndex = 13 Or cmbEvent.SelectedIndex = 14) Then
                Dim sTreshold As String = InputBox("Give CPU usage treshold:", My.Application.Info.ProductName)
                If sTreshold <> "" Then
                    EventSettings = sTreshold
                Else
                    Me.Close()
                End If
            End If

        End If

        ' This check and the one for index 19 sit outside the Text test, so they run whatever the
        ' combo text is.
        If (cmbEvent.SelectedIndex = 15 Or cmbEvent.SelectedIndex = 16 Or cmbEvent.SelectedIndex = 17 Or cmbEvent.SelectedIndex = 18) Then
            Dim sMpIP As String = InputBox("Give server IP:", My.Application.Info.ProductName)
            If sMpIP <> "" Then
                EventSettings = sMpIP

                Dim sCardID As String = InputBox("Give card ID:", My.Application.Info.ProductName)
                If sCardID <> "" Then
                    ' Server IP and card ID are stored as "IP*cardID", the same two-part shape as
                    ' the disk-space events.
                    EventSettings += "*" + sCardID
                Else
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If

        ' Index 19 needs only the server IP, with no card ID.
        If (cmbEvent.SelectedIndex = 19) Then
            Dim sMpIP As String = InputBox("Give server IP:", My.Application.Info.ProductName)
            If sMpIP <> "" Then
                EventSettings = sMpIP
            Else
                Me.Close()
            End If
        End If

    End Sub
End Class
End Namespace
