Imports System.Drawing

Public Class MainWindowTests
    <Fact>
    Public Sub ShowsMeetNameRelayEventsWithCountsAndColours()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       Assert.Equal("第１回サンプル水泳競技大会", main.lbl大会名.Text)
                       Assert.Equal({"11", "12", "13", "14", "15"}, Column(main.DGV, "No"))
                       ' Reserves, the withdrawn team and the empty lane are left out of the counts.
                       Assert.Equal({"  1/  3", "  1/  3", "  0/  0", "  1/  3", "  1/  1"}, Column(main.DGV, "Rest"))
                       Assert.Equal("中学男子 4x100mフリーリレー タイム決勝   10:00", main.DGV.Rows(0).Cells("Disp").Value)
                       Assert.Equal({Color.Empty, Color.Empty, Color.LightBlue, Color.Empty, Color.LightGreen},
                                    main.DGV.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.DefaultCellStyle.BackColor))
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub EventsWithOrdersMissingTurnRedUnderOneHourAndYellowUnderTwoBeforeTheStart()
        ResetDatabase()
        Dim soon = Date.Now.AddMinutes(30), later = Date.Now.AddMinutes(90)
        Sql($"UPDATE プログラム SET 日付 = '{soon:yyyy/MM/dd}', 時間 = '{soon:HH:mm}' WHERE 競技番号 = 11;
              UPDATE プログラム SET 日付 = '{later:yyyy/MM/dd}', 時間 = '{later:HH:mm}' WHERE 競技番号 = 12;
              UPDATE プログラム SET 日付 = '{soon:yyyy/MM/dd}', 時間 = '{soon:HH:mm}' WHERE 競技番号 = 15")
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       Assert.Equal(Color.Red, main.DGV.Rows(0).DefaultCellStyle.BackColor)
                       Assert.Matches("★★★★　競技開始まで後 (29|30)分 ★★★★$", main.DGV.Rows(0).Cells("Disp").Value.ToString())
                       Assert.Equal(Color.Yellow, main.DGV.Rows(1).DefaultCellStyle.BackColor)
                       Assert.Matches("＝＝＝　競技開始まで後 1時間(29|30)分 ＝＝＝$", main.DGV.Rows(1).Cells("Disp").Value.ToString())
                       ' All orders entered: the banner shows, but the row stays green.
                       Assert.Equal(Color.LightGreen, main.DGV.Rows(4).DefaultCellStyle.BackColor)
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub LanesShowLabelsStateColoursAndTheTeamsStillMissingTheirOrder()
        ResetDatabase()
        OnUiThread(Sub()
                       Dim main = OpenMainForm(1)
                       Assert.Equal({"1-1", "1-2", "1-3", "1-4", "1-5"}, Column(main.DGVDetail, "Lane"))
                       Assert.Equal({"", "", "", "棄権", "OP"}, Column(main.DGVDetail, "Kiken"))
                       Assert.Equal({Color.White, Color.LightGreen, Color.Pink, Color.Yellow, Color.Pink},
                                    main.DGVDetail.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.DefaultCellStyle.BackColor))
                       Assert.Equal("No.11  中学男子 4x100mフリーリレー タイム決勝   10:00" & vbCrLf & vbCrLf &
                                    "1組3レーン　サンプルＳＣ　Ｂ" & vbCrLf & "1組5レーン　例示クラブ　ＯＰ" & vbCrLf & vbCrLf & vbCrLf &
                                    "以上のチームのリレーオーダーはまだ入力されていません。" & vbCrLf &
                                    "このテキストボックスに表示されている内容をコピー＆ペーストすることができます。" & vbCrLf & vbCrLf, main.TbxMes.Text)
                       ' Reserves keep their label; the 10-lane final with the zero course shows lanes one lower.
                       PressKey(main, Keys.Right)
                       Assert.Equal({"1-3", "1-4", "1-5", "第１補欠", "第２補欠"}, Column(main.DGVDetail, "Lane"))
                       Assert.Contains("第１補欠　　サンプルＳＣ　Ｂ", main.TbxMes.Text)
                       PressKey(main, Keys.Right)
                       PressKey(main, Keys.Right)
                       Assert.Equal({"1-0", "1-1", "1-9"}, Column(main.DGVDetail, "Lane"))
                       PressKey(main, Keys.Right)
                       Assert.EndsWith("すべてのチームの入力が完了しています。", main.TbxMes.Text)
                       main.Close()
                   End Sub)
    End Sub
End Class
