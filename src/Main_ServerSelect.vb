' Tests a server name typed by the user and, on success, stores it in My.Settings.V6Servername and
' enables 設定完了, which closes the dialog with OK. On load, a previously stored name is filled in
' and checked at once.
Option Explicit On
Public Class Main_ServerSelect
    '接続確認ボタン
    Private Sub CheckServerConnection_Click(sender As Object, e As EventArgs) Handles CheckServerConnection.Click
        ' 設定完了 is turned off first, so it stays off after a failed check even if an earlier check
        ' succeeded.
        Button2.Enabled = False
        tbxMessage.Visible = False
        Dim ServerName As String = TbxServerName.Text
        ' The match ignores case, so "PC01" becomes "PC01\SQLEXPRESS" while "pc01\SqlExpress" is
        ' kept as is.
        If ServerName.ToLower.Contains("\sqlexpress") = False Then
            ServerName &= "\SQLEXPRESS"
        End If
        If Module_Sub.CheckServerConnection(ServerName) = True Then
            'サーバーとの接続に成功した場合
            SuccessConnection(ServerName)
        Else
            tbxMessage.Text = "Server Name = " & ServerName & vbNewLine & _
                                  "サーバーに接続できません！！！"
            tbxMessage.BackColor = Color.OrangeRed
            tbxMessage.Visible = True
        End If
    End Sub
    '接続できた時の処理
    Private Sub SuccessConnection(ByVal ServerName As String)
        tbxMessage.Text = "Server Name = " & ServerName & vbNewLine & _
                          "サーバーとの接続に成功しました。"
        tbxMessage.BackColor = Color.LightSkyBlue
        tbxMessage.Visible = True
        Button2.Enabled = True
        ' The name is saved as soon as the check passes, so it is kept for the next startup check
        ' even if the dialog is then closed without 設定完了.
        My.Settings.V6Servername = ServerName
        My.Settings.Save()
    End Sub
    '設定完了ボタン
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ServerSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '以前の通信結果の値が残っていれば表示する
        If My.Settings.V6Servername.Length > 0 Then
            TbxServerName.Text = My.Settings.V6Servername
            CheckServerConnection_Click(sender, e)
        End If

    End Sub
End Class
