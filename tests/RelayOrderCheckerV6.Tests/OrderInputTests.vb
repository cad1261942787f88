Imports System.Drawing

Public Class OrderInputTests
    ''' <summary>
    ''' Joins one lane's four swimmer columns with commas; ifnull turns NULL into an empty field, so
    ''' "1005,0,," means swimmer 1005, a stored 0, then two NULLs.
    ''' </summary>
    Private Shared Function Row(lane As Integer, kyogi As Integer) As String
        Return Sql($"SELECT ifnull(第１泳者, '') || ',' || ifnull(第２泳者, '') || ',' || ifnull(第３泳者, '') || ',' || ifnull(第４泳者, '') FROM 記録 WHERE 大会番号 = 1 AND 競技番号 = {kyogi} AND 水路 = {lane}")
    End Function

    ''' <summary>Opens OrderInput with Enter on a lane of the chosen event, and answers it.</summary>
    Private Shared Function EnterOrder(main As MainForm, lane As Integer, answer As Action(Of OrderInput)) As Boolean
        ' opened is set only inside the handler, so a False result means Enter never brought up
        ' OrderInput.
        Dim opened = False
        WhenShown("OrderInput", Sub(f)
                                    opened = True
                                    answer(CType(f, OrderInput))
                                End Sub)
        ' lane is a DGVDetail row index, not a 水路: row 2 of event 11 is 水路 3.
        main.DGVDetail.CurrentCell = main.DGVDetail.Rows(lane).Cells(0)
        PressKey(main.DGVDetail, Keys.Enter)
        Return opened
    End Function

    <Fact>
    Public Sub FullOrderSavedWithChangeSaveLandsInTheRecordAndTheCountRises()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       Assert.True(EnterOrder(main, 2, Sub(order)
                                                           ' Leg 1 opens with the swimmer already stored there,
                                                           ' shown by name and by kana.
                                                           Assert.Equal("1組　3レーン　サンプルＳＣ　Ｂ", order.LblTeam.Text)
                                                           Assert.Equal("高橋　五郎", order.Name1.Text)
                                                           Assert.Equal("ﾀｶﾊｼ ｺﾞﾛｳ", order.Kana1.Text)
                                                           order.Code1.Text = "1001"
                                                           order.Code2.Text = "1002"
                                                           order.Code3.Text = "1003"
                                                           order.Code4.Text = "1004"
                                                           ' All four legs are saved, and the swimmer stored in
                                                           ' leg 1 is replaced by 1001.
                                                           order.BtnSave.PerformClick()
                                                       End Sub))
                       Assert.Equal("1001,1002,1003,1004", Row(3, 11))
                       ' The full order makes 水路 3 count, so the first number of Rest becomes 2
                       ' and its row turns LightGreen.
                       Assert.Equal("  2/  3", main.DGV.Rows(0).Cells("Rest").Value)
                       Assert.Equal(Color.LightGreen, main.DGVDetail.Rows(2).DefaultCellStyle.BackColor)
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub StrictChecksRejectTextDuplicatesOtherTeamsAndOtherSexAndCancelSavesNothing()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       EnterOrder(main, 2, Sub(order)
                                               ' check enters text as a user would: Select and
                                               ' DoEvents let the focus change settle before
                                               ' Validate runs, and every rejection must paint the
                                               ' box Red, reset it to "0" and leave the reason in
                                               ' the name label, which is returned.
                                               Dim check = Function(box As TextBox, text As String, name As Label) As String
                                                               box.Select()
                                                               Application.DoEvents()
                                                               box.Text = text
                                                               Validate(box)
                                                               Assert.Equal(Color.Red, box.BackColor)
                                                               Assert.Equal("0", box.Text)
                                                               Return name.Text
                                                           End Function
                                               Assert.Equal("数値を入力してください。", check(order.Code2, "abc", order.Name2))
                                               ' 1005 is already leg 1 of this lane, so entering it
                                               ' in leg 2 is a duplicate.
                                               Assert.Equal("既に登録されてます。", check(order.Code2, "1005", order.Name2))
                                               ' 1035 is refused as another team's swimmer, and
                                               ' 1011 as a swimmer of the other sex.
                                               Assert.Equal("チーム違い　", check(order.Code3, "1035", order.Name3))
                                               Assert.Equal("性別違い", check(order.Code4, "1011", order.Name4))
                                               ' A valid number passes Validate and fills the name
                                               ' label.
                                               order.Code4.Text = "1004"
                                               Validate(order.Code4)
                                               Assert.Equal("田中　四郎", order.Name4.Text)
                                               order.BtnCancel.PerformClick()
                                           End Sub)
                       ' Cancel writes nothing, so the record keeps its starting values.
                       Assert.Equal("1005,0,,", Row(3, 11))
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub TeamWithoutSwimmersTurnsStrictCheckingOffAndClosesTheDialog()
        ResetDatabase()
        ' A team whose 登録団体 was left blank takes the same way.
        Sql("UPDATE リレーチーム SET 登録団体 = '' WHERE チーム番号 = 103")
        Dim messages As New List(Of String)
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       PressKey(main, Keys.Right)
                       ' The OK answer is set up before Enter, so the message box raised while
                       ' opening the order is answered.
                       AnswerMessageBox(DialogResult.OK, messages)
                       ' The dialog closes by itself; an open one would keep this thread waiting.
                       main.DGVDetail.CurrentCell = main.DGVDetail.Rows(2).Cells(0)
                       PressKey(main.DGVDetail, Keys.Enter)
                       ' Answering that message unchecks CbxCheckExactly, which turns strict
                       ' checking off.
                       Assert.False(main.CbxCheckExactly.Checked)
                       main.Close()
                   End Sub)
        ' Only one message appears, naming the blank 登録団体 and the strict check being switched off.
        Assert.Equal({"登録団体が正しく入力されていません。" & vbCrLf & "「入力チェックは厳格にする」のチェックを外します"}, messages)
    End Sub

    <Fact>
    Public Sub PickListFillsTheBoxAndEscapeClosesFirstTheListThenTheDialog()
        ResetDatabase()
        Dim result As DialogResult
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       EnterOrder(main, 2, Sub(order)
                                               order.Code2.Select()
                                               ' F1 opens the pick list CmbName for the box that
                                               ' has focus.
                                               PressKey(order.Code2, Keys.F1)
                                               Assert.True(order.CmbName.Visible)
                                               ' Under strict checking the list holds the team's men only.
                                               Dim numbers = CType(order.CmbName.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("選手番号")))
                                               Assert.Equal({1001, 1002, 1003, 1004, 1005}, numbers)
                                               ' Index 3 is 1004; Enter copies its number into
                                               ' Code2, fills Name2 and hides the list.
                                               order.CmbName.SelectedIndex = 3
                                               PressKey(order.CmbName, Keys.Enter)
                                               Assert.Equal("1004", order.Code2.Text)
                                               Assert.Equal("田中　四郎", order.Name2.Text)
                                               Assert.False(order.CmbName.Visible)
                                               PressKey(order.Code3, Keys.F1)
                                               ' With the list open again for Code3, two Escapes,
                                               ' one to the form and one to the list, hide only the
                                               ' list, and the dialog stays visible.
                                               PressKey(order, Keys.Escape)
                                               PressKey(order.CmbName, Keys.Escape)
                                               Assert.False(order.CmbName.Visible)
                                               Assert.True(order.Visible)
                                               ' A further Escape, with no list open, closes the
                                               ' dialog as Cancel and leaves the record as it was.
                                               PressKey(order, Keys.Escape)
                                               result = order.DialogResult
                                           End Sub)
                       main.Close()
                   End Sub)
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal("1005,0,,", Row(3, 11))
    End Sub

    <Fact>
    Public Sub ClearAllThenSaveEmptiesTheOrderAndKeepsTheTeamCategory()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       EnterOrder(main, 1, Sub(order)
                                               ' Button1 clears every leg at once.
                                               order.Button1.PerformClick()
                                               Assert.Equal({"0", "0", "0", "0"}, {order.Code1.Text, order.Code2.Text, order.Code3.Text, order.Code4.Text})
                                               order.BtnSave.PerformClick()
                                           End Sub)
                       ' Clearing 水路 2 of event 11 takes it out of the count, so Rest falls to 0
                       ' of 3.
                       Assert.Equal("  0/  3", main.DGV.Rows(0).Cells("Rest").Value)
                       main.Close()
                   End Sub)
        ' Cleared legs are saved as 0, not as NULL.
        Assert.Equal("0,0,0,0", Row(2, 11))
        ' Team 101's 学校コード stays 2 after an empty order is saved.
        Assert.Equal(2L, Sql("SELECT 学校コード FROM リレーチーム WHERE チーム番号 = 101"))
    End Sub

    <Fact>
    Public Sub TeamCategoryBecomesGeneralForMixedSchoolTypesAndChangesOnYesWhenAllShareOne()
        ResetDatabase()
        ' Team 104 is given 学校コード 4, which differs from the single type its swimmers share.
        Sql("UPDATE リレーチーム SET 学校コード = 4 WHERE チーム番号 = 104")
        Dim messages As New List(Of String)
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       ' OK is enough for the first case: the category is changed without a
                       ' choice, and the message only informs.
                       AnswerMessageBox(DialogResult.OK, messages)
                       EnterOrder(main, 2, Sub(order)
                                               order.Code2.Text = "1002"
                                               order.Code3.Text = "1003"
                                               order.Code4.Text = "1004"
                                               order.BtnSave.PerformClick()
                                           End Sub)
                       ' The second save, on lane row 0 of the event at row 3, is answered Yes, so
                       ' the change it offers is made.
                       ClickCell(main.DGV, 2, 3)
                       AnswerMessageBox(DialogResult.Yes, messages)
                       EnterOrder(main, 0, Sub(order) order.BtnSave.PerformClick())
                       main.Close()
                   End Sub)
        ' The mixed types leave team 102 at 学校コード 5, and the accepted offer sets team 104 to 3;
        ' the two messages arrive in that order.
        Assert.Equal(5L, Sql("SELECT 学校コード FROM リレーチーム WHERE チーム番号 = 102"))
        Assert.Equal(3L, Sql("SELECT 学校コード FROM リレーチーム WHERE チーム番号 = 104"))
        Assert.Equal({"リレーチームの登録学種は「中学」になっていますが、選手の学種が異なります。" & vbCrLf & "リレーチームの登録学種を「一般」に変更します。",
                      "リレーチームの登録学種は「大学」になっていますが、選手は全員高校生のようです。" & vbCrLf & "リレーチームの登録学種を「高校」に変更しますか？"}, messages)
    End Sub
End Class
