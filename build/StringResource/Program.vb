Imports System.IO
Imports System.Text

' Writes the string resource of a part: StringResource OUTPUT.res SEGMENT...
' Each segment file is named OFFSET_SIZE_name.html; its UTF-8 text is placed at OFFSET in one
' blob, padded with spaces to SIZE bytes (the file's final line break is not part of it). The
' spaces go before the text's last line break, where they don't change a string the text may
' begin or end inside; a text on one line is padded at its end. The blob becomes Win32 resource 101 of a .res file,
' which the page classes read through ReadStringResource.
Module Program
    Function Main(ByVal args As String()) As Integer
        Dim blob As New List(Of Byte)
        For Each segment As String In args.Skip(1)
            Dim parts As String() = Path.GetFileName(segment).Split("_"c)
            Dim offset As Integer = Integer.Parse(parts(0))
            Dim size As Integer = Integer.Parse(parts(1))
            Dim text As Byte() = Encoding.UTF8.GetBytes(File.ReadAllText(segment).TrimEnd(ChrW(10)).TrimEnd(ChrW(13)))
            If text.Length > size Then
                Console.Error.WriteLine("{0}: error: {1} bytes do not fit in {2}", segment, text.Length, size)
                Return 1
            End If
            Do While blob.Count < offset + size
                blob.Add(32)
            Loop
            Dim lastBreak As Integer = Array.LastIndexOf(text, CByte(10))
            Dim tail As Integer = If(lastBreak < 0, 0, text.Length - lastBreak)
            For i As Integer = 0 To text.Length - tail - 1
                blob(offset + i) = text(i)
            Next
            For i As Integer = text.Length - tail To text.Length - 1
                blob(offset + size - text.Length + i) = text(i)
            Next
        Next
        Dim buffer As New MemoryStream
        Dim res As New BinaryWriter(buffer)
        WriteHeader(res, 0, 0, 0, 0)
        WriteHeader(res, blob.Count, 10, 101, &H30)
        res.Write(blob.ToArray())
        Do While buffer.Length Mod 4 <> 0
            res.Write(CByte(0))
        Loop
        ' Rewritten only when it changed, so that an unchanged part is not compiled again.
        If Not File.Exists(args(0)) OrElse Not File.ReadAllBytes(args(0)).SequenceEqual(buffer.ToArray()) Then
            File.WriteAllBytes(args(0), buffer.ToArray())
        End If
        Return 0
    End Function

    ' A .res entry header: sizes, type and name as ordinals, version, flags, language.
    Sub WriteHeader(ByVal res As BinaryWriter, ByVal dataSize As Integer, ByVal type As UShort, ByVal name As UShort, ByVal flags As UShort)
        res.Write(dataSize)
        res.Write(32)
        res.Write(&HFFFFUS) : res.Write(type)
        res.Write(&HFFFFUS) : res.Write(name)
        res.Write(0)
        res.Write(flags) : res.Write(0US)
        res.Write(0) : res.Write(0)
    End Sub
End Module
