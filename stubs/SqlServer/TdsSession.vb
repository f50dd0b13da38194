' Stand-in for Microsoft SQL Server (not available here): one client connection, speaking the part
' of TDS 7.4 that SqlClient uses (pre-login without encryption, login, SQL batches, RPC calls of
' sp_executesql and of stored procedures, attention), answered from PostgreSQL through Npgsql.
Imports System.Net.Sockets
Imports System.Numerics
Imports Npgsql
Imports NpgsqlTypes

Public Class TdsSession

    Private Class Col
        Public Name, BaseName As String
        Public Kind As Byte
        Public Size, Scale, Table As Integer
        Public IsKey, Identity As Boolean
    End Class

    ' Latin1_General_CI_AS: code page 1252 for varchar data.
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

    Private ReadOnly mStream As NetworkStream
    Private ReadOnly mPgConnect As String
    Private mPg As NpgsqlConnection
    Private mOut As New BinaryWriter(New MemoryStream)
    Private mBrowse, mFmtOnly As Boolean

    Public Sub New(s As NetworkStream, strPgConnect As String)
        mStream = s
        mPgConnect = strPgConnect
    End Sub

    Public Sub Run()
        Try
            Do
                Dim bytType As Byte
                Dim data = ReadMessage(bytType)
                If data Is Nothing Then Exit Do
                Dim r As New BinaryReader(New MemoryStream(data))
                Select Case bytType
                    Case &H12 : PreLogin()
                    Case &H10 : Login(data)
                    Case 1 : r.ReadBytes(r.ReadInt32() - 4) : Batch(Encoding.Unicode.GetString(r.ReadBytes(data.Length)))
                    Case 3 : r.ReadBytes(r.ReadInt32() - 4) : Rpc(r)
                    ' Requests run to completion before the next message is read, so an attention
                    ' finds nothing to cancel and only gets its acknowledging DONE.
                    Case 6 : Done(&HFD, &H20, 0, 0) ' attention
                    Case Else : Done(&HFD, 0, 0, 0)
                End Select
                Send()
            Loop
        Finally
            If mPg IsNot Nothing Then mPg.Dispose()
        End Try
    End Sub

#Region " Packets "

    Private Function ReadMessage(ByRef bytType As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim hdr(7) As Byte
        Do
            If Not ReadFully(hdr) Then Return Nothing
            bytType = hdr(0)
            Dim body(hdr(2) * 256 + hdr(3) - 9) As Byte
            If Not ReadFully(body) Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) = 1 Then Return ms.ToArray()
        Loop
    End Function

    Private Function ReadFully(buf As Byte()) As Boolean
        Dim n = 0
        While n < buf.Length
            Dim k = mStream.Read(buf, n, buf.Length - n)
            If k = 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Private Sub Send()
        Dim data = CType(mOut.BaseStream, MemoryStream).ToArray()
        mOut = New BinaryWriter(New MemoryStream)
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(4088, data.Length - pos)
            Dim hdr As Byte() = {4, If(pos + n = data.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, id And 255, 0}
            mStream.Write(hdr, 0, 8)
            mStream.Write(data, pos, n)
            pos += n
            id += 1
        Loop Until pos = data.Length
    End Sub

#End Region

#Region " Login "

    Private Sub PreLogin()
        ' Options: version 15.0.2000, encryption 2 (not supported), instance 0 (matches), MARS 0 (off).
        mOut.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                               15, 0, 7, &HD0, 0, 0, 2, 0, 0})
    End Sub

    ''' <summary>
    ''' The login's user name and password are not checked: any login succeeds once the fixed
    ''' PostgreSQL connection string opens, where SQL Server authenticates them.
    ''' </summary>
    Private Sub Login(data As Byte())
        Try
            mPg = New NpgsqlConnection(mPgConnect)
            mPg.Open()
        Catch ex As Exception
            SqlError(18456, "Login failed: " & ex.Message)
            Done(&HFD, 2, 0, 0)
            Return
        End Try
        ' The requested database is echoed back as current, but nothing switches to it; statements
        ' always run in the database of the PostgreSQL connection string, and TSql.Split drops
        ' USE.
        Dim strDb = Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, 68), BitConverter.ToUInt16(data, 70) * 2)
        EnvChange(1, strDb, "master")
        Token(&HE3, Sub(t)
                        t.Write(CByte(7))
                        t.Write(CByte(5))
                        t.Write(Collation)
                        t.Write(CByte(0))
                    End Sub)
        Token(&HAD, Sub(t)
                        t.Write(New Byte() {1, &H74, 0, 0, 4})
                        BVarChar(t, "Microsoft SQL Server")
                        t.Write(New Byte() {15, 0, 7, &HD0})
                    End Sub)
        EnvChange(4, BitConverter.ToInt32(data, 8).ToString(), "4096")
        Done(&HFD, 0, 0, 0)
    End Sub

#End Region

#Region " Requests "

    Private Sub Batch(strSql As String)
        Done(&HFD, If(RunStatements(strSql, New List(Of NpgsqlParameter), &HFD), 0, 2), 0, 0)
    End Sub

    ' sp_executesql (procedure id 10) runs its first parameter with the named ones; any other name
    ' is a stored procedure, run as the PostgreSQL function of that name returning a set.
    Private Sub Rpc(r As BinaryReader)
        Dim intLen = r.ReadUInt16()
        Dim strProc = If(intLen = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(intLen * 2)))
        r.ReadUInt16()
        Dim values As New List(Of Object), params As New List(Of NpgsqlParameter)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim strName = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            Dim v = ReadValue(r)
            values.Add(v)
            If strName <> "" Then
                Dim p As New NpgsqlParameter(strName, v)
                If TypeOf v Is String OrElse v Is DBNull.Value Then p.NpgsqlDbType = NpgsqlDbType.Unknown
                params.Add(p)
            End If
        End While
        ' A stored procedure becomes a call of the PostgreSQL function of that name, with only the
        ' named parameters passed, in the order sent; output parameters get no values back, unlike
        ' SQL Server.
        Dim strSql = If(strProc = "#10" OrElse strProc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase), CStr(values(0)),
                        "SELECT * FROM " & strProc & "(" & String.Join(", ", params.Select(Function(p) p.ParameterName)) & ")")
        ' SET options inside the call last only for the call, as SQL Server's do.
        Dim blnBrowse = mBrowse, blnFmtOnly = mFmtOnly
        Dim ok = RunStatements(strSql, params, &HFF)
        mBrowse = blnBrowse
        mFmtOnly = blnFmtOnly
        ' The return status is always 0, where SQL Server sends the procedure's RETURN value.
        mOut.Write(CByte(&H79))
        mOut.Write(0)
        Done(&HFE, If(ok, 0, 2), 0, 0)
    End Sub

    Private Function RunStatements(strSql As String, params As List(Of NpgsqlParameter), bytDone As Byte) As Boolean
        For Each strStmt In TSql.Split(strSql)
            Dim m = Regex.Match(strStmt, "^SET\s+(\w+)\s+(ON|OFF)$", RegexOptions.IgnoreCase)
            If m.Success Then
                If m.Groups(1).Value.ToUpper() = "FMTONLY" Then mFmtOnly = m.Groups(2).Value.ToUpper() = "ON"
                If m.Groups(1).Value.ToUpper() = "NO_BROWSETABLE" Then mBrowse = m.Groups(2).Value.ToUpper() = "ON"
                Continue For
            End If
            Dim names As List(Of String) = Nothing
            Dim strPg = TSql.ToPostgres(strStmt, names)
            Try
                RunOne(strPg, names, params, bytDone)
            Catch ex As Exception
                Console.Error.WriteLine("SQL Server stand-in: " & ex.Message & vbLf & strPg)
                ' Every PostgreSQL error reaches the client as number 50000 with PostgreSQL's
                ' message, not with SQL Server's own error numbers.
                SqlError(50000, ex.Message)
                Return False
            End Try
        Next
        Return True
    End Function

    Private Sub RunOne(strPg As String, names As List(Of String), params As List(Of NpgsqlParameter), bytDone As Byte)
        Using cmd As New NpgsqlCommand(strPg, mPg)
            For Each p In params
                cmd.Parameters.Add(p.Clone())
            Next
            Dim behavior = If(mFmtOnly, CommandBehavior.SchemaOnly, CommandBehavior.Default) Or If(mBrowse, CommandBehavior.KeyInfo, CommandBehavior.Default)
            Using rd = cmd.ExecuteReader(behavior)
                Dim n = rd.FieldCount
                If n = 0 Then
                    rd.Close()
                    Done(bytDone, &H11, &HC5, Math.Max(rd.RecordsAffected, 0))
                    Return
                End If
                ' All rows are read into memory before any is sent, where SQL Server streams them
                ' as they are produced.
                Dim rows As New List(Of Object())
                While rd.Read()
                    Dim v(n - 1) As Object
                    rd.GetValues(v)
                    rows.Add(v)
                End While
                Dim tables As New List(Of String)
                Dim cols = Columns(rd, names, rows, tables)
                WriteColumns(cols, tables)
                For Each v In rows
                    mOut.Write(CByte(&HD1))
                    For i = 0 To n - 1
                        WriteValue(cols(i), v(i))
                    Next
                Next
                Done(bytDone, &H11, &HC1, rows.Count)
            End Using
        End Using
    End Sub

#End Region

#Region " Result sets "

    ' Each column's TDS type from its .NET type, and its name as the statement spelled it.
    Private Function Columns(rd As NpgsqlDataReader, names As List(Of String), rows As List(Of Object()), tables As List(Of String)) As Col()
        Dim n = rd.FieldCount
        Dim cols(n - 1) As Col
        For i = 0 To n - 1
            Dim k = i
            Dim c As New Col With {.Name = rd.GetName(i), .Size = 8}
            If names IsNot Nothing AndAlso names.Count = n AndAlso Not names.Contains(Nothing) Then
                c.Name = names(i)
            ElseIf names IsNot Nothing Then
                c.Name = If(names.FirstOrDefault(Function(x) String.Equals(x, c.Name, StringComparison.OrdinalIgnoreCase)), c.Name)
            End If
            If c.Name = "?column?" Then c.Name = ""
            Select Case Type.GetTypeCode(rd.GetFieldType(i))
                Case TypeCode.Int16 : c.Kind = &H26 : c.Size = 2
                Case TypeCode.Int32 : c.Kind = &H26 : c.Size = 4
                Case TypeCode.Int64 : c.Kind = &H26
                Case TypeCode.Boolean : c.Kind = &H68 : c.Size = 1
                Case TypeCode.Double : c.Kind = &H6D
                Case TypeCode.Single : c.Kind = &H6D : c.Size = 4
                Case TypeCode.DateTime : c.Kind = &H2A
                Case TypeCode.Decimal
                    ' Decimals are always declared with precision 38; only the scale comes from
                    ' the column type or, failing that, from the largest scale among the fetched
                    ' values.
                    c.Kind = &H6A
                    Dim m = Regex.Match(rd.GetDataTypeName(i), "\(\d+, *(\d+)\)")
                    c.Scale = If(m.Success, CInt(m.Groups(1).Value),
                                 rows.Select(Function(v) If(v(k) Is DBNull.Value, 0, (Decimal.GetBits(CDec(v(k)))(3) >> 16) And &HFF)).DefaultIfEmpty(0).Max())
                ' Any other .NET type, such as a Guid or TimeSpan, is sent as nvarchar holding its
                ' invariant text, where SQL Server would send the column's own type.
                Case Else
                    c.Kind = &HE7
                    c.Size = If(rows.Any(Function(v) Text(v(k)).Length > 4000), &HFFFF, 8000)
            End Select
            cols(i) = c
        Next
        If mBrowse Then
            For Each d In rd.GetColumnSchema()
                Dim c = cols(d.ColumnOrdinal.Value)
                c.BaseName = If(d.BaseColumnName, "")
                c.IsKey = d.IsKey.GetValueOrDefault()
                c.Identity = d.IsAutoIncrement.GetValueOrDefault()
                Dim strTable = d.BaseSchemaName & "." & d.BaseTableName
                If d.BaseTableName = "" Then Continue For
                If Not tables.Contains(strTable) Then tables.Add(strTable)
                c.Table = tables.IndexOf(strTable) + 1
            Next
        End If
        Return cols
    End Function

    Private Sub WriteColumns(cols As Col(), tables As List(Of String))
        mOut.Write(CByte(&H81))
        mOut.Write(CUShort(cols.Length))
        For Each c In cols
            mOut.Write(0)
            ' Every column is marked nullable whatever PostgreSQL knows about it, unlike SQL
            ' Server, which reports each column's own nullability.
            mOut.Write(CUShort(If(c.Identity, &H19, 9))) ' nullable, updatable unknown, identity
            mOut.Write(c.Kind)
            Select Case c.Kind
                Case &H6A : mOut.Write(New Byte() {17, 38, c.Scale})
                Case &H2A : mOut.Write(CByte(7))
                Case &HE7 : mOut.Write(CUShort(c.Size)) : mOut.Write(Collation)
                Case Else : mOut.Write(CByte(c.Size))
            End Select
            BVarChar(mOut, c.Name)
        Next
        If Not mBrowse Then Return
        ' Browse mode (SqlCommandBuilder): base tables, then each column's table, key and base name.
        Token(&HA4, Sub(t)
                        For Each strTable In tables
                            t.Write(CByte(2))
                            For Each strPart In strTable.Split("."c)
                                t.Write(CUShort(strPart.Length))
                                t.Write(Encoding.Unicode.GetBytes(strPart))
                            Next
                        Next
                    End Sub)
        Token(&HA5, Sub(t)
                        For i = 0 To cols.Length - 1
                            Dim c = cols(i)
                            Dim blnOther = c.Table > 0 AndAlso Not String.Equals(c.BaseName, c.Name, StringComparison.OrdinalIgnoreCase)
                            t.Write(New Byte() {i + 1, c.Table, If(c.Table = 0, 4, 0) Or If(c.IsKey, 8, 0) Or If(blnOther, &H20, 0)})
                            If blnOther Then BVarChar(t, c.BaseName)
                        Next
                    End Sub)
    End Sub

    Private Sub WriteValue(c As Col, v As Object)
        Dim blnNull = v Is DBNull.Value
        If c.Kind = &HE7 Then
            If blnNull Then
                If c.Size = &HFFFF Then mOut.Write(ULong.MaxValue) Else mOut.Write(UShort.MaxValue)
                Return
            End If
            Dim b = Encoding.Unicode.GetBytes(Text(v))
            If c.Size = &HFFFF Then
                mOut.Write(CLng(b.Length))
                If b.Length > 0 Then mOut.Write(b.Length) : mOut.Write(b)
                mOut.Write(0)
            Else
                mOut.Write(CUShort(b.Length))
                mOut.Write(b)
            End If
            Return
        End If
        If blnNull Then mOut.Write(CByte(0)) : Return
        Select Case c.Kind
            Case &H26
                mOut.Write(CByte(c.Size))
                Select Case c.Size
                    Case 2 : mOut.Write(CShort(v))
                    Case 4 : mOut.Write(CInt(v))
                    Case Else : mOut.Write(CLng(v))
                End Select
            Case &H68
                mOut.Write(New Byte() {1, If(CBool(v), 1, 0)})
            Case &H6D
                mOut.Write(CByte(c.Size))
                If c.Size = 4 Then mOut.Write(CSng(v)) Else mOut.Write(CDbl(v))
            Case &H2A ' datetime2(7): 100ns ticks of the day in 5 bytes, days since 0001-01-01 in 3
                Dim d = CDate(v)
                Dim lngTime = d.TimeOfDay.Ticks, intDays = (d.Date - Date.MinValue).Days
                mOut.Write(CByte(8))
                For k = 0 To 4
                    mOut.Write(CByte((lngTime >> (8 * k)) And 255))
                Next
                mOut.Write(New Byte() {intDays And 255, (intDays >> 8) And 255, (intDays >> 16) And 255})
            Case &H6A ' decimal(38, scale): sign, then the value times 10^scale in 16 bytes
                Dim bits = Decimal.GetBits(CDec(v))
                Dim mant = (New BigInteger(bits(2) And &HFFFFFFFFL) << 64) + (New BigInteger(bits(1) And &HFFFFFFFFL) << 32) + New BigInteger(bits(0) And &HFFFFFFFFL)
                Dim intScale = (bits(3) >> 16) And &HFF
                mant = If(c.Scale >= intScale, mant * BigInteger.Pow(10, c.Scale - intScale), mant / BigInteger.Pow(10, intScale - c.Scale))
                Dim mag = mant.ToByteArray()
                ReDim Preserve mag(15)
                mOut.Write(New Byte() {17, If(bits(3) < 0, 0, 1)})
                mOut.Write(mag)
        End Select
    End Sub

    Private Shared Function Text(v As Object) As String
        Return If(v Is DBNull.Value, "", Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
    End Function

#End Region

#Region " Parameters "

    ' One RPC parameter: its TYPE_INFO and value, as SqlClient writes them.
    Private Shared Function ReadValue(r As BinaryReader) As Object
        Dim bytType = r.ReadByte()
        Select Case bytType
            Case &H26, &H68, &H6D, &H6E, &H6F ' int, bit, float, money, datetime
                r.ReadByte()
                Dim n = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Dim b = r.ReadBytes(n)
                Select Case bytType
                    Case &H26
                        If n = 1 Then Return CShort(b(0))
                        If n = 2 Then Return BitConverter.ToInt16(b, 0)
                        If n = 4 Then Return BitConverter.ToInt32(b, 0)
                        Return BitConverter.ToInt64(b, 0)
                    Case &H68
                        Return b(0) <> 0
                    Case &H6D
                        If n = 4 Then Return BitConverter.ToSingle(b, 0)
                        Return BitConverter.ToDouble(b, 0)
                    Case &H6E
                        If n = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                        Return (CDec(BitConverter.ToInt32(b, 0)) * 4294967296D + BitConverter.ToUInt32(b, 4)) / 10000D
                    Case Else
                        If n = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddTicks(BitConverter.ToUInt32(b, 4) * 100000L \ 3)
                End Select
            Case &H6A, &H6C ' decimal, numeric
                r.ReadBytes(2)
                Dim bytScale = r.ReadByte(), n = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Dim blnPositive = r.ReadByte() = 1
                Dim mag = r.ReadBytes(n - 1)
                ReDim Preserve mag(15)
                Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), Not blnPositive, bytScale)
            Case &H2A ' datetime2
                Dim bytScale = r.ReadByte(), n = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Dim b = r.ReadBytes(n)
                Dim lngTime = 0L
                For k = n - 4 To 0 Step -1
                    lngTime = lngTime * 256 + b(k)
                Next
                Dim intDays = b(n - 3) + b(n - 2) * 256 + b(n - 1) * 65536
                Return Date.MinValue.AddDays(intDays).AddTicks(lngTime * CLng(10 ^ (7 - bytScale)))
            Case &H28 ' date
                If r.ReadByte() = 0 Then Return DBNull.Value
                Dim b = r.ReadBytes(3)
                Return Date.MinValue.AddDays(b(0) + b(1) * 256 + b(2) * 65536)
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD ' nvarchar, varchar, nchar, char, varbinary, binary
                Dim intMax = r.ReadUInt16()
                If bytType <> &HA5 AndAlso bytType <> &HAD Then r.ReadBytes(5)
                Dim b As Byte()
                If intMax = &HFFFF Then ' (max): chunked
                    If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Do
                        Dim k = r.ReadInt32()
                        If k = 0 Then Exit Do
                        ms.Write(r.ReadBytes(k), 0, k)
                    Loop
                    b = ms.ToArray()
                Else
                    Dim k = r.ReadUInt16()
                    If k = &HFFFF Then Return DBNull.Value
                    b = r.ReadBytes(k)
                End If
                Return Decode(bytType, b)
            Case &H63, &H23, &H22 ' ntext, text, image
                r.ReadInt32()
                If bytType <> &H22 Then r.ReadBytes(5)
                Dim k = r.ReadInt32()
                If k = -1 Then Return DBNull.Value
                Return Decode(bytType, r.ReadBytes(k))
        End Select
        ' Types not handled above, such as uniqueidentifier or time, throw here outside
        ' RunStatements' handler, so the session ends, where SQL Server accepts them.
        Throw New NotSupportedException("TDS type " & bytType)
    End Function

    Private Shared Function Decode(bytType As Byte, b As Byte()) As Object
        Select Case bytType
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            Case &HA7, &HAF, &H23 : Return Ansi.GetString(b)
        End Select
        Return b
    End Function

#End Region

#Region " Tokens "

    Private Sub Token(bytToken As Byte, body As Action(Of BinaryWriter))
        Dim t As New BinaryWriter(New MemoryStream)
        body(t)
        Dim b = CType(t.BaseStream, MemoryStream).ToArray()
        mOut.Write(bytToken)
        mOut.Write(CUShort(b.Length))
        mOut.Write(b)
    End Sub

    Private Sub EnvChange(bytType As Byte, strNew As String, strOld As String)
        Token(&HE3, Sub(t)
                        t.Write(bytType)
                        BVarChar(t, strNew)
                        BVarChar(t, strOld)
                    End Sub)
    End Sub

    Private Sub Done(bytToken As Byte, intStatus As Integer, intCmd As Integer, lngCount As Long)
        mOut.Write(bytToken)
        mOut.Write(CUShort(intStatus))
        mOut.Write(CUShort(intCmd))
        mOut.Write(lngCount)
    End Sub

    ' An error of class 16: SqlClient raises it as a SqlException with this message.
    Private Sub SqlError(intNumber As Integer, strMessage As String)
        Token(&HAA, Sub(t)
                        t.Write(intNumber)
                        t.Write(New Byte() {1, 16})
                        t.Write(CUShort(strMessage.Length))
                        t.Write(Encoding.Unicode.GetBytes(strMessage))
                        BVarChar(t, "")
                        BVarChar(t, "")
                        t.Write(1)
                    End Sub)
    End Sub

    Private Shared Sub BVarChar(t As BinaryWriter, s As String)
        t.Write(CByte(s.Length))
        t.Write(Encoding.Unicode.GetBytes(s))
    End Sub

#End Region

End Class
