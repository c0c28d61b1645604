' Part of the SQL Server stand-in (a replacement for Microsoft SQL Server used for running and
' testing the site). This file speaks the TDS protocol with one client connection, as much of
' it as the SqlClient of Mono needs: PRELOGIN (no encryption), LOGIN7, SQL batches, RPC calls of
' sp_executesql, and answers as COLMETADATA / ROW / DONE tokens, with ERROR tokens for failures.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text

Public Class TdsConnection
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared nextSpid As Integer = 50
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly spid As Integer
    Private packetSize As Integer = 4096
    Private db As Database

    Public Sub New(client As TcpClient)
        Me.client = client
        stream = client.GetStream()
        spid = Threading.Interlocked.Increment(nextSpid)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim msg As Byte() = ReadMessage(type)
                If msg Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : Send(Prelogin())
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case &H1 : If db Is Nothing Then Exit Do Else Batch(msg)
                    Case &H3 : If db Is Nothing Then Exit Do Else Rpc(msg)
                    Case &H6
                        ' Attention: the statement has already run to its end; acknowledge it.
                        Dim w As New TdsWriter
                        w.Done(&HFD, &H20, 0, 0)
                        Send(w)
                    Case Else : Exit Do
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Close()
        End Try
    End Sub

    ' A message is one or more packets; the last has the end-of-message bit (status 0x01).
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim data As New MemoryStream
        Do
            Dim head As Byte() = ReadExact(8)
            If head Is Nothing Then Return Nothing
            type = head(0)
            Dim body As Byte() = ReadExact(head(2) * 256 + head(3) - 8)
            If body Is Nothing Then Return Nothing
            data.Write(body, 0, body.Length)
            If (head(1) And 1) <> 0 Then Return data.ToArray()
        Loop
    End Function

    Private Function ReadExact(count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = stream.Read(buf, got, count - got)
            If n <= 0 Then Return Nothing
            got += n
        End While
        Return buf
    End Function

    Private Sub Send(w As TdsWriter)
        Dim payload As Byte() = w.ToArray()
        Dim room As Integer = packetSize - 8
        Dim offset As Integer = 0
        Dim id As Integer = 1
        Do
            Dim n As Integer = Math.Min(room, payload.Length - offset)
            Dim last As Boolean = offset + n >= payload.Length
            Dim head As Byte() = {&H4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), CByte((spid >> 8) And &HFF), CByte(spid And &HFF), CByte(id And &HFF), 0}
            stream.Write(head, 0, 8)
            stream.Write(payload, offset, n)
            offset += n
            id += 1
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub

    Private Function Prelogin() As TdsWriter
        ' Options VERSION, ENCRYPTION (0x02: not supported, so no TLS), INSTOPT, THREADID, MARS.
        Dim w As New TdsWriter
        Dim data As Byte()() = {New Byte() {11, 0, &HB, &HB8, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim offset As Integer = data.Length * 5 + 1
        For i As Integer = 0 To data.Length - 1
            w.B(CByte(i))
            w.B(CByte(offset >> 8)) : w.B(CByte(offset And &HFF))
            w.B(0) : w.B(CByte(data(i).Length))
            offset += data(i).Length
        Next
        w.B(&HFF)
        For Each d As Byte() In data
            w.Bytes(d)
        Next
        Return w
    End Function

    Private Function Login(msg As Byte()) As Boolean
        Dim requested As Integer = BitConverter.ToInt32(msg, 8)
        Dim user As String = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 40), BitConverter.ToUInt16(msg, 42) * 2)
        Dim catalog As String = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        Dim w As New TdsWriter
        ' Only the catalog name decides whether the login succeeds: the user name appears just in
        ' the error text and the password is never read, unlike SQL Server, which authenticates
        ' the login.
        If Not Catalogs.IsCatalog(catalog) Then
            w.ErrorToken(4060, 11, "Cannot open database """ & catalog & """ requested by the login. The login failed.")
            w.ErrorToken(18456, 14, "Login failed for user '" & user & "'.")
            w.Done(&HFD, &H2, 0, 0)
            Send(w)
            Return False
        End If
        db = New Database(catalog)
        Dim size As Integer = If(requested >= 512 AndAlso requested <= 32767, requested, 4096)
        w.EnvChange(1, db.Catalog, "master")
        w.EnvCollation(Collation)
        w.LoginAck()
        w.EnvChange(4, size.ToString(), "4096")
        w.Done(&HFD, 0, 0, 0)
        Send(w)
        packetSize = size
        Return True
    End Function

    Private Sub Batch(msg As Byte())
        Dim headers As Integer = BitConverter.ToInt32(msg, 0)
        Dim sql As String = Encoding.Unicode.GetString(msg, headers, msg.Length - headers)
        Respond(db.Run(sql, Nothing), False)
    End Sub

    Private Sub Rpc(msg As Byte())
        Dim results As List(Of Result)
        Try
            Dim r As New TdsReader(msg, BitConverter.ToInt32(msg, 0))
            Dim nameLength As Integer = r.U16()
            Dim proc As String = If(nameLength = &HFFFF, "#" & r.U16(), r.Unicode(nameLength))
            r.U16() ' option flags
            Dim values As New List(Of KeyValuePair(Of String, Object))
            While Not r.AtEnd
                Dim name As String = r.Unicode(r.B())
                r.B() ' status flags
                values.Add(New KeyValuePair(Of String, Object)(name, r.Value()))
            End While
            ' Procedure id 10 is the fixed id of sp_executesql. Every other procedure fails here
            ' with error 2812, including system procedures that SQL Server provides, such as
            ' sp_prepexec.
            If proc <> "#10" AndAlso Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Throw New SqlError(2812, "Could not find stored procedure '" & proc & "'.")
            End If
            ' sp_executesql: the statement, the declarations, then the parameters by name.
            Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            ' The declaration string in values(1) is skipped, so parameters are matched by name
            ' only and are never converted to their declared types, as SQL Server would do.
            For k As Integer = 2 To values.Count - 1
                params(values(k).Key.TrimStart("@"c)) = values(k).Value
            Next
            results = db.Run(CStr(values(0).Value), params)
        Catch ex As SqlError
            results = New List(Of Result) From {New Result With {.Err = ex}}
        End Try
        Respond(results, True)
    End Sub

    ' One DONE (DONEINPROC inside an RPC) per statement; a failed statement gives an ERROR token
    ' and ends the answer. An RPC ends with RETURNSTATUS and DONEPROC.
    Private Sub Respond(results As List(Of Result), isRpc As Boolean)
        Dim w As TdsWriter
        Try
            w = Answer(results, isRpc)
        Catch ex As SqlError
            w = Answer(New List(Of Result) From {New Result With {.Err = ex}}, isRpc)
        End Try
        Send(w)
    End Sub

    Private Function Answer(results As List(Of Result), isRpc As Boolean) As TdsWriter
        Dim w As New TdsWriter
        Dim token As Byte = CByte(If(isRpc, &HFF, &HFD))
        Dim failed As Boolean = False
        For i As Integer = 0 To results.Count - 1
            Dim res As Result = results(i)
            If res.Err IsNot Nothing Then
                w.ErrorToken(res.Err.Number, 16, res.Err.Message)
                failed = True
                Exit For
            End If
            Dim more As Integer = If(isRpc OrElse i < results.Count - 1, 1, 0)
            If res.Columns IsNot Nothing Then
                w.ColMetadata(res.Columns)
                For Each row As Object() In res.Rows
                    w.Row(res.Columns, row)
                Next
                w.Done(token, &H10 Or more, &HC1, res.Count)
            Else
                Dim cmd As Integer = 0
                Select Case res.Verb
                    Case "INSERT" : cmd = &HC3
                    Case "DELETE" : cmd = &HC4
                    Case "UPDATE" : cmd = &HC5
                End Select
                w.Done(token, If(cmd <> 0, &H10, 0) Or more, If(cmd <> 0, cmd, &HC1), If(cmd <> 0, res.Count, 0))
            End If
        Next
        If isRpc Then
            If Not failed Then w.ReturnStatus(0)
            w.Done(&HFE, If(failed, &H2, 0), 0, 0)
        ElseIf failed Then
            w.Done(&HFD, &H2, 0, 0)
        ElseIf results.Count = 0 Then
            w.Done(&HFD, 0, 0, 0)
        End If
        Return w
    End Function
End Class

' Reads the values of an RPC request.
Public Class TdsReader
    Private ReadOnly data As Byte()
    Private pos As Integer

    Public Sub New(data As Byte(), start As Integer)
        Me.data = data
        pos = start
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return pos >= data.Length
        End Get
    End Property

    Public Function B() As Integer
        pos += 1
        Return data(pos - 1)
    End Function

    Public Function U16() As Integer
        pos += 2
        Return BitConverter.ToUInt16(data, pos - 2)
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(data, pos, r, 0, n)
        pos += n
        Return r
    End Function

    Public Function Unicode(chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(chars * 2))
    End Function

    ' Length-prefixed data: USHORT length (0xFFFF null), or PLP chunks when maxLength is 0xFFFF.
    Private Function Data16(maxLength As Integer) As Byte()
        If maxLength <> &HFFFF Then
            Dim n As Integer = U16()
            Return If(n = &HFFFF, Nothing, Bytes(n))
        End If
        Dim total As ULong = BitConverter.ToUInt64(data, pos)
        pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim chunk As Integer = BitConverter.ToInt32(data, pos)
            pos += 4
            If chunk = 0 Then Exit Do
            ms.Write(data, pos, chunk)
            pos += chunk
        Loop
        Return ms.ToArray()
    End Function

    ' TYPE_INFO and value of one parameter, as a .NET value (DBNull for NULL).
    Public Function Value() As Object
        Dim type As Integer = B()
        Dim len As Integer
        Select Case type
            Case &H26 ' INTN
                B() : len = B()
                If len = 0 Then Return DBNull.Value
                Return Int(len)
            Case &H30 : Return CLng(B())
            Case &H34 : Return Int(2)
            Case &H38 : Return Int(4)
            Case &H7F : Return Int(8)
            Case &H32 : Return B() <> 0
            Case &H68 ' BITN
                B() : len = B()
                If len = 0 Then Return DBNull.Value
                Return B() <> 0
            Case &H6D ' FLTN
                B() : len = B()
                If len = 0 Then Return DBNull.Value
                pos += len
                Return If(len = 4, CDbl(BitConverter.ToSingle(data, pos - 4)), BitConverter.ToDouble(data, pos - 8))
            Case &H3E : pos += 8 : Return BitConverter.ToDouble(data, pos - 8)
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                B() : B()
                Dim scale As Integer = B()
                len = B()
                If len = 0 Then Return DBNull.Value
                Dim positive As Boolean = B() = 1
                Dim mag As Byte() = Bytes(len - 1)
                Dim big As New BigInteger(mag.Concat(New Byte() {0}).ToArray())
                Dim d As Decimal = CDec(big)
                For k As Integer = 1 To scale
                    d /= 10D
                Next
                Return If(positive, d, -d)
            Case &H6E ' MONEYN
                B() : len = B()
                If len = 0 Then Return DBNull.Value
                If len = 4 Then Return Int(4) / 10000D
                Dim hi As Long = Int(4)
                Dim lo As Long = Int(4) And &HFFFFFFFFL
                Return CDec((hi << 32) Or lo) / 10000D
            Case &H6F ' DATETIMN
                B() : len = B()
                If len = 0 Then Return DBNull.Value
                If len = 4 Then
                    Dim days As Integer = U16()
                    Return Dates.Zero.AddDays(days).AddMinutes(U16())
                End If
                Return DateTimeValue()
            Case &H3D : Return DateTimeValue()
            Case &H28 ' DATEN
                len = B()
                If len = 0 Then Return DBNull.Value
                Dim b3 As Byte() = Bytes(3)
                Return New DateTime(1, 1, 1).AddDays(CInt(b3(0)) Or (CInt(b3(1)) << 8) Or (CInt(b3(2)) << 16))
            Case &H24 ' GUID
                B() : len = B()
                If len = 0 Then Return DBNull.Value
                Return New Guid(Bytes(16)).ToString()
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim maxLength As Integer = U16()
                Bytes(5) ' collation
                Dim raw As Byte() = Data16(maxLength)
                If raw Is Nothing Then Return DBNull.Value
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(raw), Encoding.Latin1.GetString(raw))
            Case &H63, &H23, &H22 ' NTEXT, TEXT, IMAGE (the client's form for a statement over 4000 characters)
                pos += 4
                If type <> &H22 Then Bytes(5) ' collation
                len = CInt(Int(4))
                If len < 0 Then Return DBNull.Value
                Dim raw As Byte() = Bytes(len)
                If type = &H22 Then Return raw
                Return If(type = &H63, Encoding.Unicode.GetString(raw), Encoding.Latin1.GetString(raw))
            Case &HA5, &HAD ' VARBINARY, BINARY
                Dim raw As Byte() = Data16(U16())
                If raw Is Nothing Then Return DBNull.Value
                Return raw
        End Select
        ' Any TDS type not handled above is rejected with error 50000, while SQL Server accepts
        ' such parameters, for example of the time, datetime2 and datetimeoffset types.
        Throw New SqlError(50000, "The SQL Server stand-in takes no parameter of TDS type 0x" & type.ToString("X2") & ".")
    End Function

    Private Function Int(size As Integer) As Long
        pos += size
        Select Case size
            Case 1 : Return data(pos - 1)
            Case 2 : Return BitConverter.ToInt16(data, pos - 2)
            Case 4 : Return BitConverter.ToInt32(data, pos - 4)
        End Select
        Return BitConverter.ToInt64(data, pos - 8)
    End Function

    ' datetime: days since 1/1/1900 and 1/300 seconds since midnight.
    Private Function DateTimeValue() As DateTime
        Dim days As Integer = CInt(Int(4))
        Dim ticks As Long = Int(4) And &HFFFFFFFFL
        Return Dates.Zero.AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0))
    End Function
End Class

' Builds the tokens of an answer.
Public Class TdsWriter
    Private ReadOnly ms As New MemoryStream

    Public Sub B(v As Integer)
        ms.WriteByte(CByte(v And &HFF))
    End Sub

    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub

    Public Sub I32(v As Long)
        For k As Integer = 0 To 3
            B(CInt((v >> (8 * k)) And &HFF))
        Next
    End Sub

    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub Bytes(b As Byte())
        ms.Write(b, 0, b.Length)
    End Sub

    Public Sub BVarChar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Function ToArray() As Byte()
        Return ms.ToArray()
    End Function

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        B(&HE3) : U16(3 + 2 * (newValue.Length + oldValue.Length))
        B(type) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Public Sub EnvCollation(collation As Byte())
        B(&HE3) : U16(3 + collation.Length)
        B(7) : B(collation.Length) : Bytes(collation) : B(0)
    End Sub

    Public Sub LoginAck()
        Dim prog As String = "Microsoft SQL Server"
        B(&HAD) : U16(1 + 4 + 1 + 2 * prog.Length + 4)
        B(1)
        ' The acknowledgement always names TDS 7.4, whatever version the LOGIN7 message asked for,
        ' whereas SQL Server answers with a version that both sides support.
        Bytes(New Byte() {&H74, 0, 0, 4}) ' TDS 7.4
        BVarChar(prog)
        Bytes(New Byte() {11, 0, &HB, &HB8})
    End Sub

    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub ReturnStatus(v As Integer)
        B(&H79) : I32(v)
    End Sub

    Public Sub ErrorToken(number As Integer, severity As Integer, message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Dim server As String = "SQLSTANDIN"
        B(&HAA) : U16(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 4)
        I32(number) : B(1) : B(severity)
        U16(message.Length) : Bytes(Encoding.Unicode.GetBytes(message))
        BVarChar(server)
        B(0)
        I32(1)
    End Sub

    Private Shared Function DecimalLength(precision As Integer) As Integer
        If precision <= 9 Then Return 5
        If precision <= 19 Then Return 9
        If precision <= 28 Then Return 13
        Return 17
    End Function

    Public Sub ColMetadata(columns As List(Of Column))
        B(&H81) : U16(columns.Count)
        For Each c As Column In columns
            I32(0) ' user type
            ' Every column is reported as nullable, with user type 0 and no identity or updatable
            ' flags, whatever its definition, whereas SQL Server sends each column's real flags.
            U16(1) ' flags: nullable
            Select Case c.Kind
                Case ColKind.NVarChar : B(&HE7) : U16(If(c.IsLong, &HFFFF, 8000)) : Bytes(New Byte() {&H9, &H4, &HD0, &H0, &H34})
                Case ColKind.Int : B(&H26) : B(c.Size)
                Case ColKind.Dec : B(&H6A) : B(DecimalLength(c.Precision)) : B(c.Precision) : B(c.Scale)
                Case ColKind.Float : B(&H6D) : B(8)
                Case ColKind.DateTime : B(&H6F) : B(8)
                Case ColKind.Bit : B(&H68) : B(1)
                Case ColKind.Binary : B(&HA5) : U16(If(c.IsLong, &HFFFF, 8000))
            End Select
            BVarChar(c.Name)
        Next
    End Sub

    Public Sub Row(columns As List(Of Column), values As Object())
        B(&HD1)
        For i As Integer = 0 To columns.Count - 1
            Dim c As Column = columns(i)
            Dim v As Object = values(i)
            Dim isNull As Boolean = TypeOf v Is DBNull
            Select Case c.Kind
                Case ColKind.NVarChar, ColKind.Binary
                    Dim raw As Byte() = Nothing
                    If Not isNull Then raw = If(c.Kind = ColKind.NVarChar, Encoding.Unicode.GetBytes(CStr(v)), CType(v, Byte()))
                    If c.IsLong Then
                        If isNull Then
                            I64(-1)
                        Else
                            I64(raw.Length)
                            If raw.Length > 0 Then I32(raw.Length) : Bytes(raw)
                            I32(0)
                        End If
                    Else
                        If isNull Then U16(&HFFFF) Else U16(raw.Length) : Bytes(raw)
                    End If
                Case ColKind.Int
                    If isNull Then
                        B(0)
                    Else
                        B(c.Size)
                        Dim n As Long = CLng(v)
                        For k As Integer = 0 To c.Size - 1
                            B(CInt((n >> (8 * k)) And &HFF))
                        Next
                    End If
                Case ColKind.Dec
                    If isNull Then
                        B(0)
                    Else
                        Dim d As Decimal = CDec(v)
                        Dim scaled As Decimal = Math.Abs(d)
                        For k As Integer = 1 To c.Scale
                            scaled *= 10D
                        Next
                        Dim mag As Byte() = New BigInteger(Decimal.Round(scaled)).ToByteArray()
                        Dim len As Integer = DecimalLength(c.Precision)
                        Dim bytesOut(len - 2) As Byte
                        For k As Integer = 0 To mag.Length - 1
                            If k < bytesOut.Length Then
                                bytesOut(k) = mag(k)
                            ElseIf mag(k) <> 0 Then
                                Throw New SqlError(8115, "Arithmetic overflow error converting numeric to data type numeric.")
                            End If
                        Next
                        B(len) : B(If(d < 0, 0, 1)) : Bytes(bytesOut)
                    End If
                Case ColKind.Float
                    If isNull Then B(0) Else B(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
                Case ColKind.DateTime
                    If isNull Then
                        B(0)
                    Else
                        Dim d As DateTime = CDate(v)
                        Dim days As Integer = CInt((d.Date - Dates.Zero).TotalDays)
                        Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                        If ticks >= 300L * 86400 Then days += 1 : ticks = 0
                        B(8) : I32(days) : I32(ticks)
                    End If
                Case ColKind.Bit
                    If isNull Then B(0) Else B(1) : B(If(CBool(v), 1, 0))
            End Select
        Next
    End Sub
End Class
