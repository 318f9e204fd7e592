' Transmit runs through the program's own SerialPort over a socat pseudo-terminal pair, with the
' display stand-in on the far end; the tests run with stubs/ptymodem.so preloaded.
Public Class TransmitTests
    Implements IDisposable

    Private ReadOnly Started As New List(Of Process)
    Private Display As Process

    Private Function Start(ByVal program As String, ByVal arguments As String) As Process
        Dim p As Process = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Started.Add(p)
        Return p
    End Function

    ' Makes a line and returns the end that the program opens; the display stand-in answers on
    ' the other end when withDisplay is set.
    Private Function Line(ByVal withDisplay As Boolean) As String
        Dim ends As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Start("socat", $"pty,raw,echo=0,link={ends}0 pty,raw,echo=0,link={ends}1")
        Assert.True(SpinWait.SpinUntil(Function() File.Exists(ends + "1"), 5000))
        If withDisplay Then Display = Start("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VFDDisplay.exe") + " " + ends + "1")
        Return ends + "0"
    End Function

    ' Types the port into the main window, fills the character font's rows with glyph, clicks
    ' Transmit and returns the message that it shows.
    Private Function Transmit(ByVal port As String, ByVal glyph As Func(Of Integer, String)) As String
        UI.Run(Sub()
                   Main.Show()
                   Main.ComboBox1.Text = port
                   UI.Modal(AddressOf Main.CharacterFont_Button.PerformClick,
                            Sub(f)
                                For i = 0 To 127
                                    Editor.DataGridView1.Rows(i).Cells(1).Value = glyph(i)
                                Next
                                Editor.OK_Button.PerformClick()
                            End Sub,
                            UI.Answer(DialogResult.OK),
                            Sub(f) Editor.Cancel_Button.PerformClick())
               End Sub)
        Return Assert.Single(UI.Said)
    End Function

    <Fact>
    Public Sub TransmitSendsTheGridToTheDisplay()
        Dim glyph As Func(Of Integer, String) = Function(i) If(i = 3, Nothing, $"{i:X2},01,02,03,{127 - i:X2}")
        Assert.Equal("OK. ", Transmit(Line(True), glyph))
        UI.Run(Sub() Assert.Equal(DialogResult.OK, Editor.DialogResult))
        Assert.Equal("F0", Display.StandardOutput.ReadLine())
        For i = 0 To 127
            Assert.Equal(If(glyph(i), "00,00,00,00,00"), Display.StandardOutput.ReadLine())
        Next
    End Sub

    <Fact>
    Public Sub TransmitReportsEachFailure()
        Dim blank As Func(Of Integer, String) = Function(i) If(i = 5, "80,00,00,00,00", "00,00,00,00,00")
        Assert.Equal("Communications Error", Transmit(Line(True), blank))
        Assert.Equal("COM port setting error !", Transmit(Path.Combine(Path.GetTempPath(), "no-such-port"), blank))
        Assert.StartsWith("Communications failed to establish.", Transmit(Line(False), blank))
        UI.Run(Sub() Assert.Equal(DialogResult.Cancel, Editor.DialogResult))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In Started
            If Not p.HasExited Then p.Kill()
        Next
    End Sub
End Class
