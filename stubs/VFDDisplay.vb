' Stand-in for the VFD display, which is a device that is not here. It opens its end of the
' serial line (a path such as /tmp/ttyVFD1), reads each transmission of the font, prints the
' table and the 128 glyphs it received in the .fnt form, and answers ACK (6) when the header is
' Chr(4) Chr(1) "F0" or "F1" Chr(23) and every glyph byte has 7 bits, else NAK (21).
Module VFDDisplay
    Sub Main(ByVal args() As String)
        ' Mono's FileStream would write back what it has read along with the answer, so the
        ' line is opened once for each direction.
        Using line As New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite),
              answer As New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite)
            Do
                Dim data(644) As Byte, n As Integer = 0
                While n < data.Length
                    Dim got As Integer = line.Read(data, n, data.Length - n)
                    If got = 0 Then Exit Sub
                    n += got
                End While
                Dim table As String = Text.Encoding.ASCII.GetString(data, 2, 2)
                Dim ok As Boolean = data(0) = 4 AndAlso data(1) = 1 AndAlso data(4) = 23 AndAlso (table = "F0" OrElse table = "F1")
                Console.WriteLine(table)
                For i As Integer = 5 To 644 Step 5
                    Dim glyph(4) As String
                    For j As Integer = 0 To 4
                        glyph(j) = data(i + j).ToString("X2")
                        ok = ok AndAlso data(i + j) < &H80
                    Next
                    Console.WriteLine(String.Join(",", glyph))
                Next
                answer.WriteByte(If(ok, 6, 21))
                answer.Flush()
            Loop
        End Using
    End Sub
End Module
