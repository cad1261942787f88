' Lets the user pick a row from the 大会設定 table and returns its 大会番号 through TaikaiNo, with
' DialogResult set to OK. On load it checks the saved server first, showing Main_ServerSelect if
' that check fails. The grid query uses the shared cn and cmd from Module_Sub, so it reads
' whichever server's connection string was set by the last check.
Option Explicit On
Public Class Main_SelectTaikai
    Public Property TaikaiNo As Integer = 0
    Private Sub Main_SelectTaikai_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'サーバー接続を確認する。
        If CheckServerConnection(My.Settings.V6Servername) = False Then
            '接続に失敗した場合
            Dim F As New Main_ServerSelect
            ' The list loads only after 設定完了, which needs a successful check; otherwise it stays
            ' empty until サーバーの選択 succeeds.
            If F.ShowDialog() <> DialogResult.OK Then Exit Sub
        End If
        RefleshTaikai() '大会リストを表示
    End Sub

    Private Sub RefleshTaikai()
        cmd = cn.CreateCommand
        ' Rows with 大会番号 of 0 or less are left out; 期間 shows one value when start equals end,
        ' otherwise "start～end".
        cmd.CommandText = "SELECT 大会番号 AS No,大会名１ AS 大会名," & _
                          "(CASE WHEN 始期間 = 終期間 THEN 始期間 " & _
                          "ELSE 始期間 + '～' + 終期間 END) AS 期間 FROM 大会設定 WHERE 大会番号 > 0"
        Dim DT As New DataTable
        Dim DA As New SqlClient.SqlDataAdapter(cmd)
        DA.Fill(DT)

        dgvTaikai.DataSource = DT
        With dgvTaikai
            ' Column indexes follow the SELECT order: No, 大会名, 期間.
            .Columns(0).Width = 30
            .Columns(1).Width = 400
            .Columns(2).Width = 150
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
    End Sub
    '大会を選択せず閉じる
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    'サーバーを選択するフォームを呼び出す
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The form is hidden while the server dialog is open and shown again afterwards; the grid
        ' is reloaded only if that dialog returns OK.
        Me.Visible = False
        Dim F As New Main_ServerSelect
        F.ShowDialog()
        Me.Visible = True
        If F.DialogResult = DialogResult.OK Then
            RefleshTaikai()
        End If
    End Sub
    'dgvTaikaiがダブルクリックされた時
    Private Sub DgvTaikai_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgvTaikai.MouseDoubleClick
        AfterTaikaiSelect()
    End Sub
    'Select選択時に行う処理
    Private Sub AfterTaikaiSelect()
        Try
            ' If this throws, for example with no current row in an empty grid, the exception is
            ' swallowed, so the form stays open and TaikaiNo keeps its old value.
            If IsNumeric(dgvTaikai.CurrentRow.Cells(0).Value) Then '大会番号を取得
                TaikaiNo = dgvTaikai.CurrentRow.Cells(0).Value
                ' Setting DialogResult before Close lets the caller read TaikaiNo once ShowDialog
                ' returns OK.
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    'S選択ボタン
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        AfterTaikaiSelect()
    End Sub
End Class
