Imports System.Drawing

Public Class ServerSelectionTests
    <Fact>
    Public Sub NameThatAnswersShowsBlueMessageEnablesFinishAndIsSavedWithInstance()
        ResetDatabase()
        Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername = ""
        OnUiThread(Sub()
                       Using dialog As New Main_ServerSelect
                           dialog.Show()
                           dialog.TbxServerName.Text = "localhost"
                           dialog.CheckServerConnection.PerformClick()
                           Assert.Equal("Server Name = localhost\SQLEXPRESS" & vbNewLine & "サーバーとの接続に成功しました。", dialog.tbxMessage.Text)
                           Assert.Equal(Color.LightSkyBlue, dialog.tbxMessage.BackColor)
                           Assert.True(dialog.Button2.Enabled)
                       End Using
                   End Sub)
        Assert.Equal("localhost\SQLEXPRESS", Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername)
    End Sub

    <Fact>
    Public Sub NameThatNoServerAnswersShowsRedMessageAndKeepsFinishDisabled()
        ResetDatabase()
        Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername = ""
        OnUiThread(Sub()
                       Using dialog As New Main_ServerSelect
                           dialog.Show()
                           dialog.TbxServerName.Text = "nosuchserver"
                           dialog.CheckServerConnection.PerformClick()
                           Assert.Equal("Server Name = nosuchserver\SQLEXPRESS" & vbNewLine & "サーバーに接続できません！！！", dialog.tbxMessage.Text)
                           Assert.Equal(Color.OrangeRed, dialog.tbxMessage.BackColor)
                           Assert.False(dialog.Button2.Enabled)
                       End Using
                   End Sub)
    End Sub
End Class
