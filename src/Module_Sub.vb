''' <summary>
''' Holds the connection and command shared by both forms, plus the check that points that
''' connection at a server.
''' </summary>
Module Module_Sub
    Public cn As New SqlClient.SqlConnection
    Public cmd As New SqlClient.SqlCommand
    ''' <summary>
    ''' 接続したいサーバー名を受け、合致した接続文字列を構成します。
    ''' </summary>
    Public Sub SetConnectionString(ByVal ServerName As String)
        ' This replaces cn's connection string, so the server last passed in becomes the active
        ' one even when its check fails.
        Dim ConStr As String = "Server=" & ServerName & _
                               ";User ID=Sw;Password=;Database=Sw"
        cn.ConnectionString = ConStr
    End Sub
    ''' <summary>
    ''' サーバー名を受け、接続済みか否かを返します。
    ''' </summary>
    Public Function CheckServerConnection(ByVal ServerName As String) As Boolean
        Dim CheckTable As Boolean
        SetConnectionString(ServerName)
        '性格にはコマンドテキストのセットが必要であるが
        '今回はコマンドの確認をしたいのではなく、
        'DBに接続できるかの確認が主であるため
        'とりあえず、確実にあるテーブルを検索する
        cmd = cn.CreateCommand
        ' Success only needs this query to complete within the 5-second command timeout. Fill
        ' opens and closes cn by itself.
        cmd.CommandText = "SELECT * FROM 大会設定"
        'タイムアウトを5秒に設定
        cmd.CommandTimeout = 5
        Dim DT As New DataTable
        Dim DA As New SqlClient.SqlDataAdapter(cmd)
        Try
            DA.Fill(DT)
            CheckTable = True
            'データが取り出せたってことは接続できてるよね
        Catch EX As Exception
            CheckTable = False
            '取り出せないってことは接続できてない 
            Return CheckTable
        End Try
        cn.Open()
        cn.Close()
        Return CheckTable
    End Function
End Module
