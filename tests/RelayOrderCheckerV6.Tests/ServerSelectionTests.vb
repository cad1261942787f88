Imports System.Drawing

Public Class ServerSelectionTests
    ''' <summary>Types a server name in the dialog and presses 接続確認; gives the message, its colour and whether 設定完了 is enabled.</summary>
    Private Shared Function CheckName(name As String) As Tuple(Of String, Color, Boolean)
        ResetDatabase()
        ' The saved name is emptied first, so each test can see whether a check writes it.
        Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername = ""
        Dim result As Tuple(Of String, Color, Boolean) = Nothing
        OnUiThread(Sub()
                       Using dialog As New Main_ServerSelect
                           ' Show, not ShowDialog, keeps the dialog non-modal, so the clicks below
                           ' run on this thread without blocking.
                           dialog.Show()
                           dialog.TbxServerName.Text = name
                           dialog.CheckServerConnection.PerformClick()
                           result = Tuple.Create(dialog.tbxMessage.Text, dialog.tbxMessage.BackColor, dialog.Button2.Enabled)
                       End Using
                   End Sub)
        Return result
    End Function

    <Fact>
    Public Sub NameThatAnswersShowsBlueMessageEnablesFinishAndIsSavedWithInstance()
        ' A bare name gains \SQLEXPRESS both in the message and in the saved setting; success
        ' gives LightSkyBlue and enables Button2.
        Assert.Equal(Tuple.Create("Server Name = localhost\SQLEXPRESS" & vbNewLine & "サーバーとの接続に成功しました。", Color.LightSkyBlue, True), CheckName("localhost"))
        Assert.Equal("localhost\SQLEXPRESS", Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername)
    End Sub

    <Fact>
    Public Sub NameThatNoServerAnswersShowsRedMessageAndKeepsFinishDisabled()
        ' A failed check turns the message OrangeRed, keeps Button2 disabled and saves nothing.
        Assert.Equal(Tuple.Create("Server Name = nosuchserver\SQLEXPRESS" & vbNewLine & "サーバーに接続できません！！！", Color.OrangeRed, False), CheckName("nosuchserver"))
        Assert.Equal("", Global.RelayOrderCheckerV6.My.MySettings.Default.V6Servername)
    End Sub
End Class
