''' <summary>
''' Drives the main window's withdraw, help and end buttons against the reset database, answering
''' each message box through AnswerMessageBox before the action that raises it and keeping the texts
''' in order; Marks reads a lane's withdrawal columns back for comparison.
''' </summary>
Public Class WithdrawalHelpAndExitTests
    ''' <summary>
    ''' Joins 事由入力ステータス, both marks and 事由表示 with commas; "0,,,0" is a lane that is not withdrawn.
    ''' </summary>
    Private Shared Function Marks(kyogi As Integer, lane As Integer) As String
        Return Sql($"SELECT 事由入力ステータス || ',' || 棄権印刷マーク || ',' || 棄権電光マーク || ',' || 事由表示 FROM 記録 WHERE 大会番号 = 1 AND 競技番号 = {kyogi} AND 水路 = {lane}")
    End Function

    <Fact>
    Public Sub DoubleClickOnReasonWithdrawsAndReinstatesAfterConfirmation()
        ResetDatabase()
        Dim messages As New List(Of String)
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       ' The event shown as No.14 is stored as 競技番号 13.
                       ClickCell(main.DGV, 2, 3)
                       AnswerMessageBox(DialogResult.OK, messages)
                       ' Cell (2, 1) is the reason column of lane row 1, which is 水路 2; OK
                       ' confirms the withdrawal, and Rest's total drops from 3 to 2.
                       DoubleClickCell(main.DGVDetail, 2, 1)
                       Assert.Equal("  1/  2", main.DGV.Rows(3).Cells("Rest").Value)
                       Assert.Equal("棄権", main.DGVDetail.Rows(1).Cells("Kiken").Value)
                       Assert.Equal("1,棄権,DNS,7", Marks(13, 2))
                       AnswerMessageBox(DialogResult.OK, messages)
                       ' The same double-click on a withdrawn lane asks to reinstate it and brings
                       ' the total back to 3.
                       DoubleClickCell(main.DGVDetail, 2, 1)
                       Assert.Equal("  1/  3", main.DGV.Rows(3).Cells("Rest").Value)
                       ' A team running open gets its own 事由表示; cancelling changes nothing.
                       PressKey(main, Keys.Left) : PressKey(main, Keys.Left) : PressKey(main, Keys.Left)
                       AnswerMessageBox(DialogResult.OK, messages)
                       ' Row 4 of event 11 is the open team in 水路 5; the Cancel below is for row
                       ' 2, 水路 3, which stays as it was.
                       DoubleClickCell(main.DGVDetail, 2, 4)
                       AnswerMessageBox(DialogResult.Cancel, messages)
                       DoubleClickCell(main.DGVDetail, 2, 2)
                       ' Only 水路 5 was withdrawn, so Rest shows 1 of 2.
                       Assert.Equal("  1/  2", main.DGV.Rows(0).Cells("Rest").Value)
                       main.Close()
                   End Sub)
        Assert.Equal({"「サンプルＳＣ　Ａ」を棄権にしますか？", "「サンプルＳＣ　Ａ」の棄権を解除しますか？", "「例示クラブ　ＯＰ」を棄権にしますか？", "「サンプルＳＣ　Ｂ」を棄権にしますか？"}, messages)
        ' Reinstating returns every mark to its starting value.
        Assert.Equal("0,,,0", Marks(13, 2))
        Assert.Equal("1,棄権,DNS,13", Marks(11, 5))
        Assert.Equal("0,,,0", Marks(11, 3))
    End Sub

    <Fact>
    Public Sub HelpButtonOpensTheAttentionDialog()
        ResetDatabase()
        Dim shown = False
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       WhenShown("Attention", Sub(help)
                                                  shown = True
                                                  CType(help, Attention).Button1.PerformClick()
                                              End Sub)
                       main.Button2.PerformClick()
                       main.Close()
                   End Sub)
        Assert.True(shown)
    End Sub

    <Fact>
    Public Sub EndButtonClosesTheMainWindow()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       main.Button1.PerformClick()
                       Assert.True(main.IsDisposed)
                   End Sub)
    End Sub
End Class
