/*
 * Handles mouse, header and context-menu events for an Xceed DataGridControl whose cells show
 * MainWindow.SCRC, a grid of RGB byte triples indexed as SCRC[row][column]. A left press,
 * MouseEnter and left release work as one gesture through the static flags CellLMBD and CellDRAW
 * and the anchor fields. In EDIT mode the gesture drags out a rectangular selection, and in DRAW
 * mode it paints VM.FillWith into each cell it passes. Header menus insert or delete columns and
 * rows, and Copy, Paste and Clear act on the bounding box of the selected cell ranges. Each change
 * to SCRC is also passed to VidTBComAdd as a command object that holds the row and column indices,
 * and where the data is replaced, the old and new values.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;
using Xceed.Wpf.DataGrid;

namespace LEDController
{
    public partial class UIDataTable : ResourceDictionary
    {
        /// <summary>
        /// True between an EDIT-mode plain press and the next button-up or double-click, and
        /// MouseEnter extends the selection only while it is set. A Shift-extend press does not set
        /// it, so no drag follows a Shift-click.
        /// </summary>
        public static bool CellLMBD = false;
        /// <summary>
        /// True while DRAW-mode painting is under way. MouseEnter paints each cell entered while it
        /// is set. It is cleared on button-up or double-click, or at once if the press lands on the
        /// last column.
        /// </summary>
        public static bool CellDRAW = false;

        /// <summary>
        /// ByteMinMax returns these fixed bounds, not its min and max arguments, when it clamps a
        /// value.
        /// </summary>
        private static readonly byte bmin = 0;
        private static readonly byte bmax = 255;
        /// <summary>
        /// Anchor of an EDIT-mode drag, set on the press. MouseEnter builds each new rectangle
        /// between this cell and the cell under the pointer.
        /// </summary>
        public static Cell FromCell;
        public static int FromColInd;
        public static int FromRowInd;

        /// <summary>
        /// Values at or below min map to bmin (0), values at or above max map to bmax (255), and
        /// all others pass through unchanged. For example, with min 10 and max 200, 5 gives 0, 150
        /// gives 150 and 220 gives 255.
        /// </summary>
        public static byte ByteMinMax(byte min, byte max, byte val)
        {
            if (val <= min)
            {
                return bmin;
            }
            if (val >= max)
            {
                return bmax;
            }
            return val;
        }

        /// <summary>
        /// Selecting the whole text on focus means typed input replaces the old content instead of
        /// being inserted into it.
        /// </summary>
        private void tb_GotFocus(object sender, RoutedEventArgs e)
        {
            var temp_sender = sender as TextBox;
            if (temp_sender != null) { temp_sender.SelectAll(); }
        }

        private void DataCell_MouseLeftButtonDown(object sender, MouseEventArgs e)
        {
            // Presses are ignored while MouseEvBlock is set or while either up-down control holds
            // keyboard focus, so they neither change the selection nor paint.
            if (MainWindow.MouseEvBlock || MainWindow.MV.FrUpDwn.IsKeyboardFocusWithin || MainWindow.MV.ChUpDwn.IsKeyboardFocusWithin)
            {
                return;
            }
            
            var temp_sender = sender as Cell;
            if (temp_sender != null)
            {
                // CurCellNom is 1-based, while ParentColumn.Index is 0-based.
                MainWindow.MV.VM.CurCellNom = temp_sender.ParentColumn.Index + 1;

                switch (MainWindow.MV.VM.TBMode)
                {
                    case TBEditingMode.EDIT:
                        var tempdtgc = DataGridControl.GetParentDataGridControl(temp_sender);
                        // A Shift-click with exactly one existing range builds the rectangle
                        // between that range's start corner and the clicked cell. For example, a
                        // range starting at row 2, column 5 and a click on row 7, column 3 gives
                        // rows 2..7 and columns 3..5.
                        if (Keyboard.Modifiers == ModifierKeys.Shift && tempdtgc.SelectedCellRanges.Count == 1)
                        {
                            var ffcol = tempdtgc.SelectedCellRanges[0].ColumnRange.StartIndex;
                            var ffrow = tempdtgc.SelectedCellRanges[0].ItemRange.StartIndex;
                            var toCor = temp_sender.ParentColumn.Index;
                            var toRor = DataGridVirtualizingPanel.GetItemIndex(temp_sender.ParentRow);
                            var fstatCor = System.Math.Min(toCor, ffcol);
                            var fstatRor = System.Math.Min(toRor, ffrow);
                            var fendCor = System.Math.Max(toCor, ffcol);
                            var fendRor = System.Math.Max(toRor, ffrow);
                            tempdtgc.SelectedCellRanges.Clear();
                            tempdtgc.SelectedCellRanges.Add(new SelectionCellRange(fstatRor, fstatCor, fendRor, fendCor));
                        }
                        else
                        {
                            // A plain press selects just this cell and records it as the anchor
                            // for a drag.
                            tempdtgc.SelectedCellRanges.Clear();
                            var rowInd = DataGridVirtualizingPanel.GetItemIndex(temp_sender.ParentRow);
                            tempdtgc.SelectedCellRanges.Add(new SelectionCellRange(rowInd, temp_sender.ParentColumn.Index));

                            CellLMBD = true;
                            FromCell = temp_sender;
                            FromColInd = temp_sender.ParentColumn.Index;
                            FromRowInd = rowInd;

                            // SubTree capture keeps mouse input routed to the grid and its cells
                            // while the button is held, so MouseEnter and the button-up still
                            // reach the cells.
                            Mouse.Capture(tempdtgc, CaptureMode.SubTree);
                            FromCell.BringIntoView();
                        }
                        break;

                    case TBEditingMode.DRAW:
                        var tCellRowInd = DataGridVirtualizingPanel.GetItemIndex(temp_sender.ParentRow);
                        var tempDtgr = DataGridControl.GetParentDataGridControl(temp_sender);
                        tempDtgr.SelectedCellRanges.Clear();
                        // The command is added before the write, so the value it reads from SCRC
                        // is still the old one.
                        CtrlZX.CtrlZXObj.VidTBComAdd(
                            CommandType.TB,
                            new CommandTBChangeCellVal(tCellRowInd, temp_sender.ParentColumn.Index, MainWindow.SCRC[tCellRowInd][temp_sender.ParentColumn.Index], MainWindow.MV.VM.FillWith)
                        );
                        MainWindow.SCRC[tCellRowInd][temp_sender.ParentColumn.Index] = MainWindow.MV.VM.FillWith;
                        CellDRAW = true;

                        // The press is on the last column when the column count equals index + 1,
                        // for example a press in column 9 of 10. In that case a new column is
                        // appended and recorded, painting stops at once and the mouse is not
                        // captured.
                        bool isFinCell = MainWindow.SCRC.innerDic.Count == temp_sender.ParentColumn.Index + 1;

                        if (isFinCell)
                        {
                            CellDRAW = false;
                            MainWindow.MV.VM.AddFrameAtPos(MainWindow.SCRC.innerDic.Count);
                            CtrlZX.CtrlZXObj.VidTBComAdd(
                                CommandType.TB,
                                new CommandTBAddColsAt(MainWindow.SCRC.innerDic.Count - 1)
                            );
                            // GetVisualChild only follows each element's first child. The scroll
                            // is queued at background priority so it runs after the grid has
                            // handled the added column.
                            var scrollViewer = GetVisualChild<ScrollViewer>(tempDtgr);
                            if (scrollViewer != null) 
                            { Dispatcher.CurrentDispatcher.BeginInvoke(new System.Action(() => { scrollViewer.ScrollToRightEnd(); }), DispatcherPriority.Background); }
                        }
                        if (!isFinCell)
                        {
                            Mouse.Capture(tempDtgr, CaptureMode.SubTree);
                        }
                        // Marking the event handled keeps the grid's own press handling, such as
                        // its selection, from acting on this painting press.
                        e.Handled = true;
                        break;
                }
            }
        }

        /// <summary>
        /// Button-up ends whichever gesture is active and releases the grid's mouse capture. The
        /// flags are cleared at the end in every case, even if the sender is not a DataCell.
        /// </summary>
        private void DataCell_MouseLeftButtonUp(object sender, MouseEventArgs e)
        {
            if (CellLMBD && !MainWindow.MouseEvBlock)
            {
                CellLMBD = false;
                var sendercell = sender as DataCell;
                if (sendercell == null) {return;}
                var tempdtgc = DataGridControl.GetParentDataGridControl(sendercell);
                tempdtgc.ReleaseMouseCapture();
            } else
            if (CellDRAW)
            {
                var sendercell = sender as DataCell;
                if (sendercell == null) { return; }
                CellDRAW = false;
                var tempdtgc = DataGridControl.GetParentDataGridControl(sendercell);
                tempdtgc.ReleaseMouseCapture();
            }
            CellLMBD = false;
            CellDRAW = false;
        }

        private void DataCell_MouseEnter(object sender, MouseEventArgs e)
        {
            // During an EDIT-mode drag, the selection is rebuilt as the rectangle between the
            // anchor and the entered cell. A neighbouring cell is then brought into view so the
            // grid scrolls ahead of the pointer.
            if (CellLMBD && FromCell != null && !MainWindow.MouseEvBlock)
            {
                var temp_sender = sender as DataCell;
                var tempdtgc = DataGridControl.GetParentDataGridControl(temp_sender);
                var toCor = temp_sender.ParentColumn.Index;
                var toRor = DataGridVirtualizingPanel.GetItemIndex(temp_sender.ParentRow);
                var statCor = System.Math.Min(toCor, FromColInd);
                var statRor = System.Math.Min(toRor, FromRowInd);
                var endCor = System.Math.Max(toCor, FromColInd);
                var endRor = System.Math.Max(toRor, FromRowInd);

                // The width of the previous selection, compared with the new width, tells whether
                // the drag is growing or shrinking the selection.
                var lenSelection = 0;
                if (tempdtgc.SelectedCellRanges.Count > 0)
                    lenSelection = tempdtgc.SelectedCellRanges[0].ColumnRange.Length;

                tempdtgc.SelectedCellRanges.Clear();
                tempdtgc.SelectedCellRanges.Add(new SelectionCellRange(statRor, statCor, endRor, endCor));

                // isAS is 1 when the pointer is to the right of the anchor column. It stays 0 on
                // the anchor column itself.
                byte isAS = 0;
                var newInd = 0;
                if (toCor > FromColInd)
                {
                    isAS = 1;
                }

                var offsetC = toCor;
                var offsetR = toRor;

                // Picks the column to scroll toward. For a leftward drag, if the selection grew
                // and the pointer is not at column 0, it scrolls one column left. For example,
                // with the anchor at column 5, an old width of 3 and the pointer entering column
                // 2, the new width is 4, so it scrolls to column 1. Otherwise it scrolls one
                // column right if such a column exists. A rightward drag prefers one column right
                // unless the selection shrank or the pointer is on the last column.
                switch (isAS)
                {
                    case 0:
                        if (lenSelection < endCor - statCor + 1  && toCor != 0) { newInd = -1; }
                        else if (MainWindow.SCRC.innerDic.Count > toCor + 1) { newInd = +1; }
                        break;
                    case 1:
                        if (MainWindow.SCRC.innerDic.Count > toCor + 1 && lenSelection <= endCor - statCor + 1) { newInd = +1; }
                        else if (toCor != 0) { newInd = -1; }
                        break;
                }
                offsetC += newInd;
                // The row container comes from the item at the pointer's row index. BringIntoView
                // is queued at background priority instead of being called directly.
                var specRow = tempdtgc.GetContainerFromItem(tempdtgc.Items[offsetR]) as Row;
                var Cell = specRow.Cells[offsetC] as DataCell;
                Cell.Dispatcher.BeginInvoke(
                    new System.Action(() => { Cell.BringIntoView(); }),
                    DispatcherPriority.Background
                );
            }
            else if (CellDRAW && !MainWindow.MouseEvBlock)
            {
                // While painting, each entered cell is recorded and then overwritten with
                // FillWith, the same way as on the press. The selection is cleared so that no
                // highlight covers the painted cells.
                var temp_sender = sender as DataCell;
                var tempdtgr = DataGridControl.GetParentDataGridControl(temp_sender);
                tempdtgr.SelectedCellRanges.Clear();
                var CellRowInd = DataGridVirtualizingPanel.GetItemIndex(temp_sender.ParentRow);
                CtrlZX.CtrlZXObj.VidTBComAdd(
                    CommandType.TB,
                    new CommandTBChangeCellVal(CellRowInd, temp_sender.ParentColumn.Index, MainWindow.SCRC[CellRowInd][temp_sender.ParentColumn.Index], MainWindow.MV.VM.FillWith)
                );
                MainWindow.SCRC[CellRowInd][temp_sender.ParentColumn.Index] = MainWindow.MV.VM.FillWith;
            }
        }

        private void DataCell_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            // Double-click starts in-cell editing and stores the edited cell's column and row in
            // MainWindow. It releases capture and clears both flags so the preceding press does
            // not keep dragging or painting.
            if (sender is DataCell)
            {
                var temp_sender = sender as DataCell;
                if (temp_sender != null)
                {
                    var tempdtgc = DataGridControl.GetParentDataGridControl(temp_sender);
                    tempdtgc.NavigationBehavior = NavigationBehavior.RowOnly;
                    temp_sender.Focus();
                    temp_sender.BeginEdit();

                    var rowInd = DataGridVirtualizingPanel.GetItemIndex(temp_sender.ParentRow);

                    MainWindow.CellEditInCol = temp_sender.ParentColumn.Index;
                    MainWindow.CellEditInRow = rowInd;
                    tempdtgc.ReleaseMouseCapture();
                }
                CellLMBD = false;
                CellDRAW = false;
                e.Handled = true;
            }
        }

        /// <summary>
        /// Walks up from the object itself, which is returned if it is already a T. Returns null if
        /// no ancestor is a T or if the argument is not a DependencyObject.
        /// </summary>
        public static T GetVisualParent<T>(object childObject) where T : System.Windows.Media.Visual
        {
            var child = childObject as DependencyObject;
            while ((child != null) && !(child is T))
            {
                child = VisualTreeHelper.GetParent(child);
            }
            return child as T;
        }

        /// <summary>
        /// Descends only through child index 0 at each level, so it finds a T only when that T lies
        /// on the first-child chain.
        /// </summary>
        public static T GetVisualChild<T>(object parentObject) where T : System.Windows.Media.Visual
        {
            var parent = parentObject as DependencyObject;
            while ((parent != null) && !(parent is T))
            {
                parent = VisualTreeHelper.GetChild(parent, 0);
            }
            return parent as T;
        }

        private void ColHeaderClick(object sender, RoutedEventArgs e)
        {
            // Opens the timing dialog for the clicked column. count is the number of columns from
            // this one to the end, for example 8 when column 4 of 12 is clicked, and it caps the
            // dialog's frame count through fMax.
            if (!(sender is Button)) { return; }
            var ColInd = ((sender as Button).TemplatedParent as ColumnManagerCell).ParentColumn.Index;
            var TimingsVal = MainWindow.MV.VM.Timings[ColInd];
            var count = MainWindow.SCRC.innerDic.Count - ColInd;
            var Tw = new TimingWnd {Owner = MainWindow.MV, fCount = {Value = 1}} ;
            Tw.Valt = Tw.Val = TimingsVal;
            Tw.fMax = count;
            Tw.ShowDialog();
            var allTiming = Tw.all;
            // A null frame count is treated as 1.
            var countTiming = Tw.fCount.Value ?? 1;
            var curVal = Tw.Val;
            // Timings is written only if the value changed, "all" was chosen or more than one
            // frame was requested. It then covers either every remaining column or fCount columns
            // starting at this one. Convert.ToByte throws if the value does not fit in a byte.
            if (curVal != TimingsVal || allTiming || countTiming != 1)
            {
                var v = allTiming ? count : countTiming;
                for (var i = 0; i < v; i++)
                { MainWindow.MV.VM.Timings[ColInd + i] = System.Convert.ToByte(curVal); }
                // The change notification is raised once for the whole batch of writes.
                MainWindow.MV.VM.OnPropertyChanged("Timings");
            }
            e.Handled = true;
        }

        private void ColHeaderClickFr(object sender, RoutedEventArgs e)
        {
            // Opens the button's context menu below it, with the view model in its Tag.
            if(!(sender is Button)) { return; }
            (sender as Button).ContextMenu.Tag = MainWindow.MV.VM;
            (sender as Button).ContextMenu.PlacementTarget = sender as Button;
            (sender as Button).ContextMenu.Placement = System.Windows.Controls.Primitives.PlacementMode.Bottom;
            (sender as Button).ContextMenu.IsOpen = true;
            e.Handled = true;
        }

        private void ColHeader_Menu_Add_Copy_After_Click(object sender, RoutedEventArgs e)
        {
            if (!(sender is MenuItem)) { return; }

            // Every column insert or delete handler here sets BlockFrameCh before making the
            // change.
            CtrlZX.BlockFrameCh = true;

            var ind = ((sender as MenuItem).TemplatedParent as ColumnManagerCell).ParentColumn.Index;

            var ColValues = new List<System.Tuple<byte, byte, byte>>();
            
            // The column is copied row by row now, because the insertion runs later on the
            // dispatcher, after this handler has returned.
            for (var i = 0; i < MainWindow.SCRC.Count; i++)
            { ColValues.Add(MainWindow.SCRC[i][ind]); }

            // The new column goes in at ind + 1 and is filled from the copy. The command below is
            // added right away, before this deferred insertion runs.
            Dispatcher.CurrentDispatcher.BeginInvoke(new System.Action(() =>
            {
                MainWindow.MV.VM.AddFrameAtPos(ind + 1);
                for (var i = 0; i < MainWindow.SCRC.Count; i++)
                {
                    MainWindow.SCRC[i][ind + 1] = ColValues[i];
                }
            }), DispatcherPriority.Background);
            CtrlZX.CtrlZXObj.VidTBComAdd(
                CommandType.TB,
                new CommandTBAddCopyColAt(ind + 1, ColValues, MainWindow.SCRC.Count)
            );
            e.Handled = true;
        }

        private void ColHeader_Menu_Add_After_Click(object sender, RoutedEventArgs e)
        {
            if (!(sender is MenuItem)) { return; }

            CtrlZX.BlockFrameCh = true;

            var tempctmc = (sender as MenuItem).TemplatedParent as ColumnManagerCell;
            var dtgcc = tempctmc.ParentColumn;
            // Inserts an empty column right after the clicked one, deferred to background
            // priority, while the command is recorded immediately.
            Dispatcher.CurrentDispatcher.BeginInvoke(new System.Action(() => { MainWindow.MV.VM.AddFrameAtPos(dtgcc.Index + 1); }), DispatcherPriority.Background);
            CtrlZX.CtrlZXObj.VidTBComAdd(
                CommandType.TB,
                new CommandTBAddColsAt(dtgcc.Index + 1)
            );
            e.Handled = true;
        }

        private void ColHeader_Menu_Add_Before_Click(object sender, RoutedEventArgs e)
        {
            if (!(sender is MenuItem)) { return; }

            CtrlZX.BlockFrameCh = true;

            var tempctmc = (sender as MenuItem).TemplatedParent as ColumnManagerCell;
            var dtgcc = tempctmc.ParentColumn;
            // Inserting at the clicked index itself puts the new column before it and shifts the
            // clicked column right by one.
            Dispatcher.CurrentDispatcher.BeginInvoke(new System.Action(() => { MainWindow.MV.VM.AddFrameAtPos(dtgcc.Index); }), DispatcherPriority.Background);
            CtrlZX.CtrlZXObj.VidTBComAdd(
                CommandType.TB,
                new CommandTBAddColsAt(dtgcc.Index)
            );
            e.Handled = true;
        }
        
        private void ColHeader_Menu_DeleteFr_Click(object sender, RoutedEventArgs e)
        {
            if (!(sender is MenuItem)) { return; }
            
            CtrlZX.BlockFrameCh = true;

            var tempctmc = (sender as MenuItem).TemplatedParent as ColumnManagerCell;
            var dtgcc = tempctmc.ParentColumn;

            // The column's value in every row is captured and the command is recorded before the
            // deferred deletion removes the column.
            var deleteValues = new List<System.Tuple<byte, byte, byte>>();
            var countDelFl = MainWindow.SCRC.Count;
            for (var i = 0; i < countDelFl; i++)
            { deleteValues.Add(MainWindow.SCRC[i][dtgcc.Index]); }

            CtrlZX.CtrlZXObj.VidTBComAdd(
                CommandType.TB,
                new CommandTBDeleteColsAt(dtgcc.Index, deleteValues, countDelFl)
            );

            Dispatcher.CurrentDispatcher.BeginInvoke(new System.Action(() =>
                {
                    MainWindow.MV.VM.DeleteFrameAtPos(dtgcc.Index);
                }), DispatcherPriority.Background);
            e.Handled = true;
        }

        private void RowHeader_Menu_Add_After_Click(object sender, RoutedEventArgs e)
        {
            if (!(sender is MenuItem)) { return; }

            // The row handlers set BlockFieldCh instead of BlockFrameCh, and they change the rows
            // immediately rather than through the dispatcher.
            CtrlZX.BlockFieldCh = true;

            var thistemplparent = (sender as MenuItem).Parent as ContextMenu;
            // The view model is read from the Tag that RowHeader_Click puts on the context menu,
            // and the row index comes from the menu's templated RowSelector.
            var dc = thistemplparent.Tag as ViewModelVideo;

            var temptemplparent = thistemplparent.TemplatedParent as RowSelector;
            var dtgrs = temptemplparent.ItemIndex;
            // Adds a row after the clicked row and records the same index in the command.
            dc.AddFieldAtPos(dtgrs + 1);
            CtrlZX.CtrlZXObj.VidTBComAdd(
                CommandType.TB,
                new CommandTBAddRowsAt(dtgrs + 1)
            );
            e.Handled = true;
        }

        private void RowHeader_Menu_Add_Before_Click(object sender, RoutedEventArgs e)
        {
            if (!(sender is MenuItem)) { return; }
            
            CtrlZX.BlockFieldCh = true;
            
            var thistemplparent = (sender as MenuItem).Parent as ContextMenu;
            var dc = thistemplparent.Tag as ViewModelVideo;

            var temptemplparent = thistemplparent.TemplatedParent as RowSelector;
            var dtgrs = temptemplparent.ItemIndex;
            // Adds a row at the clicked row's own index, so the new row goes before it.
            dc.AddFieldAtPos(dtgrs);
            CtrlZX.CtrlZXObj.VidTBComAdd(
                CommandType.TB,
                new CommandTBAddRowsAt(dtgrs)
            );
            e.Handled = true;
        }

        private void RowHeader_Menu_DeleteFi_Click(object sender, RoutedEventArgs e)
        {
            if (!(sender is MenuItem)) { return; }
            
            CtrlZX.BlockFieldCh = true;
            
            var thistemplparent = (sender as MenuItem).Parent as ContextMenu;
            var dc = thistemplparent.Tag as ViewModelVideo;

            var temptemplparent = thistemplparent.TemplatedParent as RowSelector;
            var dtgrs = temptemplparent.ItemIndex;

            // zeroBitTuple is used only in the Any test below.
            var zeroBitTuple = new System.Tuple<byte, byte, byte>(0, 0, 0);

            // __tmpValues stays null unless the Any test on the row's ItemArray succeeds.
            // Otherwise it receives the row's value in every column, since __tmpValuesCount is the
            // column count.
            List<System.Tuple<byte, byte, byte>> __tmpValues = null;
            var __tmpValuesCount = MainWindow.SCRC.innerDic.Count;

            if (MainWindow.SCRC[dtgrs].ItemArray.Any(o => o != zeroBitTuple))
            {
                __tmpValues = new List<System.Tuple<byte, byte, byte>>();
                for (var i = 0; i < __tmpValuesCount; i++)
                { __tmpValues.Add(MainWindow.SCRC[dtgrs][i]); }
            }
            
            // The command is recorded before DeleteFieldAtPos, so the captured values are read
            // while the row still exists.
            CtrlZX.CtrlZXObj.VidTBComAdd(
                CommandType.TB,
                new CommandTBDeleteRowsAt(dtgrs, __tmpValues, __tmpValuesCount)
            );
            
            dc.DeleteFieldAtPos(dtgrs);
            e.Handled = true;
        }

        private void RowHeader_Click(object sender, RoutedEventArgs e)
        {   
            (sender as Button).ContextMenu.Tag = MainWindow.MV.VM;
            (sender as Button).ContextMenu.PlacementTarget = sender as Button;
            (sender as Button).ContextMenu.Placement = System.Windows.Controls.Primitives.PlacementMode.Bottom;
            (sender as Button).ContextMenu.IsOpen = true;
            e.Handled = true;
        }

        private void Menu_Copy_Click(object sender, RoutedEventArgs e)
        {
            var item = sender as MenuItem;
            if (item != null)
            {
                var cont = item.Parent as ContextMenu;
                if (cont != null)
                {
                    // The menu's PlacementTarget is treated as a Border inside the grid, and the
                    // grid is found by walking up from it.
                    var par = cont.PlacementTarget;
                    var target = par as Border;
                    GetVisualParent<DataCell>(target);
                    var tempdtgc = GetVisualParent<DataGridControl>(target);
                    var selectedCells =  tempdtgc.SelectedCellRanges;
                    if (selectedCells.Count == 0) { return; }

                    // Copies the bounding box of all selected ranges, including cells lying
                    // between separate ranges. For example, ranges covering (row 1, columns 2..3)
                    // and (row 4, column 5) give rows 1..4 and columns 2..5, a 4×4 block.
                    var MinCol = selectedCells.Min(o => o.ColumnRange.StartIndex);
                    var MinRow = selectedCells.Min(o => o.ItemRange.StartIndex);
                    var MaxCol = selectedCells.Max(o => o.ColumnRange.EndIndex);
                    var MaxRow = selectedCells.Max(o => o.ItemRange.EndIndex);

                    var lenCol = MaxCol - MinCol + 1;
                    var lenRow = MaxRow - MinRow + 1;

                    // CopyArray is replaced with a list of rows, each holding new tuples built
                    // from the cell values.
                    MainWindow.MV.VM.CopyArray = new ObservableCollection<ObservableCollection<System.Tuple<byte, byte, byte>>>();

                    for (var i = 0; i < lenRow; i++)
                    {
                        var valCol = new ObservableCollection<System.Tuple<byte, byte, byte>>();
                        for (var j = 0; j < lenCol; j++)
                        {
                            var r = MainWindow.SCRC[MinRow + i][MinCol + j].Item1;
                            var g = MainWindow.SCRC[MinRow + i][MinCol + j].Item2;
                            var b = MainWindow.SCRC[MinRow + i][MinCol + j].Item3;
                            
                            valCol.Add(new System.Tuple<byte, byte, byte>(r, g, b));
                        }
                        MainWindow.MV.VM.CopyArray.Add(valCol);
                    }
                }
            }
        }

        private void Menu_Paste_Click(object sender, RoutedEventArgs e)
        {
            var item = sender as MenuItem;
            if (item != null)
            {
                var cont = item.Parent as ContextMenu;
                if (cont != null)
                {
                    var par = cont.PlacementTarget;
                    var target = par as Border;
                    GetVisualParent<DataCell>(target);
                    var tempdtgc = GetVisualParent<DataGridControl>(target);
                    var selectedCells = tempdtgc.SelectedCellRanges;
                    if (selectedCells.Count == 0) { return; }
                    // Nothing is pasted when CopyArray is empty. The block width is taken from its
                    // first row, since Copy builds rows of equal length.
                    if (MainWindow.MV.VM.CopyArray.Count > 0)
                    {
                        var lenCol = MainWindow.MV.VM.CopyArray[0].Count;
                        var lenRow = MainWindow.MV.VM.CopyArray.Count;

                        var MinCol = selectedCells.Min(o => o.ColumnRange.StartIndex);
                        var MinRow = selectedCells.Min(o => o.ItemRange.StartIndex);
                        var MaxCol = selectedCells.Max(o => o.ColumnRange.EndIndex);
                        var MaxRow = selectedCells.Max(o => o.ItemRange.EndIndex);

                        var selCol = MaxCol - MinCol + 1;
                        var selRow = MaxRow - MinRow + 1;

                        var selOffsetW = 0;
                        var selOffsetH = 0;

                        // With a multi-cell selection, the paste is clipped to the smaller of the
                        // selection and the copied block. With a single cell, the whole block is
                        // pasted from that cell, clipped at the grid's edges. For example, a 3-row
                        // by 4-column copy pasted at row 5, column 8 of a 10 by 10 grid gives 3
                        // rows by 2 columns.
                        if (MinCol != MaxCol || MinRow != MaxRow)
                        {
                            selOffsetW = System.Math.Min(selCol, lenCol);
                            selOffsetH = System.Math.Min(selRow, lenRow);
                        }
                        else
                        {
                            selOffsetW = System.Math.Min(MainWindow.SCRC.innerDic.Count - MinCol, lenCol);
                            selOffsetH = System.Math.Min(MainWindow.SCRC.Count - MinRow, lenRow);
                        }

                        // Old and new values are kept per cell so the command holds both states.
                        var beforeVal = new System.Tuple<byte, byte, byte>[selOffsetH, selOffsetW];
                        var afterVal = new System.Tuple<byte, byte, byte>[selOffsetH, selOffsetW];

                        for (var i = 0; i < selOffsetH; i++)
                        {
                            for (var j = 0; j < selOffsetW; j++)
                            {
                                beforeVal[i, j] = MainWindow.SCRC[MinRow + i][MinCol + j];
                                afterVal[i, j] = MainWindow.MV.VM.CopyArray[i][j];

                                MainWindow.SCRC[MinRow + i][MinCol + j] = MainWindow.MV.VM.CopyArray[i][j];
                            }
                        }

                        // The extents are passed as last-index offsets (width − 1, height − 1),
                        // the same convention Clear uses.
                        MainWindow.MV.CtrlZXController.VidTBComAdd(
                            CommandType.TB,
                            new CommandTBFillWith(
                                beforeVal, afterVal, 
                                MinRow, MinCol, 
                                selOffsetW - 1, selOffsetH - 1
                            )
                        );
                    }
                }
            }
        }
        
        /// <summary>
        /// Sets every cell in the bounding box of the selection to (0,0,0), first keeping the old
        /// values for the command.
        /// </summary>
        private void Menu_Clear_Click(object sender, RoutedEventArgs e)
        {
            var item = sender as MenuItem;
            if (item != null)
            {
                var cont = item.Parent as ContextMenu;
                if (cont != null)
                {
                    var par = cont.PlacementTarget;
                    var target = par as Border;
                    var tempdtgc = GetVisualParent<DataGridControl>(target);
                    var selectedCells = tempdtgc.SelectedCellRanges;
                    if (selectedCells.Count > 0)
                    {
                        var MinRow = selectedCells.Min(o => o.ItemRange.StartIndex);
                        var MinCol = selectedCells.Min(o => o.ColumnRange.StartIndex);
                        var MaxRow = selectedCells.Max(o => o.ItemRange.EndIndex);
                        var MaxCol = selectedCells.Max(o => o.ColumnRange.EndIndex);

                        var beforeVal = new System.Tuple<byte, byte, byte>[MaxRow - MinRow + 1, MaxCol - MinCol + 1];
                        var afterVal = new System.Tuple<byte, byte, byte>[MaxRow - MinRow + 1, MaxCol - MinCol + 1];

                        for (var i = 0; i <= (MaxRow - MinRow); i++)
                        {
                            for (var j = 0; j <= (MaxCol - MinCol); j++)
                            {
                                beforeVal[i, j] = MainWindow.SCRC[i + MinRow][j + MinCol];
                                afterVal[i, j] = new System.Tuple<byte, byte, byte>(0, 0, 0);
                            }
                        }
                        // The write goes column by column. The order does not change the result.
                        for (var j = MinCol; j <= MaxCol; j++)
                        {
                            for (var i = MinRow; i <= MaxRow; i++)
                            {
                                MainWindow.SCRC[i][j] = new System.Tuple<byte, byte, byte>(0, 0, 0);
                            }
                        }
                        // MaxCol − MinCol and MaxRow − MinRow are offsets to the last cell, not
                        // counts.
                        MainWindow.MV.CtrlZXController.VidTBComAdd(
                            CommandType.TB,
                            new CommandTBFillWith(beforeVal, afterVal, MinRow, MinCol, MaxCol - MinCol, MaxRow - MinRow)
                        );
                    }
                }
            }
        }
    }
}
