' Lists the Access databases named swim*.mdb in one folder, showing each meet's number, name and
' dates in a grid. The folder comes from My.Settings.ResultFile at load, and the folder picker can
' change it. Each load or folder change rebuilds the grid through ChangeData. Picking a row with
' the close button or a double-click stores that file's path in My.Settings.ResultDataFileName and
' then shows MainForm.
Imports System.IO
Imports System.Data.OleDb

Public Class frmSelectMDB
    Dim Mode As Short = 0

    Private Sub frmSelectMDB_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim dgvColumn As DataGridViewColumn
        Me.DataGridView1.Columns.Add("No", "No")
        Me.DataGridView1.Columns.Add("大会名", "大会名")
        Me.DataGridView1.Columns.Add("Date", "期間")
        Me.DataGridView1.Columns.Add("File", "File")

        ''''カラムの幅を設定
        dgvColumn = Me.DataGridView1.Columns("No")
        dgvColumn.Width = 30
        dgvColumn = Me.DataGridView1.Columns("大会名")
        dgvColumn.Width = 300
        dgvColumn = Me.DataGridView1.Columns("Date")
        dgvColumn.Width = 150
        dgvColumn = Me.DataGridView1.Columns("File")
        ' The hidden File column holds each database's full path, which is read back when a row is
        ' picked.
        dgvColumn.Visible = False

        lblSelectedDirectory.Text = My.Settings.ResultFile

        ChangeData()

    End Sub

    Private Sub btnSelectDirectory_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectDirectory.Click

        FolderBrowserDialog1.SelectedPath = lblSelectedDirectory.Text
        If FolderBrowserDialog1.ShowDialog Then
            Me.lblSelectedDirectory.Text = Me.FolderBrowserDialog1.SelectedPath
            My.Settings.ResultFile = Me.FolderBrowserDialog1.SelectedPath
        End If
        ' This runs even when the folder did not change, so the list is rebuilt on every picker
        ' use.
        ChangeData()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Try
            ' With no rows, CurrentRow is Nothing and this throws. The empty Catch then skips both
            ' the setting and MainForm, but the form still closes.
            My.Settings.ResultDataFileName = Me.DataGridView1.CurrentRow.Cells("File").Value.ToString
            MainForm.Show()
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub ChangeData()
        Dim intNo As Integer
        Dim cn As New OleDbConnection
        Dim rs As OleDbDataReader
        Dim cm As New OleDb.OleDbCommand

        ' The grid is cleared first so that repeated reloads do not duplicate rows.
        Me.DataGridView1.Rows.Clear()

        'ディレクトリがない場合、c:\に誘導する
        If My.Computer.FileSystem.DirectoryExists(lblSelectedDirectory.Text) = False Then
            ' A missing folder also rewrites the label, so the next picker starts at c:\.
            lblSelectedDirectory.Text = "c:\"
        End If

        For Each af As String In My.Computer.FileSystem.GetFiles(lblSelectedDirectory.Text, FileIO.SearchOption.SearchTopLevelOnly, "swim*.mdb")
            Try
                'ＭＤＢデータベースへの接続を定義し、開く
                cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & af & " ;Persist Security Info=False"
                cn.Open()
                'Command オブジェクトの作成
                cm = cn.CreateCommand()

                '大会データを取得
                cm.CommandText = "SELECT 大会設定.* FROM 大会設定"
                rs = cm.ExecuteReader()

                If rs.HasRows = True Then
                    rs.Read()
                    ' A row is added only when the first meet name is non-empty and the two
                    ' characters before the extension are digits. For example, swim07.mdb gives 7,
                    ' which is shown as "07". Because And evaluates both sides, this check runs
                    ' even for an empty name.
                    If rs("大会名１").ToString.Length > 0 And IsNumeric(af.Substring(af.LastIndexOf(".") - 2, 2)) Then
                        intNo = CInt(af.Substring(af.LastIndexOf(".") - 2, 2))
                        Dim str開催期間 As String
                        ' If the start and end dates match, one long date is shown. Otherwise the
                        ' long start date is followed by the end date in month-day form.
                        If rs("始期間") = rs("終期間") Then
                            str開催期間 = CDate(rs("始期間")).ToString("D")
                        Else
                            str開催期間 = CDate(rs("始期間")).ToString("D") & "～" & CDate(rs("終期間")).ToString("M")
                        End If

                        Try
                            'データグリッドにロード
                            Me.DataGridView1.Rows.Add(intNo.ToString("00"), rs("大会名１").ToString, str開催期間, af)
                            ' DoEvents lets the grid repaint while many files load.
                            My.Application.DoEvents()
                        Catch ex As Exception
                            rs.Close()
                            cn.Close()
                        End Try
                    End If
                End If

                rs.Close()
                cn.Close()
            Catch ex As Exception
                cn.Close()
            End Try
        Next
        ' Numbers are stored as two-digit text, so this text sort matches numeric order for 0 to
        ' 99.
        Me.DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Dim hti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X,
                                                                    e.Y)
        ' Only a double-click on a row's cell opens that meet.
        If hti.Type <> DataGridViewHitTestType.Cell Then Exit Sub

        ' Unlike the close button, this path has no Try block around reading the row.
        My.Settings.ResultDataFileName = DataGridView1.CurrentRow.Cells("File").Value.ToString
        MainForm.Show()
        Me.Close()

    End Sub

    Private Sub rdbVer5_CheckedChanged(sender As Object, e As EventArgs)
        ChangeData()
        My.Settings.Version = 5
    End Sub

    Overloads Sub ShowDialog(ByVal intMode As Integer)
        ' The mode value is stored before the modal dialog opens.
        Mode = CShort(intMode)
        MyBase.ShowDialog()
    End Sub
End Class
