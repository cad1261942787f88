' Part of the SQL Server stand-in: writes the TDS tokens of its answers and reads RPC parameter
' values, for the types that SqlClient sends and the program reads.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Friend Class TokenWriter
    Private ReadOnly Buffer As New MemoryStream()
    ' Collation Latin1_General_CI_AS, as announced at login.
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, 0}

    Public ReadOnly Property Length As Integer
        Get
            Return CInt(Buffer.Length)
        End Get
    End Property

    Public Function ToArray() As Byte()
        Return Buffer.ToArray()
    End Function

    Public Sub Bytes(ParamArray values As Byte())
        Buffer.Write(values, 0, values.Length)
    End Sub

    Public Sub Raw(data As Byte(), Optional offset As Integer = 0)
        Buffer.Write(data, offset, data.Length - offset)
    End Sub

    Public Sub U16(value As Integer)
        Bytes(CByte(value And &HFF), CByte((value >> 8) And &HFF))
    End Sub

    Public Function BVarChar(text As String) As Byte()
        Dim data = Encoding.Unicode.GetBytes(text)
        Dim result(data.Length) As Byte
        result(0) = CByte(text.Length)
        Array.Copy(data, 0, result, 1, data.Length)
        Return result
    End Function

    Private Sub USVarChar(text As String)
        U16(text.Length)
        Raw(Encoding.Unicode.GetBytes(text))
    End Sub

    Public Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        Bytes(&HE3)
        U16(1 + newValue.Length + oldValue.Length)
        Bytes(type)
        Raw(newValue)
        Raw(oldValue)
    End Sub

    Public Sub Done(status As Integer, count As Long)
        Bytes(&HFD)
        U16(status)
        U16(0)
        Raw(BitConverter.GetBytes(count))
    End Sub

    ''' <summary>Sets DONE_MORE on the DONE token that ends the buffer.</summary>
    Public Sub MarkMore()
        Buffer.Position = Buffer.Length - 12
        Dim status = Buffer.ReadByte()
        Buffer.Position = Buffer.Length - 12
        Buffer.WriteByte(CByte(status Or 1))
        Buffer.Position = Buffer.Length
    End Sub

    Public Sub ErrorMessage(message As String)
        Dim body As New TokenWriter
        body.Raw(BitConverter.GetBytes(50000))
        body.Bytes(1, 16)
        body.USVarChar(message)
        body.Raw(body.BVarChar("SQLEXPRESS"))
        body.Bytes(0)
        body.Raw(BitConverter.GetBytes(1))
        Bytes(&HAA)
        U16(body.Length)
        Raw(body.ToArray())
    End Sub

    Private Enum Kind
        Int
        Text
    End Enum

    ''' <summary>
    ''' COLMETADATA, in browse mode TABNAME and COLINFO from SQLite's base table and key
    ''' information, then the rows. Integers go out as int (bigint when too large), text as
    ''' nvarchar.
    ''' </summary>
    Public Sub Result(reader As SqliteDataReader, rows As List(Of Object()), browse As Boolean)
        Dim count = reader.VisibleFieldCount
        Dim kinds(count - 1) As Kind
        Dim sizes(count - 1) As Byte
        Bytes(&H81)
        U16(count)
        For c = 0 To count - 1
            kinds(c) = KindOf(reader.GetDataTypeName(c), rows, c)
            sizes(c) = 4
            For Each row In rows
                If kinds(c) = Kind.Int AndAlso Not IsDBNull(row(c)) AndAlso
                    (Convert.ToInt64(row(c)) > Integer.MaxValue OrElse Convert.ToInt64(row(c)) < Integer.MinValue) Then sizes(c) = 8
            Next
            Raw(New Byte() {0, 0, 0, 0})
            U16(&H9)
            Select Case kinds(c)
                Case Kind.Int
                    Bytes(&H26, sizes(c))
                Case Else
                    Bytes(&HE7)
                    U16(8000)
                    Raw(Collation)
            End Select
            Raw(BVarChar(reader.GetName(c)))
        Next
        If browse Then BrowseInfo(reader.GetSchemaTable(), count)
        For Each row In rows
            Bytes(&HD1)
            For c = 0 To count - 1
                Dim value = row(c)
                Select Case kinds(c)
                    Case Kind.Int
                        If IsDBNull(value) Then
                            Bytes(0)
                        ElseIf sizes(c) = 4 Then
                            Bytes(4)
                            Raw(BitConverter.GetBytes(Convert.ToInt32(value)))
                        Else
                            Bytes(8)
                            Raw(BitConverter.GetBytes(Convert.ToInt64(value)))
                        End If
                    Case Else
                        If IsDBNull(value) Then
                            U16(&HFFFF)
                        Else
                            Dim data = Encoding.Unicode.GetBytes(Convert.ToString(value, CultureInfo.InvariantCulture))
                            U16(data.Length)
                            Raw(data)
                        End If
                End Select
            Next
        Next
    End Sub

    Private Shared Function KindOf(declared As String, rows As List(Of Object()), c As Integer) As Kind
        declared = declared.ToUpperInvariant()
        If declared.Contains("INT") Then Return Kind.Int
        If declared.Contains("CHAR") OrElse declared.Contains("TEXT") Then Return Kind.Text
        For Each row In rows
            If TypeOf row(c) Is String Then Return Kind.Text
        Next
        Return Kind.Int
    End Function

    Private Sub BrowseInfo(schema As DataTable, count As Integer)
        Dim tables As New List(Of String)
        Dim info As New TokenWriter
        For c = 0 To count - 1
            Dim row = schema.Rows(c)
            Dim table = row("BaseTableName").ToString()
            If table <> "" AndAlso Not tables.Contains(table) Then tables.Add(table)
            Dim status As Byte = 0
            If table = "" Then status = 4
            If row("IsKey") IsNot DBNull.Value AndAlso CBool(row("IsKey")) Then status = status Or CByte(8)
            Dim baseName = row("BaseColumnName").ToString()
            Dim different = baseName <> "" AndAlso baseName <> row("ColumnName").ToString()
            If different Then status = status Or CByte(&H20)
            info.Bytes(CByte(c + 1), CByte(tables.IndexOf(table) + 1), status)
            If different Then info.Raw(BVarChar(baseName))
        Next
        Dim names As New TokenWriter
        For Each table In tables
            names.Bytes(1)
            names.USVarChar(table)
        Next
        Bytes(&HA4)
        U16(names.Length)
        Raw(names.ToArray())
        Bytes(&HA5)
        U16(info.Length)
        Raw(info.ToArray())
    End Sub
End Class

Friend Class TokenReader
    Private ReadOnly Data As Byte()
    Public Position As Integer

    Public Sub New(data As Byte(), position As Integer)
        Me.Data = data
        Me.Position = position
    End Sub

    Public Function [Byte]() As Byte
        Position += 1
        Return Data(Position - 1)
    End Function

    Public Function U16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(Data, Position - 2)
    End Function

    Private Function Int() As Integer
        Position += 4
        Return BitConverter.ToInt32(Data, Position - 4)
    End Function

    Public Function Text(chars As Integer) As String
        Return Unicode(chars * 2)
    End Function

    Private Function Unicode(count As Integer) As String
        Position += count
        Return Encoding.Unicode.GetString(Data, Position - count, count)
    End Function

    ''' <summary>One parameter's TYPE_INFO and value.</summary>
    Public Function Value() As Object
        Dim type = [Byte]()
        Select Case type
            Case &H26 ' INTN
                [Byte]()
                Dim size = [Byte]()
                Position += size
                If size = 0 Then Return DBNull.Value
                Select Case size
                    Case 1 : Return Data(Position - 1)
                    Case 2 : Return BitConverter.ToInt16(Data, Position - 2)
                    Case 4 : Return BitConverter.ToInt32(Data, Position - 4)
                    Case Else : Return BitConverter.ToInt64(Data, Position - 8)
                End Select
            Case &HE7 ' NVARCHAR
                Dim maxLength = U16()
                Position += 5
                If maxLength = &HFFFF Then
                    Dim total = BitConverter.ToUInt64(Data, Position)
                    Position += 8
                    If total = ULong.MaxValue Then Return DBNull.Value
                    Dim result As New StringBuilder()
                    Do
                        Dim chunk = Int()
                        If chunk = 0 Then Exit Do
                        result.Append(Unicode(chunk))
                    Loop
                    Return result.ToString()
                End If
                Dim length = U16()
                If length = &HFFFF Then Return DBNull.Value
                Return Unicode(length)
            Case &H63 ' NTEXT
                Int()
                Position += 5
                Dim length = Int()
                If length = -1 Then Return DBNull.Value
                Return Unicode(length)
            Case Else
                Throw New NotSupportedException("Parameter type " & type & " is not supported by the stand-in.")
        End Select
    End Function
End Class
