Imports System.Drawing

Public Class MeetListTests
    <Fact>
    Public Sub ListsMeetsAboveZeroWithPeriodsAndDoubleClickChoosesOne()
        ResetDatabase()
        OnUiThread(Sub()
                       Using list As New Main_SelectTaikai
                           ' The handler is registered before ShowDialog, which blocks until the
                           ' list closes, so the checks and the choice must run from inside it
                           ' while the list is open as Main_SelectTaikai.
                           WhenShown("Main_SelectTaikai", Sub(f)
                                                              Dim grid = list.dgvTaikai
                                                              ' Column 0 holds the meet numbers, and only 1 and 2
                                                              ' are listed, in that order.
                                                              Assert.Equal({"1", "2"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString()))
                                                              ' A meet held over two days shows its first and last
                                                              ' dates joined by ～, while the one-day meet in row 1
                                                              ' shows a single date.
                                                              Assert.Equal("2027/05/03～2027/05/04", grid.Rows(0).Cells(2).Value)
                                                              Assert.Equal("2027/07/20", grid.Rows(1).Cells(2).Value)
                                                              grid.CurrentCell = grid.Rows(1).Cells(1)
                                                              ' OnMouseDoubleClick is protected on Control, so it
                                                              ' is reached by reflection; the double-click picks
                                                              ' the current row set just above, row 1, which holds
                                                              ' meet 2.
                                                              GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 2, 10, 30, 0)})
                                                          End Sub)
                           Assert.Equal(DialogResult.OK, list.ShowDialog())
                           ' TaikaiNo carries the chosen meet number out of the closed dialog.
                           Assert.Equal(2, list.TaikaiNo)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub EndingWithoutChoiceGivesNoMeet()
        ResetDatabase()
        OnUiThread(Sub()
                       Using list As New Main_SelectTaikai
                           ' Button1 ends the list without a choice, so the result is not OK and
                           ' TaikaiNo keeps its 0.
                           WhenShown("Main_SelectTaikai", Sub(f) list.Button1.PerformClick())
                           Assert.NotEqual(DialogResult.OK, list.ShowDialog())
                           Assert.Equal(0, list.TaikaiNo)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub SavedServerThatDoesNotAnswerOpensServerSelectionAndListLoadsAfterIt()
        ResetDatabase()
        ' The saved server name cannot answer, so loading the list opens Main_ServerSelect before
        ' the list itself appears.
        Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername = "nosuchserver\SQLEXPRESS"
        OnUiThread(Sub()
                       Using list As New Main_SelectTaikai
                           WhenShown("Main_ServerSelect", Sub(f)
                                                              Dim dialog = CType(f, Main_ServerSelect)
                                                              ' OrangeRed in the message box marks the failed
                                                              ' connection to the saved name.
                                                              Assert.Equal(Color.OrangeRed, dialog.tbxMessage.BackColor)
                                                              dialog.TbxServerName.Text = "localhost"
                                                              ' Button2 finishes the selection once the check
                                                              ' against localhost has succeeded, and the list then
                                                              ' goes on loading.
                                                              dialog.CheckServerConnection.PerformClick()
                                                              dialog.Button2.PerformClick()
                                                          End Sub)
                           WhenShown("Main_SelectTaikai", Sub(f) list.Button1.PerformClick())
                           list.ShowDialog()
                           ' Two rows show the meets were read through the server chosen in the
                           ' dialog.
                           Assert.Equal(2, list.dgvTaikai.Rows.Count)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub ClosingServerSelectionWithoutAWorkingServerLeavesTheListOpenAndEmpty()
        ResetDatabase()
        Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername = "nosuchserver\SQLEXPRESS"
        Dim listShown = False
        OnUiThread(Sub()
                       Using list As New Main_SelectTaikai
                           ' Closing the dialog leaves no working server, yet the list still
                           ' opens, with no rows.
                           WhenShown("Main_ServerSelect", Sub(f) f.Close())
                           WhenShown("Main_SelectTaikai", Sub(f)
                                                              listShown = True
                                                              Assert.Equal(0, list.dgvTaikai.Rows.Count)
                                                              list.Button1.PerformClick()
                                                          End Sub)
                           list.ShowDialog()
                       End Using
                   End Sub)
        ' Checked after the UI thread returns, so it proves the list was shown at all.
        Assert.True(listShown)
    End Sub
End Class
