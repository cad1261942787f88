''' <summary>
''' Shows, for one chosen meet, how far relay orders have been entered. The upper grid lists each
''' relay event with its entered and total team counts and a start-time countdown. The middle grid
''' lists the heat-lane entries of the selected event, and the lower grid lists the four swimmers of
''' the selected entry. Load picks the meet and reads its settings. AllCheck then builds the event
''' list, and InputDetail and SetMember fill the dependent grids in that order, since each reads
''' hidden cells of the grid above it. All queries share the cn connection and the cmd command, and
''' a timer refreshes everything after 59 seconds without user action.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' Both meet titles, read from 大会名１ and 大会名２ in Load.
    ''' </summary>
    Private strTitle1 As String
    Private strTitle2 As String
    ''' <summary>
    ''' True when the クラス table has any row for the meet; it decides whether Load fills ClassName.
    ''' </summary>
    Private blnExistClass As Boolean
    ''' <summary>
    ''' Class numbers found for the meet, always starting with 0 for events without a class.
    ''' </summary>
    Private aryClass As New ArrayList
    ''' <summary>
    ''' Class names indexed directly by クラス番号, so a class number must lie between 0 and 65000; entry
    ''' 0 stays empty.
    ''' </summary>
    Public ClassName(65000) As String
    ''' <summary>
    ''' Indexed by 性別コード, codes 0 to 4; index 0 adds no text to the event name.
    ''' </summary>
    Public strSex() As String = {"", "男子", "女子", "混成", "混合"}
    ''' <summary>
    ''' Lanes used per round type, read from 大会設定. AllCheck stores one of them per event in the
    ''' hidden Suiro column, which HoseiZero compares with 10.
    ''' </summary>
    Private intNoOfFinal As Integer
    Private intNoOfSemiFinal As Integer
    Private intNoOfYosen As Integer
    Private intNoOfTime As Integer
    ''' <summary>
    ''' Largest of the final, timed-final and heat lane counts; it is used for rounds whose code is
    ''' outside 1 to 6.
    ''' </summary>
    Private intNoOfRace As Integer
    ''' <summary>
    ''' True when the meet uses lane zero; a failed read counts as False.
    ''' </summary>
    Private blnZero As Boolean = False
    Private intTaikaiID As Integer = 0
    Private strStart As String
    Private strEnd As String

    ''' <summary>
    ''' One command is shared by every query, and each method sets CommandText before executing it.
    ''' </summary>
    Private cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' Readers for the event list and the entry list; each is closed before the connection is
    ''' closed.
    ''' </summary>
    Private Dreader As SqlClient.SqlDataReader
    Private DreaderTeam As SqlClient.SqlDataReader
    Private intHosei As Integer = 0
    Public intKamei As Integer
    Public objIE As Object
    Public Structure stcProgram
        Dim Pnum As Short
        Dim Kumisuu As Short
        Dim Syumoku As String
        Dim Kyori As String
        Dim SexN As Short
        Dim SexJ As String
        Dim ClassN As String
        Dim ClassJ As String
        Dim Yoketu As String
        Dim Time As String
        Dim blnRelay As Boolean
        Dim blnYosen As Boolean
        Dim blnTime As Boolean
        Dim blnKessyou As Boolean
        Dim Kumi As Short
        Dim PId As Short
        Dim RaceDate As String
    End Structure
    ''' <summary>
    ''' Values handed to the order input dialog for one heat-lane entry; OrderInputFormOpen fills
    ''' them.
    ''' </summary>
    Public Structure UKS
        Dim UID As Integer
        Dim KUMI As Integer
        Dim SUIRO As Integer
        Dim Lane As Integer
        Dim Disp As String
        Dim Team As String
        Dim TeamID As String
    End Structure

    Private Const minWidth As Integer = 625 '最小幅
    Private Const maxWidth As Integer = 1250 '最大幅
    Private Const intStep As Integer = 100 '縮める大きさ

    ''' <summary>
    ''' Written into the hidden Kumi column of every event row; nothing in this form changes it.
    ''' </summary>
    Private intCount As Integer = 1
    Private LimitTime As Date
    Private strTemFileName As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & "UploaderTemp.jpg"
    Private intLoopCounter As Integer
    Private blnAutoReset As Boolean = False
    Private blnView As Boolean = False
    Public tblName As New DataTable
    Private blnLoadFinished As Boolean = False
    ''' <summary>
    ''' Auto-refresh interval in milliseconds (59 seconds); TimerReset restarts the countdown with
    ''' it.
    ''' </summary>
    Private Const TimerReflesh As Integer = 59000
    ''' <summary>
    ''' Event and entry row indices saved by OrderInputFormOpen and by the timer tick, so
    ''' MainForm_KeyDown can restore the selection after it was cleared.
    ''' </summary>
    Private SelectedRowIndexTemp As Integer = 0
    Private SelectedRowIndexDetailTemp As Integer = 0
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Lets the form see arrow keys before the grids do, which MainForm_KeyDown relies on.
        Me.KeyPreview = True
        blnView = False

        My.Settings.Save()
        Me.Text = "リレーオーダー入力状況チェッカーＶ６  Version" & My.Application.Info.Version.ToString
        ' The meet must be chosen first, because its number feeds every query below. Cancelling
        ' closes the form without touching the database.
        Dim frmSelectList As Main_SelectTaikai = New Main_SelectTaikai
        frmSelectList.ShowDialog()
        If frmSelectList.DialogResult = DialogResult.OK Then
            My.Settings.TaikaiNo = frmSelectList.TaikaiNo
            My.Settings.Save()
        Else
            Me.Close()
            Exit Sub
        End If

        Call SetConnectionString(My.Settings.V6Servername)
        cn.Open()
        '大会設定よりデータ読込み
        cmd = cn.CreateCommand
        ' Only the first matching settings row is read.
        cmd.CommandText = "SELECT 大会設定.* FROM 大会設定 WHERE 大会番号 = " & My.Settings.TaikaiNo
        Dreader = cmd.ExecuteReader
        Dreader.Read()

        lbl大会名.Text = Dreader("大会名１")

        strTitle1 = Dreader("大会名１").ToString.Trim
        strTitle2 = Dreader("大会名２").ToString.Trim

        lblPlace.Text = Dreader("開催地")
        ' A one-day meet shows a single long date; otherwise the end date is appended in month-day
        ' form.
        If Dreader("始期間") = Dreader("終期間") Then
            lblDate.Text = CDate(Dreader("始期間")).ToString("D")
        Else
            lblDate.Text = CDate(Dreader("始期間")).ToString("D") & "～" & CDate(Dreader("終期間")).ToString("M")
        End If
        strStart = Dreader("始期間").ToString
        lblStartDate.Text = strStart
        strEnd = Dreader("終期間").ToString
        ' Checked when the プール code is below 3.
        chkLong.Checked = CInt(Dreader("プール")) < 3

        Try
            ' The read is wrapped so that a missing or non-boolean value leaves lane zero off.
            If CBool(Dreader("ゼロコース使用")) Then
                blnZero = True
            Else
                blnZero = False
            End If
        Catch ex As Exception
            blnZero = False
        End Try
        intNoOfYosen = CInt(Dreader("使用水路予選"))
        intNoOfFinal = CInt(Dreader("使用水路決勝"))
        intNoOfSemiFinal = CInt(Dreader("使用水路準決勝"))
        intNoOfTime = CInt(Dreader("使用水路タイム決勝"))
        ' The semi-final count is not part of this maximum.
        intNoOfRace = Math.Max(intNoOfFinal, Math.Max(intNoOfTime, intNoOfYosen))

        Dreader.Close()

        'クラス設定の確認
        cmd.CommandText = "SELECT * FROM クラス WHERE 大会番号 = " & My.Settings.TaikaiNo
        ' This fill only tests whether any class row exists; the rows themselves are read again
        ' below.
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        Dim dt As New DataTable
        da.Fill(dt)

        If dt.Rows.Count = 0 Then
            blnExistClass = False
        Else
            blnExistClass = True
        End If

        ' Slot 0 stands for events without a class, matching the empty ClassName(0).
        aryClass.Clear()
        aryClass.Add(0)
        ClassName(0) = ""

        If blnExistClass Then
            cmd.CommandText = "SELECT * FROM クラス  WHERE 大会番号 = " & My.Settings.TaikaiNo
            Dreader = cmd.ExecuteReader()
            While Dreader.Read()
                With Dreader
                    aryClass.Add(.Item("クラス番号"))
                    ClassName(.Item("クラス番号")) = .Item("クラス名称")
                End With
            End While
            Dreader.Close()
        End If

        Dreader.Close()

        ' The adapter opens and closes the closed connection itself while it fills tblName with
        ' the meet's swimmers.
        cn.Close()
        Dim dam As New SqlClient.SqlDataAdapter()
        dam.SelectCommand = New SqlClient.SqlCommand("select * from 選手 WHERE 大会番号 = " & My.Settings.TaikaiNo, cn)
        dam.Fill(tblName)

        ' A failure while building the lists closes the connection, so later calls can open it
        ' again. With no relay events, DGV.Rows(0) throws and is caught here as well.
        Try
            Call AllCheck()
            DGV.Rows(0).Selected = True
            InputDetail(0)
        Catch ex As Exception
            cn.Close()
        End Try

        ' Focus goes to the entry grid, so Enter and arrow keys act on its first lane.
        DGVDetail.Select()
        If DGVDetail.Rows.Count > 0 Then
            DGVDetail.CurrentCell = DGVDetail.Rows(0).Cells(0)
        End If
        ' Set once everything is built; the timer started next refreshes in 59 seconds unless a
        ' user action restarts it.
        blnLoadFinished = True
        Call TimerReset()

        ' A meet without relay events leaves the list empty.
        If DGV.Rows.Count > 0 Then DGV.Rows(0).Selected = True

    End Sub
    ''' <summary>
    ''' Rebuilds the event list from the database and keeps the selected row index. Each call
    ''' restarts the refresh timer and clears and re-adds both rows and columns, so callers must
    ''' reselect rows and reload InputDetail afterwards.
    ''' </summary>
    Private Sub AllCheck()
        ' Stays 0 when nothing is selected, so the first row is selected afterwards.
        Dim SelectedRowIndex As Integer = 0
        If DGV.SelectedRows.Count > 0 Then
            SelectedRowIndex = DGV.SelectedRows(0).Index
        End If
        Call TimerReset()
        Call SetConnectionString(My.Settings.V6Servername)
        cn.Open()

        With DGV
            .Rows.Clear()
            .Columns.Clear()
            Dim RowIndex As Integer = 0
            Dim No As Integer = 0
            .AllowUserToAddRows = False
            .RowTemplate.Height = 40
            .Columns.Add("No", "No")
            .Columns.Add("Kumi", "組")
            .Columns.Add("Disp", "種目名")
            .Columns.Add("ClassSex", "クラス性")
            .Columns.Add("KyoriSyumoku", "距離種目")
            .Columns.Add("UID", "UID")
            .Columns.Add("Yoketu", "予決")
            .Columns.Add("Suiro", "水路")
            .Columns.Add("Rest", "入力済")
            .Columns.Add("RestNo", "残")

            .Columns("No").Width = 40
            .Columns("No").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Disp").Width = 270
            .Columns("Kumi").Visible = False
            .Columns("ClassSex").Visible = False
            .Columns("KyoriSyumoku").Visible = False
            .Columns("UID").Visible = False
            .Columns("Yoketu").Visible = False
            .Columns("Suiro").Visible = False
            .Columns("Rest").Width = 70
            .Columns("Rest").DefaultCellStyle.Font = New Font("MS UI Gothic", 13)
            .Columns("Rest").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("RestNo").Width = 40
            .Columns("RestNo").DefaultCellStyle.Font = New Font("MS UI Gothic", 13)
            .Columns("RestNo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            ' Per event, チーム数 counts 記録 rows with 水路 below 11, 事由入力ステータス 0 and a nonzero 選手番号. 未入力
            ' counts the same rows where any of the four swimmer slots is 0 or null. Reserve rows
            ' (水路 50 and above) and entries set to status 1 by ToggleKiken are therefore left out
            ' of both counts. Only 種目コード above 5 is listed, in 表示用競技番号 order.
            cmd.CommandText = String.Format("SELECT プログラム.*, クラス.クラス名称
                        ,(SELECT COUNT(*) AS チーム数 
                        FROM 記録 AS T 
                        WHERE (((T.競技番号)=(プログラム.競技番号)) AND ((T.水路)<11) AND ((T.事由入力ステータス)=0) AND ((T.選手番号)<>0 AND (T.選手番号) IS NOT NULL) AND T.大会番号 = プログラム.大会番号)) AS チーム数

                        ,(SELECT COUNT(*) AS 未入力 
                        FROM 記録 AS S
                        WHERE (((S.競技番号)=(プログラム.競技番号) AND (S.大会番号 = プログラム.大会番号)) 
                        AND ((S.水路)<11) 
                        AND ((S.事由入力ステータス)=0) 
                        AND ((S.選手番号)<>0 
                        AND (S.選手番号) IS NOT NULL) 
                        AND (((S.第１泳者)=0 OR (S.第１泳者) IS NULL) OR ((S.第２泳者)=0 OR (S.第２泳者) IS NULL) OR ((S.第３泳者)=0 OR (S.第３泳者) IS NULL) OR ((S.第４泳者)=0 OR (S.第４泳者) IS NULL)))) AS 未入力

                        FROM プログラム
                        LEFT JOIN クラス ON ([プログラム].[クラス番号] = [クラス].クラス番号 AND プログラム.大会番号 = クラス.大会番号)
                        WHERE ((([プログラム].種目コード) >5)) AND プログラム.大会番号 = {0}
                        ORDER BY [プログラム].表示用競技番号", My.Settings.TaikaiNo)

            Dreader = cmd.ExecuteReader
            While Dreader.Read
                If No < CInt(Dreader("表示用競技番号")) Then
                    No = CInt(Dreader("表示用競技番号"))
                End If
                RowIndex += 1
                With Dreader
                    Dim rIndex As Integer

                    Dim Kyori As String = ""

                    If .Item("種目コード") > 5 Then

                        rIndex = DGV.Rows.Add
                        Dim DispT As String = ""
                        DGV.Rows(rIndex).Cells("No").Value = .Item("表示用競技番号")
                        DGV.Rows(rIndex).Cells("Kumi").Value = intCount
                        If Not IsDBNull(.Item("クラス名称")) Then
                            DispT = CStr(.Item("クラス名称"))
                        End If
                        ' The class name, if any, followed by the sex text forms ClassSex, for
                        ' example a class name followed by 男子.
                        DispT &= strSex(.Item("性別コード"))
                        DGV.Rows(rIndex).Cells("ClassSex").Value = DispT
                        DispT = DispT & " "
                        If .Item("種目コード") > 5 Then
                            ' 距離コード 3 to 6 map to four-leg distances; any other code shows as the
                            ' raw number.
                            Select Case CInt(.Item("距離コード"))
                                Case 3
                                    Kyori &= "4x25m"
                                Case 4
                                    Kyori &= "4x50m"
                                Case 5
                                    Kyori &= "4x100m"
                                Case 6
                                    Kyori &= "4x200m"
                                Case Else
                                    Kyori = Kyori & .Item("距離コード")
                            End Select
                        Else
                            Kyori = Kyori & .Item("距離コード")
                        End If

                        ' 種目コード 6 is named directly; other codes take their name from
                        ' CommonSettings.Style.
                        Select Case .Item("種目コード")
                            Case 6
                                Kyori &= "フリーリレー"
                            Case Else
                                Kyori &= CommonSettings.Style(.Item("種目コード"))
                        End Select
                        DGV.Rows(rIndex).Cells("KyoriSyumoku").Value = Kyori

                        DispT = DispT & Kyori
                        DispT = DispT & " "
                        Dim strYoketu As String
                        strYoketu = ""
                        strYoketu &= CommonSettings.Race(.Item("予決コード"))
                        strYoketu &= " "
                        DGV.Rows(rIndex).Cells("Yoketu").Value = strYoketu

                        DispT = DispT & strYoketu

                        ' An event with a start time gets that time after its name. When the start
                        ' is less than two hours away, it also gets a second countdown line, whose
                        ' last character decides the row colour below.
                        If .Item("時間").ToString <> "" Then
                            DispT = DispT & "  " & .Item("時間").ToString
                            Dim ConvertedTime As Date
                            ' If the combined date and time text does not parse, the 日付 value
                            ' alone is used.
                            Try
                                ConvertedTime = Date.Parse(.Item("日付") & " " & .Item("時間"))
                            Catch ex As Exception
                                ConvertedTime = Date.Parse(.Item("日付"))
                            End Try

                            ' Example: with a start at 10:30 and the clock at 9:50, Diff is 40
                            ' minutes, under one hour, so the ★ line shows 40 minutes. At 8:50,
                            ' Diff is 1:40 and the ＝ line is used. A start already past gives no
                            ' line.
                            Dim Diff As TimeSpan = ConvertedTime - Date.Now
                            If Diff > New TimeSpan Then
                                If Diff < New TimeSpan(1, 0, 0) Then
                                    DispT = DispT & Environment.NewLine &
                                        $"★★★★　競技開始まで後 {Diff.ToString("m\分")} ★★★★"
                                ElseIf Diff < New TimeSpan(2, 0, 0) Then
                                    DispT = DispT & Environment.NewLine &
                                        $"＝＝＝　競技開始まで後 {Diff.ToString("h\時\間mm\分")} ＝＝＝"
                                End If
                            End If
                        End If

                        DGV.Rows(rIndex).Cells("Disp").Value = DispT

                        ' 予決コード picks the lane count for the event. Codes 2, 4 and 5 share the
                        ' semi-final count, and anything outside 1 to 6 takes intNoOfRace.
                        Select Case .Item("予決コード")
                            Case 1
                                DGV.Rows(rIndex).Cells("Suiro").Value = intNoOfYosen
                            Case 2
                                DGV.Rows(rIndex).Cells("Suiro").Value = intNoOfSemiFinal
                            Case 3
                                DGV.Rows(rIndex).Cells("Suiro").Value = intNoOfTime
                            Case 4
                                DGV.Rows(rIndex).Cells("Suiro").Value = intNoOfSemiFinal
                            Case 5
                                DGV.Rows(rIndex).Cells("Suiro").Value = intNoOfSemiFinal
                            Case 6
                                DGV.Rows(rIndex).Cells("Suiro").Value = intNoOfFinal
                            Case Else
                                DGV.Rows(rIndex).Cells("Suiro").Value = intNoOfRace
                        End Select
                        ' Shows entered/total with both sides padded to three characters: 8 teams
                        ' with 3 missing give "  5/  8".
                        DGV.Rows(rIndex).Cells("Rest").Value = (.Item("チーム数") - .Item("未入力")).ToString.PadLeft(3, " "c) & "/" & .Item("チーム数").ToString.PadLeft(3, " "c)
                        DGV.Rows(rIndex).Cells("RestNo").Value = Int(.Item("未入力"))
                        ' The order of the tests matters. Missing orders with under two hours left
                        ' are yellow, and with under one hour red. Otherwise an event with no
                        ' teams is light blue and a fully entered one light green. An event with
                        ' missing orders and no countdown keeps the default colour.
                        If Int(.Item("未入力")) <> 0 AndAlso DispT.EndsWith("＝") Then
                            DGV.Rows(rIndex).DefaultCellStyle.BackColor = Color.Yellow
                        ElseIf Int(.Item("未入力")) <> 0 AndAlso DispT.EndsWith("★") Then
                            DGV.Rows(rIndex).DefaultCellStyle.BackColor = Color.Red
                        ElseIf Int(.Item("チーム数")) = 0 Then
                            DGV.Rows(rIndex).DefaultCellStyle.BackColor = Color.LightBlue
                        ElseIf Int(.Item("未入力")) = 0 Then
                            DGV.Rows(rIndex).DefaultCellStyle.BackColor = Color.LightGreen
                        End If

                        ' UID is the 競技番号 that InputDetail and the order dialog use to find the
                        ' event's records.
                        DGV.Rows(rIndex).Cells("UID").Value = .Item("競技番号")
                    End If
                End With
            End While
        End With
        Dreader.Close()
        cn.Close()
        ' Mono's grid keeps earlier rows selected when a row is selected in code, although
        ' MultiSelect is False, so the selection is cleared before each such choice.
        DGV.ClearSelection()
        If DGV.Rows.Count > 0 Then DGV.Rows(SelectedRowIndex).Selected = True
        ' Shows when the list was last rebuilt.
        lblChangeTime.Text = DateAndTime.Now.ToShortTimeString & " 更新"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub BtnReFlesh_Click(sender As Object, e As EventArgs) Handles BtnReFlesh.Click
        Call DataReflesh()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids while keeping the selected event, the selected entry and both scroll
    ''' positions. Each index stays 0 when nothing is selected, which is the state after a timer
    ''' tick clears the selection.
    ''' </summary>
    Private Sub DataReflesh()
        Dim SelectedRowIndex As Integer
        Dim FirstIndex As Integer
        Dim FirstDetailIndex As Integer
        Dim SelectedRowIndexDetail As Integer
        If Not (DGV.SelectedRows.Count = 0) Then
            SelectedRowIndex = DGV.SelectedRows(0).Index
            FirstIndex = DGV.FirstDisplayedScrollingRowIndex
        End If

        If Not (DGVDetail.SelectedRows.Count = 0) Then
            SelectedRowIndexDetail = DGVDetail.SelectedRows(0).Index
            FirstDetailIndex = DGVDetail.FirstDisplayedScrollingRowIndex
        End If

        Call AllCheck()
        ' An empty event list leaves nothing to reselect.
        If DGV.Rows.Count = 0 Then Exit Sub
        DGV.Rows(SelectedRowIndex).Selected = True
        DGV.FirstDisplayedScrollingRowIndex = FirstIndex
        Call InputDetail(SelectedRowIndex)
        ' InputDetail has already selected the first entry when there is one; that choice is
        ' replaced by the saved entry and its member list.
        If Not (DGVDetail.SelectedRows.Count = 0) Then
            DGVDetail.ClearSelection()
            DGVDetail.Rows(SelectedRowIndexDetail).Selected = True
            Call SetMember(SelectedRowIndexDetail)
            DGVDetail.FirstDisplayedScrollingRowIndex = FirstDetailIndex
        End If

    End Sub

    ''' <summary>
    ''' Fills the entry grid for the event in the given DGV row, found by its hidden UID, with one
    ''' row per 記録 row in 組 and 水路 order. It then writes a summary of entries still missing swimmers
    ''' into TbxMes. The hidden columns carry what SetMember, ToggleKiken and OrderInputFormOpen
    ''' need.
    ''' </summary>
    Private Sub InputDetail(rowindex As Integer)

        Dim intUID As Integer = CInt(DGV.Rows(rowindex).Cells("UID").Value)
        Call TimerReset()
        Call SetConnectionString(My.Settings.V6Servername)
        cn.Open()
        With DGVDetail
            .Rows.Clear()
            .Columns.Clear()
            .RowTemplate.Height = 30
            .AllowUserToAddRows = False

            .Columns.Add("Lane", "組-レーン")
            .Columns.Add("Team", "チーム名")
            .Columns.Add("Kiken", "事由")
            .Columns.Add("TCheck", "TCheck")
            .Columns.Add("1st", "1st")
            .Columns.Add("2nd", "2nd")
            .Columns.Add("3rd", "3rd")
            .Columns.Add("4th", "4th")
            .Columns.Add("UID", "UID")
            .Columns.Add("KUMI", "KUMI")
            .Columns.Add("SUIRO", "SUIRO")
            .Columns.Add("TeamID", "TeamID")

            .Columns("Lane").Width = 80
            .Columns("Lane").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns("Team").Width = 150
            .Columns("Kiken").Width = 60

            .Columns("TCheck").Visible = False
            .Columns("1st").Visible = False
            .Columns("2nd").Visible = False
            .Columns("3rd").Visible = False
            .Columns("4th").Visible = False
            .Columns("UID").Visible = False
            .Columns("KUMI").Visible = False
            .Columns("SUIRO").Visible = False
            .Columns("TeamID").Visible = False

            ' TCheck is 0 when no relay team joins, 1 when 事由入力ステータス is 1, and 2 when any of the
            ' four swimmer names is null. It is 3 when all four names are found. A swimmer number
            ' of 0 matches no 選手 row, so it counts as missing.
            cmd.CommandText = String.Format("SELECT 記録.競技番号, 記録.組, 記録.水路, 記録.棄権印刷マーク, 記録.事由入力ステータス, 記録.オープン,リレーチーム.登録団体, リレーチーム.チーム名
                        ,選手_1.氏名 AS [1st], 選手_2.氏名 AS [2nd], 選手_3.氏名 AS [3rd], 選手_4.氏名 AS [4th]
                        ,(CASE WHEN チーム名 IS NULL THEN 0 ELSE (CASE WHEN 事由入力ステータス = 1 THEN 1 ELSE (CASE WHEN 選手_1.氏名 IS NULL OR 選手_2.氏名 IS NULL OR 選手_3.氏名 IS NULL OR 選手_4.氏名 IS NULL THEN 2 ELSE 3 END ) END ) END ) TCheck
                        FROM ((((記録
                        LEFT JOIN リレーチーム ON 記録.選手番号 = リレーチーム.チーム番号 AND 記録.大会番号 = リレーチーム.大会番号)
                        LEFT JOIN 選手 AS 選手_1 ON 記録.第１泳者 = 選手_1.選手番号 AND 記録.大会番号 = 選手_1.大会番号)
                        LEFT JOIN 選手 AS 選手_2 ON 記録.第２泳者 = 選手_2.選手番号 AND 記録.大会番号 = 選手_2.大会番号)
                        LEFT JOIN 選手 AS 選手_3 ON 記録.第３泳者 = 選手_3.選手番号 AND 記録.大会番号 = 選手_3.大会番号)
                        LEFT JOIN 選手 AS 選手_4 ON 記録.第４泳者 = 選手_4.選手番号 AND 記録.大会番号 = 選手_4.大会番号
                        WHERE 記録.競技番号={0} AND 記録.大会番号 = {1} ORDER BY 組,水路", intUID, My.Settings.TaikaiNo)
            DreaderTeam = cmd.ExecuteReader

            While DreaderTeam.Read
                With DreaderTeam
                    Dim rIndex As Integer = DGVDetail.Rows.Add
                    ' 水路 50, 51, 52 and 54 are reserve slots shown by name. Other values show as
                    ' heat-lane: 組 2 with 水路 5 gives "2-5", or "2-4" when HoseiZero shifts a
                    ' 10-lane zero-course event.
                    Select Case .Item("水路")
                        Case 50
                            DGVDetail.Rows(rIndex).Cells("Lane").Value = "第１補欠"
                        Case 51
                            DGVDetail.Rows(rIndex).Cells("Lane").Value = "第２補欠"
                        Case 52
                            DGVDetail.Rows(rIndex).Cells("Lane").Value = "第３補欠"
                        Case 54
                            DGVDetail.Rows(rIndex).Cells("Lane").Value = "第４補欠"
                        Case Else
                            DGVDetail.Rows(rIndex).Cells("Lane").Value = .Item("組") & "-" & HoseiZero(Int(.Item("水路")), CInt(DGV.Rows(rowindex).Cells("Suiro").Value))
                    End Select
                    DGVDetail.Rows(rIndex).Cells("Team").Value = .Item("チーム名").ToString.Trim
                    ' Appends OP when オープン is 1, as in "棄権OP".
                    DGVDetail.Rows(rIndex).Cells("Kiken").Value = .Item("棄権印刷マーク").ToString().Trim & If(.Item("オープン") = 1, "OP", "")
                    DGVDetail.Rows(rIndex).Cells("TCheck").Value = Int(.Item("TCheck"))
                    DGVDetail.Rows(rIndex).Cells("1st").Value = .Item("1st").ToString.Trim
                    DGVDetail.Rows(rIndex).Cells("2nd").Value = .Item("2nd").ToString.Trim
                    DGVDetail.Rows(rIndex).Cells("3rd").Value = .Item("3rd").ToString.Trim
                    DGVDetail.Rows(rIndex).Cells("4th").Value = .Item("4th").ToString.Trim
                    DGVDetail.Rows(rIndex).Cells("UID").Value = .Item("競技番号")
                    DGVDetail.Rows(rIndex).Cells("KUMI").Value = .Item("組")
                    DGVDetail.Rows(rIndex).Cells("SUIRO").Value = .Item("水路")
                    DGVDetail.Rows(rIndex).Cells("TeamID").Value = .Item("登録団体")

                    ' Colours follow TCheck: white for no team, yellow for status 1, pink for
                    ' missing swimmers, light green for a complete order.
                    Select Case .Item("TCheck")
                        Case 0
                            DGVDetail.Rows(rIndex).DefaultCellStyle.BackColor = Color.White
                        Case 1
                            DGVDetail.Rows(rIndex).DefaultCellStyle.BackColor = Color.Yellow
                        Case 2
                            DGVDetail.Rows(rIndex).DefaultCellStyle.BackColor = Color.Pink
                        Case 3
                            DGVDetail.Rows(rIndex).DefaultCellStyle.BackColor = Color.LightGreen
                    End Select

                End With
            End While


            DGVDetail.ClearSelection()

        End With
        cn.Close()
        If DGVDetail.Rows.Count > 0 Then
            DGVDetail.Rows(0).Selected = True
        End If

        ' The countdown line from AllCheck is cut off, so the message shows only the first line of
        ' the event name; InStr is 1-based, hence the minus one.
        Dim Dispstr As String = DGV.Rows(rowindex).Cells("Disp").Value.ToString
        If Dispstr.Contains(Environment.NewLine) Then
            Dispstr = Dispstr.Substring(0, InStr(Dispstr, Environment.NewLine) - 1)

        End If
        TbxMes.Text = "No." & DGV.Rows(rowindex).Cells("No").Value & "  " & Dispstr & vbCrLf & vbCrLf
        ' A fully entered event gets only the completion sentence; otherwise each entry with
        ' TCheck 2 is listed.
        If DGV.Rows(rowindex).Cells("RestNo").Value = 0 Then
            TbxMes.Text &= "すべてのチームの入力が完了しています。"
        Else
            For Cnt As Integer = 0 To DGVDetail.Rows.Count - 1
                If DGVDetail.Rows(Cnt).Cells("TCheck").Value = 2 Then
                    If DGVDetail.Rows(Cnt).Cells("Lane").Value.ToString.Contains("補欠") Then
                        ' Reserves are listed by their label, because they have no heat and lane.
                        TbxMes.Text &= DGVDetail.Rows(Cnt).Cells("Lane").Value.ToString & "　　" & DGVDetail.Rows(Cnt).Cells("Team").Value & vbCrLf
                    Else
                        ' "2-5" becomes "2組5", then レーン and the team name are appended.
                        TbxMes.Text &= DGVDetail.Rows(Cnt).Cells("Lane").Value.ToString.Replace("-", "組") & "レーン　" & DGVDetail.Rows(Cnt).Cells("Team").Value & vbCrLf
                    End If
                End If
            Next
            TbxMes.Text &= vbCrLf & vbCrLf & "以上のチームのリレーオーダーはまだ入力されていません。" & vbCrLf
            TbxMes.Text &= "このテキストボックスに表示されている内容をコピー＆ペーストすることができます。" & vbCrLf & vbCrLf
        End If

    End Sub
    ''' <summary>
    ''' With the zero course in use and a 10-lane event, the shown lane is one below the stored 水路:
    ''' stored 1 shows 0 and stored 10 shows 9. Any other lane count returns 水路 unchanged.
    ''' </summary>
    Private Function HoseiZero(Suiro As Integer, LaneCount As Integer) As String
        Dim returnStr As String = CStr(Suiro)
        ' LaneCount is the event's hidden Suiro value, so an event run on fewer than 10 lanes is
        ' never shifted, even with the zero course on.
        If LaneCount = 10 And blnZero Then
            returnStr = CStr(Suiro - 1)
        End If
        Return returnStr
    End Function

    ''' <summary>
    ''' Only a left click on a cell reloads; clicks on headers or empty space are ignored.
    ''' </summary>
    Private Sub DGV_MouseUp(sender As Object, e As MouseEventArgs) Handles DGV.MouseUp
        Dim hit As System.Windows.Forms.DataGridView.HitTestInfo = DGV.HitTest(e.X, e.Y)
        Dim SelectedRowIndex As Integer
        Dim FirstIndex As Integer
        ' The scroll position is read before AllCheck rebuilds the rows and is reapplied
        ' afterwards, so the list does not jump to the top.
        FirstIndex = DGV.FirstDisplayedScrollingRowIndex

        If e.Button = System.Windows.Forms.MouseButtons.Left And hit.Type = System.Windows.Forms.DataGridViewHitTestType.Cell Then
            SelectedRowIndex = hit.RowIndex

            ' The whole list is reloaded on each click, so counts and colours are fresh and the
            ' refresh timer restarts.
            Call AllCheck()
            DGVMember.Rows.Clear()

            DGV.ClearSelection()
            DGV.Rows(SelectedRowIndex).Selected = True
            Call InputDetail(SelectedRowIndex)
            DGV.FirstDisplayedScrollingRowIndex = FirstIndex

            DGVDetail.Select()
            If DGVDetail.Rows.Count > 0 Then
                DGVDetail.CurrentCell = DGVDetail.Rows(0).Cells(0)
            End If
        End If
    End Sub

    Private Sub DGVDetail_MouseDown(sender As Object, e As MouseEventArgs) Handles DGVDetail.MouseDown
        Dim hit As System.Windows.Forms.DataGridView.HitTestInfo = DGVDetail.HitTest(e.X, e.Y)

        If e.Button = System.Windows.Forms.MouseButtons.Left And hit.Type = System.Windows.Forms.DataGridViewHitTestType.Cell Then
            Dim SelectedRowIndex As Integer = hit.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the member grid for one entry row. The four names appear only when TCheck is 3, so
    ''' an incomplete entry shows an empty list. RowEnter calls this, so every change of entry row
    ''' refreshes it.
    ''' </summary>
    Private Sub SetMember(rowindex As Integer)
        Call TimerReset()

        DGVMember.Rows.Clear()
        DGVMember.Columns.Clear()
        DGVMember.RowTemplate.Height = 30
        DGVMember.AllowUserToAddRows = False

        DGVMember.Columns.Add("Order", "オーダー")
        DGVMember.Columns.Add("Name", "氏名")

        DGVMember.Columns("Order").Width = 80
        DGVMember.Columns("Order").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGVMember.Columns("Name").Width = 150

        If DGVDetail.Rows(rowindex).Cells("TCheck").Value = 3 Then
            Dim rIndex As Integer = DGVMember.Rows.Add
            DGVMember.Rows(rIndex).Cells("Order").Value = "第１泳者"
            DGVMember.Rows(rIndex).Cells("Name").Value = DGVDetail.Rows(rowindex).Cells("1st").Value
            rIndex = DGVMember.Rows.Add
            DGVMember.Rows(rIndex).Cells("Order").Value = "第２泳者"
            DGVMember.Rows(rIndex).Cells("Name").Value = DGVDetail.Rows(rowindex).Cells("2nd").Value
            rIndex = DGVMember.Rows.Add
            DGVMember.Rows(rIndex).Cells("Order").Value = "第３泳者"
            DGVMember.Rows(rIndex).Cells("Name").Value = DGVDetail.Rows(rowindex).Cells("3rd").Value
            rIndex = DGVMember.Rows.Add
            DGVMember.Rows(rIndex).Cells("Order").Value = "第４泳者"
            DGVMember.Rows(rIndex).Cells("Name").Value = DGVDetail.Rows(rowindex).Cells("4th").Value
        End If
        ' With no current cell and no selection, no member row shows as highlighted.
        DGVMember.CurrentCell = Nothing
        DGVMember.ClearSelection()
    End Sub


    ''' <summary>
    ''' Restarts the application, so Load shows the meet selection dialog again.
    ''' </summary>
    Private Sub BtnChangeMDB_Click(sender As Object, e As EventArgs)
        Application.Restart()
    End Sub

    ''' <summary>
    ''' Three confirmations, each defaulting to cancel, guard the update, and the last one names the
    ''' event. The update sets the four swimmer slots of the 記録マスター rows with the event's UID to 0,
    ''' then the lists are rebuilt.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs)
        If MessageBox.Show("選択されている競技のすべてのオーダーを消去します。",
                           "確認",
                           MessageBoxButtons.OKCancel,
                           MessageBoxIcon.Information,
                           MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
            Exit Sub
        End If
        Dim SelectedRowIndex As Integer = DGV.SelectedRows(0).Index
        Dim intUID As Integer = CInt(DGV.Rows(SelectedRowIndex).Cells("UID").Value)
        Dim strKyoginame As String = DGV.Rows(SelectedRowIndex).Cells("Disp").Value
        If MessageBox.Show("消去したオーダーは再入力が必要です。",
                           "確認",
                           MessageBoxButtons.OKCancel,
                           MessageBoxIcon.Exclamation,
                           MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
            Exit Sub
        End If

        If MessageBox.Show("本当に" & strKyoginame & "に入力されているオーダーをすべて消去してもいいですか？",
                           "最終確認",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Exclamation,
                           MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        Call SetConnectionString(My.Settings.V6Servername)
        cn.Open()

        cmd.CommandText = String.Format("UPDATE 記録マスター SET 記録マスター.第１泳者 = 0, 記録マスター.第２泳者 = 0, 記録マスター.第３泳者 = 0, 記録マスター.第４泳者 = 0 WHERE (((記録マスター.UID)={0}));", intUID)
        cmd.ExecuteNonQuery()
        cn.Close()

        Call AllCheck()
        DGV.Rows(SelectedRowIndex).Selected = True
        Call InputDetail(SelectedRowIndex)
        ' The member grid is emptied because the names it showed were just cleared.
        DGVMember.Rows.Clear()
    End Sub

    Private Sub DGVDetail_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGVDetail.CellMouseDoubleClick
        ' Column index 2 is the 事由 column: a double click there toggles withdrawal, and a double
        ' click anywhere else opens the order dialog.
        If e.ColumnIndex = 2 Then
            Call ToggleKiken()
        Else
            Call OrderInputFormOpen()
        End If
    End Sub

    ''' <summary>
    ''' Asks first, then switches one entry between 棄権 and normal, keyed by meet, 競技番号, 組 and 水路.
    ''' Rows with TCheck 0 have no team and are left alone. Any other answer still ends in
    ''' DataReflesh, which rebuilds all grids.
    ''' </summary>
    Private Sub ToggleKiken()
        Dim SelectedRowIndexDetail As Integer = DGVDetail.SelectedRows(0).Index
        Dim SelectedRowIndex As Integer = 0
        Try
            SelectedRowIndex = DGV.SelectedRows(0).Index
        Catch ex As Exception

        End Try


        If DGVDetail.Rows(SelectedRowIndexDetail).Cells("TCheck").Value = 0 Then '未入力なので何もしない
            Exit Sub
        ElseIf DGVDetail.Rows(SelectedRowIndexDetail).Cells("TCheck").Value = 1 Then
            Dim TeamNameTemp As String = DGVDetail.Rows(SelectedRowIndexDetail).Cells("Team").Value.ToString
            If MessageBox.Show($"「{TeamNameTemp}」の棄権を解除しますか？", "棄権を解除", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                Dim KyogiNoTEMP As Integer = DGV.SelectedRows(0).Cells("UID").Value
                Dim KumiTEMP As Integer = DGVDetail.Rows(SelectedRowIndexDetail).Cells("KUMI").Value
                Dim SuiroTEMP As Integer = DGVDetail.Rows(SelectedRowIndexDetail).Cells("SUIRO").Value
                ' Clearing resets the status to 0 and blanks both marks, so TCheck returns to 2 or
                ' 3 depending on the swimmers.
                cmd.CommandText = String.Format("update 記録
                                set 事由入力ステータス = 0,棄権印刷マーク = '',棄権電光マーク = '',事由表示 = 0
                                where 大会番号 = {0} and 競技番号 = {1} and 組 = {2} and 水路 = {3}", My.Settings.TaikaiNo, KyogiNoTEMP, KumiTEMP, SuiroTEMP)
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
            End If
        Else
            Dim TeamNameTemp As String = DGVDetail.Rows(SelectedRowIndexDetail).Cells("Team").Value.ToString
            If MessageBox.Show($"「{TeamNameTemp}」を棄権にしますか？", "棄権に変更", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                Dim KyogiNoTEMP As Integer = DGV.SelectedRows(0).Cells("UID").Value
                Dim KumiTEMP As Integer = DGVDetail.Rows(SelectedRowIndexDetail).Cells("KUMI").Value
                Dim SuiroTEMP As Integer = DGVDetail.Rows(SelectedRowIndexDetail).Cells("SUIRO").Value
                ' 事由表示 becomes 7 for a normal entry and 13 for an open entry. Status 1 makes
                ' TCheck 1 and drops the entry from both counts in AllCheck.
                cmd.CommandText = String.Format("update 記録
                                set 事由入力ステータス = 1,棄権印刷マーク = '棄権',棄権電光マーク = 'DNS',事由表示 = case when オープン = 0 then 7 else 13 end
                                where 大会番号 = {0} and 競技番号 = {1} and 組 = {2} and 水路 = {3}", My.Settings.TaikaiNo, KyogiNoTEMP, KumiTEMP, SuiroTEMP)
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
            End If
        End If

        Call DataReflesh()
    End Sub

    Private Sub DGVDetail_KeyDown(sender As Object, e As KeyEventArgs) Handles DGVDetail.KeyDown
        ' Enter is consumed, so the grid does not move to the next row before the dialog opens;
        ' AllCheck afterwards refreshes the counts.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Call OrderInputFormOpen()
            Call AllCheck()
        End If

    End Sub

    ''' <summary>
    ''' Opens the order dialog for the selected entry. On OK it rebuilds the grids and puts both
    ''' selections and scroll positions back.
    ''' </summary>
    Private Sub OrderInputFormOpen()
        If DGVDetail.SelectedRows.Count = 0 Then Exit Sub
        Dim Order As OrderInput = New OrderInput
        Dim UKS As UKS = Nothing
        Dim SelectedRowIndexDetailTemp As Integer = DGVDetail.SelectedRows(0).Index
        ' Also copied into the fields, so MainForm_KeyDown can restore the selection after a timer
        ' tick clears it.
        Me.SelectedRowIndexDetailTemp = SelectedRowIndexDetailTemp
        Dim SelectedRowIndexTemp As Integer = DGV.SelectedRows(0).Index
        Me.SelectedRowIndexTemp = SelectedRowIndexTemp
        ' Only entries that have a team and are not withdrawn (TCheck 2 or 3) can be edited.
        If DGVDetail.Rows(SelectedRowIndexDetailTemp).Cells("TCheck").Value < 2 Then Exit Sub
        UKS.UID = DGVDetail.Rows(SelectedRowIndexDetailTemp).Cells("UID").Value
        UKS.KUMI = DGVDetail.Rows(SelectedRowIndexDetailTemp).Cells("KUMI").Value
        UKS.SUIRO = DGVDetail.Rows(SelectedRowIndexDetailTemp).Cells("SUIRO").Value
        UKS.Disp = DGV.Rows(SelectedRowIndexTemp).Cells("Disp").Value
        UKS.Team = DGVDetail.Rows(SelectedRowIndexDetailTemp).Cells("Team").Value
        ' Lane is the shown lane number: 水路 10 becomes 9 in a 10-lane zero-course event, and the
        ' string from HoseiZero is converted to Integer.
        UKS.Lane = HoseiZero(DGVDetail.Rows(SelectedRowIndexDetailTemp).Cells("SUIRO").Value,
                             CInt(DGV.Rows(SelectedRowIndexTemp).Cells("Suiro").Value))
        UKS.TeamID = DGVDetail.Rows(SelectedRowIndexDetailTemp).Cells("TeamID").Value
        Debug.Print("********************")
        Debug.Print(Strings.Left(UKS.TeamID, 2))
        ' A four-character team code gets a leading zero, so "1234" becomes "01234".
        If Len(UKS.TeamID) = 4 Then
            UKS.TeamID = "0" & UKS.TeamID
        End If

        ' The timer stays off while the modal dialog is open, so no refresh rebuilds the grids
        ' under it. Afterwards it is restarted with the full interval.
        RelayRefleshTimer.Enabled = False
        Order.ShowDialog(Me, UKS)
        If Order.DialogResult = DialogResult.OK Then
            Dim FirstIndex As Integer = DGV.FirstDisplayedScrollingRowIndex
            Dim DetailFirstIndex As Integer = DGVDetail.FirstDisplayedScrollingRowIndex

            Call AllCheck()
            DGVMember.Rows.Clear()
            DGV.Rows(SelectedRowIndexTemp).Selected = True
            Call InputDetail(SelectedRowIndexTemp)
            DGVDetail.ClearSelection()
            DGVDetail.Rows(SelectedRowIndexDetailTemp).Selected = True
            ' Moves the current cell to the saved entry and keeps the column the current cell had.
            DGVDetail.CurrentCell = DGVDetail(DGVDetail.CurrentCell.ColumnIndex, SelectedRowIndexDetailTemp)
            DGV.FirstDisplayedScrollingRowIndex = FirstIndex
            DGVDetail.FirstDisplayedScrollingRowIndex = DetailFirstIndex
        Else
            DGV.Rows(SelectedRowIndexTemp).Selected = True
            DGVDetail.Rows(SelectedRowIndexDetailTemp).Selected = True
        End If

        Order.Dispose()
        RelayRefleshTimer.Interval = TimerReflesh
        RelayRefleshTimer.Enabled = True
        DGVDetail.Rows(SelectedRowIndexDetailTemp).Selected = True
    End Sub
    Private Sub DGVDetail_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DGVDetail.RowEnter
        Call SetMember(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Draws a 6-pixel brown line under an entry row when the next row is in another 組 or is the
    ''' first reserve, which separates the heats on screen.
    ''' </summary>
    Private Sub DGVDetail_RowPostPaint(ByVal sender As System.Object,
                                       ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DGVDetail.RowPostPaint
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        If dgv.Rows.Count = 0 Then
            Return
        End If
        ' The line runs from the right edge of the row headers to the end of the visible columns,
        ' shifted by the horizontal scroll offset.
        Dim pen As New Pen(Color.Brown, 6)
        '左端のX座標
        Dim x As Integer =
                CInt(IIf(dgv.RowHeadersVisible, dgv.RowHeadersWidth, 0))
        '下端のY座標(罫線の1本目は太さ0)
        Dim y As Integer = e.RowBounds.Top + e.RowBounds.Height - 1
        '右端のX座標(罫線の1本目は太さ0)
        Dim x2 As Integer = x + dgv.Columns.GetColumnsWidth(
            DataGridViewElementStates.Visible) -
            dgv.HorizontalScrollingOffset + 1

        ' The last row has no following row to compare with, so it gets no line.
        If e.RowIndex <> dgv.Rows.Count - 1 Then
            If dgv.Rows(e.RowIndex).Cells("KUMI").Value <> dgv.Rows(e.RowIndex + 1).Cells("KUMI").Value Or
                dgv.Rows(e.RowIndex + 1).Cells("Lane").Value.ToString.Contains("第１補欠") Then


                e.Graphics.DrawLine(pen, x, y, x2, y)
            End If
        End If
        pen.Dispose()
    End Sub

    ''' <summary>
    ''' Left and Right arrows move to the previous or next event, stopping at either end, and reload
    ''' everything; other keys do nothing here. When no event is selected, the first key press only
    ''' restores the stored selection.
    ''' </summary>
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim SelectedRowIndex As Integer
        If DGV.Rows.Count = 0 Then Exit Sub
        If DGV.SelectedRows.Count <= 0 Then
            DGV.Rows(Me.SelectedRowIndexTemp).Selected = True
            Call InputDetail(Me.SelectedRowIndexTemp)
            If DGVDetail.Rows.Count > 0 Then DGVDetail.Rows(Me.SelectedRowIndexDetailTemp).Selected = True

            Exit Sub
        Else
            SelectedRowIndex = DGV.SelectedRows(0).Index
        End If
        Select Case e.KeyCode
            Case Keys.Left
                If DGV.SelectedRows(0).Index > 0 Then
                    SelectedRowIndex = DGV.SelectedRows(0).Index - 1
                End If
            Case Keys.Right
                If DGV.SelectedRows(0).Index < DGV.Rows.Count - 1 Then
                    SelectedRowIndex = DGV.SelectedRows(0).Index + 1
                End If
            Case Else
                Exit Sub
        End Select


        Dim FirstIndex As Integer = DGV.FirstDisplayedScrollingRowIndex
        Call AllCheck()
        DGV.FirstDisplayedScrollingRowIndex = FirstIndex
        DGV.ClearSelection()
        DGV.Rows(SelectedRowIndex).Selected = True
        ' Keeps the new row about ten rows below the top, so row 12 puts row 3 first. For rows 0
        ' to 9, the list scrolls only when the row is above the first shown row.
        If SelectedRowIndex > 9 Then
            DGV.FirstDisplayedScrollingRowIndex = SelectedRowIndex - 9
        ElseIf SelectedRowIndex < FirstIndex Then
            DGV.FirstDisplayedScrollingRowIndex = SelectedRowIndex
        End If

        DGVMember.Rows.Clear()
        Call InputDetail(SelectedRowIndex)
        ' Focus passes through DGV and ends on the entry grid, so the next Enter opens its first
        ' entry.
        DGV.Select()
        DGVDetail.Select()
        If DGVDetail.Rows.Count > 0 Then
            DGVDetail.CurrentCell = DGVDetail.Rows(0).Cells(0)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim AttentionForm As Attention = New Attention
        AttentionForm.ShowDialog()
        AttentionForm.Dispose()
    End Sub

    Private Sub RelayRefleshTimer_Tick(sender As Object, e As EventArgs) Handles RelayRefleshTimer.Tick
        ' No selected event means an earlier tick has stored the indices and no key has restored
        ' them since, so they are kept.
        Dim blnStored As Boolean = (DGV.SelectedRows.Count = 0)
        Call DataReflesh()
        ' After the automatic refresh, the current event and lane indices are stored, and then the
        ' selection and the detail grids are emptied. On the next key press, MainForm_KeyDown
        ' finds no selected event row and restores both from these fields. An event without lanes
        ' stores the first lane.
        If Not blnStored Then
            SelectedRowIndexTemp = DGV.SelectedRows(0).Index
            SelectedRowIndexDetailTemp = If(DGVDetail.SelectedRows.Count > 0, DGVDetail.SelectedRows(0).Index, 0)
        End If
        ' After the tick, only the event list is shown until a key press or click loads an event
        ' again.
        DGV.ClearSelection()
        DGVDetail.Rows.Clear()
        DGVMember.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Disabling and re-enabling the timer restarts its countdown from the full 59000 ms, so every
    ''' rebuild or click pushes the next automatic refresh back.
    ''' </summary>
    Private Sub TimerReset()
        RelayRefleshTimer.Enabled = False
        RelayRefleshTimer.Interval = TimerReflesh
        RelayRefleshTimer.Enabled = True
    End Sub
End Class
