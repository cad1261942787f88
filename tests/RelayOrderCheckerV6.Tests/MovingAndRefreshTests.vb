Imports System.Drawing

Public Class MovingAndRefreshTests
    <Fact>
    Public Sub ClickingAnEventArrowKeysAndLaneMovesLoadLanesAndSwimmers()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       ' ClickCell takes the column before the row: cell (2, 3) selects row 3 of
                       ' the event list and loads its three lanes into DGVDetail.
                       ClickCell(main.DGV, 2, 3)
                       Assert.Equal(3, main.DGV.SelectedRows(0).Index)
                       Assert.Equal({"1-0", "1-1", "1-9"}, Column(main.DGVDetail, "Lane"))
                       ' Left moves the event selection up one row, and DGVDetail reloads with the
                       ' lanes of that event.
                       PressKey(main, Keys.Left)
                       Assert.Equal(2, main.DGV.SelectedRows(0).Index)
                       Assert.Equal({"1-4"}, Column(main.DGVDetail, "Lane"))
                       ' Three more presses reach row 0; until a lane is chosen, DGVMember lists
                       ' no swimmers.
                       PressKey(main, Keys.Left)
                       PressKey(main, Keys.Left)
                       PressKey(main, Keys.Left)
                       Assert.Equal(0, main.DGV.SelectedRows(0).Index)
                       Assert.Empty(Column(main.DGVMember, "Name"))
                       ' Down moves to lane row 1 of this event, whose four legs and swimmers then
                       ' fill DGVMember.
                       PressKey(main.DGVDetail, Keys.Down)
                       Assert.Equal(1, main.DGVDetail.CurrentCell.RowIndex)
                       Assert.Equal({"第１泳者", "第２泳者", "第３泳者", "第４泳者"}, Column(main.DGVMember, "Order"))
                       Assert.Equal({"山田　一郎", "鈴木　二郎", "佐藤　三郎", "田中　四郎"}, Column(main.DGVMember, "Name"))
                       PressKey(main.DGVDetail, Keys.Down)
                       ' Row 2 brings no names, so the member list empties rather than keeping row
                       ' 1's swimmers.
                       Assert.Empty(Column(main.DGVMember, "Name"))
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub RefreshButtonAndTheTimerAfter59SecondsShowChangesMadeMeanwhile()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       ' Legs 2 to 4 of 水路 3 in event 11 are written straight to the database, so
                       ' the form sees them only after a refresh.
                       Sql("UPDATE 記録 SET 第２泳者 = 1002, 第３泳者 = 1003, 第４泳者 = 1004 WHERE 競技番号 = 11 AND 水路 = 3")
                       main.BtnReFlesh.PerformClick()
                       ' Rest shows two counts, each right-aligned to three places; 水路 3 now
                       ' counts, giving 2 of 3, and its row (index 2) turns LightGreen.
                       Assert.Equal("  2/  3", main.DGV.Rows(0).Cells("Rest").Value)
                       Assert.Equal(Color.LightGreen, main.DGVDetail.Rows(2).DefaultCellStyle.BackColor)

                       Assert.True(main.RelayRefleshTimer.Enabled)
                       ' 59000 ms is the 59 seconds of the test name.
                       Assert.Equal(59000, main.RelayRefleshTimer.Interval)
                       ' Marking 水路 5 withdrawn drops it from the total: after the tick Rest reads
                       ' 2 of 2, and DGVDetail is left empty.
                       Sql("UPDATE 記録 SET 事由入力ステータス = 1 WHERE 競技番号 = 11 AND 水路 = 5")
                       Tick(main.RelayRefleshTimer)
                       Assert.Equal("  2/  2", main.DGV.Rows(0).Cells("Rest").Value)
                       Assert.Equal(0, main.DGVDetail.Rows.Count)
                       ' The next key press brings the event and its lanes back.
                       PressKey(main, Keys.Right)
                       ' The key does not move the selection: the event stays at row 0, and all
                       ' five lanes return.
                       Assert.Equal(0, main.DGV.SelectedRows(0).Index)
                       Assert.Equal(5, main.DGVDetail.Rows.Count)
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub TimerTicksWithoutKeysKeepTheChosenEventAndEventsWithoutLanesDoNotStopTheWindow()
        ResetDatabase()
        ' Deleting the records of 競技番号 14 empties the event at row 2.
        Sql("DELETE FROM 記録 WHERE 大会番号 = 1 AND 競技番号 = 14")
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       ClickCell(main.DGV, 2, 3)
                       PressKey(main.DGVDetail, Keys.Down)
                       Tick(main.RelayRefleshTimer)
                       Tick(main.RelayRefleshTimer)
                       ' After two ticks, the first Right key restores the chosen event and lane
                       ' instead of moving on, so row 3 and lane row 1 are still selected.
                       PressKey(main, Keys.Right)
                       Assert.Equal(3, main.DGV.SelectedRows(0).Index)
                       Assert.Equal(1, main.DGVDetail.SelectedRows(0).Index)
                       ' No.13 has no lanes: the timer, the key after it and Enter leave it shown.
                       PressKey(main, Keys.Left)
                       Assert.Equal(0, main.DGVDetail.Rows.Count)
                       Tick(main.RelayRefleshTimer)
                       PressKey(main, Keys.Right)
                       ' Enter on an empty DGVDetail opens nothing and leaves row 2 selected.
                       PressKey(main.DGVDetail, Keys.Enter)
                       Assert.Equal(2, main.DGV.SelectedRows(0).Index)
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub MeetWithoutRelayEventsOpensWithAnEmptyListThatRefreshAndKeysKeep()
        ResetDatabase()
        ' Meet 2 loses all its program rows, so its event list starts empty.
        Sql("DELETE FROM プログラム WHERE 大会番号 = 2")
        OnUiThread(Sub()
                       Dim main = OpenMainForm(2)
                       Assert.Equal("サンプル記録会", main.lbl大会名.Text)
                       main.BtnReFlesh.PerformClick()
                       PressKey(main, Keys.Right)
                       Tick(main.RelayRefleshTimer)
                       PressKey(main.DGVDetail, Keys.Enter)
                       ' Refresh, a key, a tick and Enter all run on zero events without stopping
                       ' the window, and the list stays empty.
                       Assert.Equal(0, main.DGV.Rows.Count)
                       main.Close()
                   End Sub)
    End Sub
End Class
