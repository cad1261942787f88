' Lets an operator enter the four swimmers of one relay entry and save them, then brings the relay
' team's 学校コード into line with the swimmers. ShowDialog stores the target entry. Load reads the
' matching 記録 row into tblDetail and fills the Code1–Code4 boxes. Each box is checked through
' GetName against MainForm.tblName, on load, on Validating and when a pick is made from the F1
' list CmbName. BtnSave writes the four codes back through da, then compares the swimmers' shared
' 学校コード (from CheckGaku) with the リレーチーム row and saves that row through daT.
Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class OrderInput
    ''' <summary>
    ''' Entry being edited; set by the ShowDialog overload before Load reads it, so opening the form
    ''' through the plain ShowDialog leaves it Nothing.
    ''' </summary>
    Dim _target As MainForm.UKS
    ''' <summary>
    ''' Holds the 記録 rows for the entry; row 0 is read on Load and written back on save.
    ''' </summary>
    Dim tblDetail As DataTable = New DataTable()
    Dim tblTeam As DataTable = New DataTable()
    Dim da As SqlDataAdapter = New SqlDataAdapter()
    Dim daT As SqlDataAdapter = New SqlDataAdapter()
    ''' <summary>
    ''' Both builders are kept as fields so that da and daT have generated update commands when
    ''' Update is called in BtnSave_Click.
    ''' </summary>
    Dim bu As SqlCommandBuilder = New SqlCommandBuilder()
    Dim buT As SqlCommandBuilder = New SqlCommandBuilder()
    ''' <summary>
    ''' Registering group of the entry, used as the 登録団体 filter when strict checking is on.
    ''' </summary>
    Dim TeamID As String
    ''' <summary>
    ''' Code box in which a key was last pressed; CmbName_KeyDown writes the picked swimmer into
    ''' this box.
    ''' </summary>
    Dim tbx As TextBox
    Dim blnNoName As Boolean
    ''' <summary>
    ''' 選手番号 of the 記録 row, used in BtnSave_Click as the チーム番号 of the relay team.
    ''' </summary>
    Dim TeamCode As String
    ''' <summary>
    ''' Opens the form modally for the given entry; _target must be set before the base ShowDialog
    ''' fires Load.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal owner As IWin32Window, ByVal target As MainForm.UKS)
        _target = target
        Me.ShowDialog(owner)
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' Row 0 of tblDetail must exist, which Load already assumes; the four box texts become the
        ' swimmer columns.
        tblDetail.Rows(0).Item("第１泳者") = Code1.Text
        tblDetail.Rows(0).Item("第２泳者") = Code2.Text
        tblDetail.Rows(0).Item("第３泳者") = Code3.Text
        tblDetail.Rows(0).Item("第４泳者") = Code4.Text
        da.Update(tblDetail)

        ' Computed after the 記録 update. The result is "異" for mixed 学校コード, a code shared by all
        ' four, or "空", which skips every prompt below.
        Dim stgakushu As String = CheckGaku()

        Dim sql As String = "SELECT 大会番号,チーム番号,学校コード
                                           FROM リレーチーム
                                           WHERE ((リレーチーム.チーム番号)=@TeamCode) AND ((リレーチーム.大会番号)=@TaikaiNo);   
                                           "
        daT.SelectCommand = New SqlCommand(sql, cn)
        daT.SelectCommand.Parameters.AddWithValue("@TeamCode", TeamCode)
        daT.SelectCommand.Parameters.AddWithValue("@TaikaiNo", My.Settings.TaikaiNo)
        buT = New SqlCommandBuilder(daT)
        daT.Fill(tblTeam)
        ' The team check runs only when exactly one リレーチーム row matches; otherwise only the 記録
        ' update happens.
        If tblTeam.Rows.Count = 1 Then
            Dim stgaku As String = tblTeam(0).Item("学校コード").ToString()
            Dim nengaku As String = ""
            ' nengaku is only the label of the team's current code for the messages; it does not
            ' change any value.
            Select Case stgaku
                Case 1
                    nengaku = "小学"
                Case 2
                    nengaku = "中学"
                Case 3
                    nengaku = "高校"
                Case 4
                    nengaku = "大学"
                Case 5
                    nengaku = "一般"
            End Select

            ' A mixed team is forced to 5 with an OK-only notice. For example, stgaku 3 with
            ' swimmers of codes 3,3,2,3 gives "異", so 学校コード becomes 5 without asking.
            If stgaku <> 5 And stgakushu = "異" Then
                Dim msg As String = $"リレーチームの登録学種は「{nengaku}」になっていますが、選手の学種が異なります。"
                msg += vbCrLf
                msg += "リレーチームの登録学種を「一般」に変更します。"
                MessageBox.Show(Me, msg, "訂正確認", MessageBoxButtons.OK)
                tblTeam(0).Item("学校コード") = 5
            End If
            ' The four checks below ask before changing. For example, with team code 3 and all
            ' four swimmers coded 2, only the 中学 check fires, and Yes sets 学校コード to 2. A shared
            ' code of 5 matches none of them.
            If stgaku <> 1 And stgakushu = "1" Then
                Dim msg As String = $"リレーチームの登録学種は「{nengaku}」になっていますが、選手は全員小学生のようです。"
                msg += vbCrLf
                msg += "リレーチームの登録学種を「小学」に変更しますか？"
                If MessageBox.Show(Me, msg, "訂正確認", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    tblTeam(0).Item("学校コード") = 1
                End If
            End If
            If stgaku <> 2 And stgakushu = "2" Then
                Dim msg As String = $"リレーチームの登録学種は「{nengaku}」になっていますが、選手は全員中学生のようです。"
                msg += vbCrLf
                msg += "リレーチームの登録学種を「中学」に変更しますか？"
                If MessageBox.Show(Me, msg, "訂正確認", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    tblTeam(0).Item("学校コード") = 2
                End If
            End If
            If stgaku <> 3 And stgakushu = "3" Then
                Dim msg As String = $"リレーチームの登録学種は「{nengaku}」になっていますが、選手は全員高校生のようです。"
                msg += vbCrLf
                msg += "リレーチームの登録学種を「高校」に変更しますか？"
                If MessageBox.Show(Me, msg, "訂正確認", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    tblTeam(0).Item("学校コード") = 3
                End If
            End If
            If stgaku <> 4 And stgakushu = "4" Then
                Dim msg As String = $"リレーチームの登録学種は「{nengaku}」になっていますが、選手は全員大学生のようです。"
                msg += vbCrLf
                msg += "リレーチームの登録学種を「大学」に変更しますか？"
                If MessageBox.Show(Me, msg, "訂正確認", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    tblTeam(0).Item("学校コード") = 4
                End If
            End If
            ' Runs even when nothing was changed; with no modified rows the adapter sends no
            ' command.
            daT.Update(tblTeam)
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OrderInput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lets OrderInput_KeyDown see Escape before the focused control does.
        Me.KeyPreview = True

        LblDIsp.Text = _target.Disp

        TeamID = _target.TeamID
        LblTeam.Text = $"{_target.KUMI}組　{_target.Lane}レーン　" + _target.Team
        ' Selects the 記録 row for this event, heat (組), lane (水路) and competition from
        ' My.Settings.TaikaiNo; later code reads only row 0.
        Dim sql As String = "SELECT 記録.*, 記録.競技番号, 記録.組, 記録.水路 FROM 記録 WHERE (((記録.競技番号)=@UID) AND ((記録.組)=@KUMI) AND ((記録.水路)=@SUIRO) AND ((記録.大会番号)=@TaikaiNo) );"

        da.SelectCommand = New SqlCommand(sql, cn)
        da.SelectCommand.Parameters.AddWithValue("@UID", _target.UID)
        da.SelectCommand.Parameters.AddWithValue("@KUMI", _target.KUMI)
        da.SelectCommand.Parameters.AddWithValue("@SUIRO", _target.SUIRO)
        da.SelectCommand.Parameters.AddWithValue("@TaikaiNo", My.Settings.TaikaiNo)
        bu = New SqlCommandBuilder(da)
        da.Fill(tblDetail)
        TeamCode = tblDetail.Rows(0).Item("選手番号")
        ' A NULL swimmer column is shown as "0", the marker the rest of the form uses for an empty
        ' slot.
        If IsDBNull(tblDetail.Rows(0).Item("第１泳者")) Then
            Code1.Text = "0"
        Else
            Code1.Text = tblDetail.Rows(0).Item("第１泳者")
        End If
        If IsDBNull(tblDetail.Rows(0).Item("第２泳者")) Then
            Code2.Text = "0"
        Else
            Code2.Text = tblDetail.Rows(0).Item("第２泳者")
        End If
        If IsDBNull(tblDetail.Rows(0).Item("第３泳者")) Then
            Code3.Text = "0"
        Else
            Code3.Text = tblDetail.Rows(0).Item("第３泳者")
        End If
        If IsDBNull(tblDetail.Rows(0).Item("第４泳者")) Then
            Code4.Text = "0"
        Else
            Code4.Text = tblDetail.Rows(0).Item("第４泳者")
        End If
        ' Runs the same lookup as typing, so saved swimmers show their names and "0" slots show
        ' blank and red.
        GetName(Code1.Text, 1)
        GetName(Code2.Text, 2)
        GetName(Code3.Text, 3)
        GetName(Code4.Text, 4)

        Dim tmptbl As New DataTable
        Try
            ' With strict checking on, the F1 list holds only swimmers of this team and of the sex
            ' found in Disp. Otherwise it holds every swimmer.
            If MainForm.CbxCheckExactly.Checked Then
                If _target.Disp.Contains("男子") Then
                    ' CopyToDataTable throws when the filter matches no rows, which lands in the
                    ' Catch below.
                    tmptbl = MainForm.tblName.Select("性別コード = 1 AND 登録団体 = '" + TeamID + "'").CopyToDataTable
                ElseIf _target.Disp.Contains("女子") Then
                    tmptbl = MainForm.tblName.Select("性別コード = 2 AND 登録団体 = '" + TeamID + "'").CopyToDataTable
                Else
                    tmptbl = MainForm.tblName.Select("登録団体 = '" + TeamID + "'").CopyToDataTable
                End If
            Else
                tmptbl = MainForm.tblName.Copy
            End If
            tmptbl.Columns.Add("Disp", GetType(String))
            For i As Integer = 0 To tmptbl.Rows.Count - 1
                ' Builds the list text. For example, 選手番号 42 becomes "   42", then a space, the
                ' trimmed name right-aligned to 7, another space and 所属名称１.
                tmptbl.Rows(i).Item("Disp") =
                    tmptbl.Rows(i).Item("選手番号").ToString.PadLeft(5) + " " +
                    tmptbl.Rows(i).Item("氏名").ToString.Trim.PadLeft(7) + " " +
                    tmptbl.Rows(i).Item("所属名称１").ToString.Trim
            Next
            CmbName.DataSource = tmptbl
            CmbName.DisplayMember = "Disp"   ' 表示されるときの表示を変更する（基本的に名前等にする）
            CmbName.ValueMember = "選手番号"
        Catch ex As Exception
            ' Reached when the list cannot be built, for example when strict mode finds no swimmer
            ' for TeamID. Strict mode is then turned off on MainForm and the form closes.
            Dim ErrMsg As String = "登録団体が正しく入力されていません。"
            ErrMsg += vbCrLf
            ErrMsg += "「入力チェックは厳格にする」のチェックを外します"
            MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MainForm.CbxCheckExactly.Checked = False
            Me.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Checks one swimmer code for box number order (1–4) and shows that box's name and kana. It
    ''' returns False and resets the box to 0 on a bad number, a duplicate or a failed lookup.
    ''' Because the box text is overwritten, callers must not rely on the entered value afterwards.
    ''' </summary>
    Private Function GetName(ByVal code As String, ByVal order As Integer) As Boolean
        Dim lblname As Label
        Dim bln As Boolean = True
        Dim tbx As TextBox
        Dim lblKana As Label

        Select Case order
            Case 1
                lblname = Name1
                tbx = Code1
                lblKana = Kana1
            Case 2
                lblname = Name2
                tbx = Code2
                lblKana = Kana2
            Case 3
                lblname = Name3
                tbx = Code3
                lblKana = Kana3
            Case 4
                lblname = Name4
                tbx = Code4
                lblKana = Kana4
            Case Else
                Return False
        End Select

        ' An empty code is treated as 0, the empty-slot marker.
        If code = "" Then
            code = 0
            tbx.Text = 0
        End If
        Dim row As DataRow()
        Dim dispteam As String = ""

        If Not IsNumeric(code) Then
            lblKana.Text = ""
            lblname.Text = "数値を入力してください。"
            tbx.BackColor = Color.Red
            tbx.Text = 0
            Return False
        Else
            ' Code 0 skips the duplicate test, so any number of boxes may stay empty.
            If tbx.Text <> 0 Then
                Dim blnDuplicate As Boolean = False
                Dim _tbx As TextBox = New TextBox()
                ' Compares the text of this box with the other three. The comparison is textual,
                ' so "12" and "012" are not seen as equal.
                For i As Integer = 1 To 4
                    If i <> order Then
                        Select Case i
                            Case 1
                                _tbx = Code1
                            Case 2
                                _tbx = Code2
                            Case 3
                                _tbx = Code3
                            Case 4
                                _tbx = Code4
                        End Select
                        If tbx.Text = _tbx.Text Then blnDuplicate = True
                    End If
                Next
                If blnDuplicate = True Then
                    lblKana.Text = ""
                    lblname.Text = "既に登録されてます。"
                    tbx.BackColor = Color.Red
                    tbx.Text = 0
                    Return False
                End If
            End If
            If MainForm.CbxCheckExactly.Checked Then
                row = MainForm.tblName.Select("選手番号 = " + code + " AND 登録団体 = '" + TeamID + "'")
                If row.Count = 0 Then
                    dispteam += "チーム違い　"
                End If
                If _target.Disp.Contains("男子") Then
                    row = MainForm.tblName.Select("選手番号 = " + code + " AND 性別コード = 1 ")
                ElseIf _target.Disp.Contains("女子") Then
                    row = MainForm.tblName.Select("選手番号 = " + code + " AND 性別コード = 2 ")
                Else
                    row = MainForm.tblName.Select("選手番号 = " + code)
                End If
                If row.Count = 0 Then dispteam += "性別違い"
                If _target.Disp.Contains("男子") Then
                    row = MainForm.tblName.Select("選手番号 = " + code + " AND 性別コード = 1 AND 登録団体 = '" + TeamID + "'")
                ElseIf _target.Disp.Contains("女子") Then
                    row = MainForm.tblName.Select("選手番号 = " + code + " AND 性別コード = 2 AND 登録団体 = '" + TeamID + "'")
                Else
                    row = MainForm.tblName.Select("選手番号 = " + code + " AND 登録団体 = '" + TeamID + "'")
                End If
            Else
                row = MainForm.tblName.Select("選手番号 = " + code)
            End If

            ' Exactly one match is required; zero or several matches count as failure.
            If row.Length = 1 Then
                lblname.Text = row(0)("氏名").ToString.Trim
                lblKana.Text = row(0)("氏名カナ").ToString.Trim
                tbx.BackColor = Color.LightGreen
                bln = True
            Else
                ' For code 0 the name label is left blank instead of showing a reason.
                If code = 0 Then
                    lblname.Text = ""
                Else
                    lblname.Text = dispteam
                End If

                lblKana.Text = ""
                tbx.BackColor = Color.Red
                tbx.Text = 0
                bln = False
            End If
        End If
        Return bln
    End Function

    ''' <summary>
    ''' Returns the 学校コード shared by all four swimmers, "空" if that shared value is empty or fewer
    ''' than four boxes name a known swimmer, and "異" otherwise.
    ''' </summary>
    Private Function CheckGaku() As String
        Dim retval As String = "異"
        Dim row As DataRow()
        Dim code As String() = {Code1.Text, Code2.Text, Code3.Text, Code4.Text}
        Dim sgakus As New List(Of String)()
        ' Boxes whose code matches no single row in tblName are skipped, so they reduce the count
        ' below four.
        For Each s As String In code
            If s <> "" Then
                row = MainForm.tblName.Select("選手番号 = " + s)
                If row.Length = 1 Then
                    sgakus.Add(row(0)("学校コード"))
                End If
            End If
        Next
        If sgakus.Count < 4 Then Return "空"
        If sgakus(0) = sgakus(1) And sgakus(0) = sgakus(2) And sgakus(0) = sgakus(3) Then
            If sgakus(0) = "" Then
                retval = "空"
            Else
                retval = sgakus(0)
            End If
        Else
            retval = "異"
        End If

        Return retval
    End Function

    Private Sub Code1_KeyDown(sender As Object, e As KeyEventArgs) Handles Code4.KeyDown, Code3.KeyDown, Code2.KeyDown, Code1.KeyDown
        tbx = CType(sender, TextBox)
        ' Enter fills a blank box with 0 and sends Tab, which moves focus and so triggers
        ' Code1_Validating.
        If e.KeyCode = Keys.Enter Then

            If tbx.Text = "" Then
                tbx.Text = 0
            End If
            SendKeys.Send("{TAB}")
        End If
        ' F1 places CmbName over the current box, opens its list and gives it focus. tbx records
        ' the box that the pick will go to.
        If e.KeyCode = Keys.F1 Then
            CmbName.Location = tbx.Location
            CmbName.Visible = True
            CmbName.SelectedIndex = 0
            lblEnter.Visible = True

            ' The hint label is put at a fixed x of 280 and 18 pixels above the box.
            Dim p As New Point(280, tbx.Location.Y - 18)
            lblEnter.Location = p

            CmbName.DroppedDown = True
            Me.ActiveControl = CmbName
        End If

    End Sub

    Private Sub OrderInput_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' While CmbName is showing, Escape only closes the list through CmbName_KeyDown rather
        ' than cancelling the form.
        If e.KeyCode = Keys.Escape And Not CmbName.Visible Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears all four slots. GetName on "0" blanks the labels and marks each box red.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Code1.Text = 0
        Code2.Text = 0
        Code3.Text = 0
        Code4.Text = 0

        GetName(Code1.Text, 1)
        GetName(Code2.Text, 2)
        GetName(Code3.Text, 3)
        GetName(Code4.Text, 4)

        Code1.Select()
    End Sub

    Private Sub Code1_Validating(sender As Object, e As CancelEventArgs) Handles Code4.Validating, Code3.Validating, Code2.Validating, Code1.Validating
        Dim tbx As TextBox = CType(sender, TextBox)
        ' A "0" box stays red as unfilled but may be left. A non-zero code must pass GetName, or
        ' focus stays in the box.
        If tbx.Text = "" Then tbx.Text = "0"
        If tbx.Text = "0" Then tbx.BackColor = Color.Red
        If tbx.Text <> "0" Then
            ' The box number comes from the control name. For example, "Code3".Substring(4, 1) is
            ' "3", which selects slot 3.
            If Not GetName(tbx.Text, Int(tbx.Name.Substring(4, 1))) Then
                e.Cancel = True
                tbx.Select()
            End If
        End If
        lblIchiran.Visible = False
    End Sub

    Private Sub Code1_Enter(sender As Object, e As EventArgs) Handles Code4.Enter, Code3.Enter, Code2.Enter, Code1.Enter
        Dim tbx As TextBox = CType(sender, TextBox)
        tbx.BackColor = Color.White
        ' A "0" box is cleared so that typing starts from empty.
        If tbx.Text = "0" Then
            tbx.Text = ""
        End If
        lblIchiran.Visible = True
    End Sub

    Private Sub CmbName_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SelectedValue is the 選手番号 because ValueMember was set in Load. If the pick fails
            ' GetName, the list stays open for another choice.
            tbx.Text = CmbName.SelectedValue
            If Not GetName(tbx.Text, Int(tbx.Name.Substring(4, 1))) Then
                Exit Sub
            End If
            CmbName.Visible = False
            lblEnter.Visible = False
            Me.ActiveControl = tbx
            If tbx.Text = "" Then tbx.Text = 0
            SendKeys.Send("{TAB}")

        End If
        ' Escape hides the list and returns focus to the box without changing its value.
        If e.KeyCode = Keys.Escape Then
            CmbName.Visible = False
            lblEnter.Visible = False
            Me.ActiveControl = tbx
        End If
    End Sub
End Class
