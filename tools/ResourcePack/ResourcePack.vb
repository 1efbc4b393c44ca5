Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Packs the page's markup pieces into the Win32 string resource (type 0xEBB, name 101) that the
''' compiled page reads with CreateResourceBasedLiteralControl(offset, size, True).
''' Usage: ResourcePack pieces.html out.res. In the pieces file a line "&lt;!--@ offset size --&gt;"
''' starts a piece; the piece is the text up to the line break before the next such line. Each
''' piece is written at its offset as UTF-8 and filled out with spaces to its size.
''' </summary>
Module ResourcePack

    Function Main(ByVal args() As String) As Integer
        Dim text As String = File.ReadAllText(args(0)).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Dim markers As MatchCollection = Regex.Matches(text, "^<!--@ (\d+) (\d+) -->\r\n", RegexOptions.Multiline)
        Dim data As New List(Of Byte)
        For i As Integer = 0 To markers.Count - 1
            Dim offset As Integer = CInt(markers(i).Groups(1).Value)
            Dim size As Integer = CInt(markers(i).Groups(2).Value)
            Dim start As Integer = markers(i).Index + markers(i).Length
            Dim finish As Integer = If(i + 1 < markers.Count, markers(i + 1).Index - 2, text.Length)
            Dim piece() As Byte = Encoding.UTF8.GetBytes(text.Substring(start, Math.Max(finish - start, 0)))
            If piece.Length > size Then
                Console.Error.WriteLine(args(0) & ": error: the piece at " & offset & " has " & piece.Length & " bytes, more than its " & size)
                Return 1
            End If
            If offset < data.Count Then
                Console.Error.WriteLine(args(0) & ": error: the piece at " & offset & " overlaps the one before it")
                Return 1
            End If
            data.AddRange(Enumerable.Repeat(CByte(32), offset + size - data.Count))
            For b As Integer = 0 To piece.Length - 1
                data(offset + b) = piece(b)
            Next
        Next
        Using output As New BinaryWriter(File.Create(args(1)))
            WriteHeader(output, 0, 0, 0)
            WriteHeader(output, data.Count, &HEBB, 101)
            output.Write(data.ToArray)
            output.Write(New Byte((3 - (data.Count + 3) Mod 4) - 1) {})
        End Using
        Return 0
    End Function

    Private Sub WriteHeader(ByVal output As BinaryWriter, ByVal size As Integer, ByVal type As UShort, ByVal name As UShort)
        output.Write(size)
        output.Write(32)
        output.Write(&HFFFFUS) : output.Write(type)
        output.Write(&HFFFFUS) : output.Write(name)
        output.Write(0)
        output.Write(CUShort(If(size = 0, 0, &H30)))
        output.Write(0US)
        output.Write(0)
        output.Write(0)
    End Sub

End Module
