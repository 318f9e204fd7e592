' Edits a 128-character font whose glyphs are five columns of seven dots, and sends it to a
' display over a serial port. Each grid row holds one glyph as five hex bytes, and byte i stores
' column i with bit j lighting dot row j. A 5x7 array of toggle buttons edits the row at mCurrent:
' DispFont paints a row's bytes onto the buttons, and DecodeFont reads the button colours back
' into bytes. Load and Save move all 128 rows to and from .fnt text files. OK writes a header and
' then the 640 font bytes, and waits for a one-byte reply.
Imports VFDConfig.Module1

Public Class sfrmFont
    ''' <summary>
    ''' B(i, j) is column i (0 to 4, x = 250 + 30i) and dot row j (0 to 6, y = 24 + 30j, so row 0 is
    ''' at the top).
    ''' </summary>
    Dim B(4, 6) As Button
    ''' <summary>
    ''' Index of the grid row that the button array shows and edits; SelectionChanged sets it, and
    ''' BClick writes back to it.
    ''' </summary>
    Dim mCurrent As Integer = 0
    ''' <summary>
    ''' While True, the next SelectionChanged only records the row and does not repaint; Load draws
    ''' the starting grid itself.
    ''' </summary>
    Dim mFirst As Boolean = True

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i, j As Integer, mStartTime
        Dim mFontData(0) As Byte

        ' The port is closed first because PortName cannot be changed while the port is open.
        If SerialPort1.IsOpen Then SerialPort1.Close()

        Try
            With SerialPort1
                .PortName = MyCOMPort
                .BaudRate = cBaudRate
                .Open()
                ' The same sCodePage flag picks "F1" or "F0" here and chooses whether the rows are
                ' labelled 00-7F or 80-FF.
                .Write(Chr(4) + Chr(1) + IIf(sCodePage, "F1", "F0") + Chr(23))
                ' 128 glyphs of 5 bytes make 640 bytes, each sent through the one-byte buffer.
                For i = 0 To 127
                    For j = 0 To 4
                        ' Each cell holds five two-digit hex bytes joined by commas, so the bytes
                        ' start at offsets 0, 3, 6, 9 and 12. An empty or short cell goes as a
                        ' blank glyph, as Save writes it.
                        mFontData(0) = Val("&H" + IIf(Len(DataGridView1.Rows(i).Cells(1).Value) < 14, "00,00,00,00,00", DataGridView1.Rows(i).Cells(1).Value).ToString.Substring(j * 3, 2))
                        SerialPort1.Write(mFontData, 0, 1)
                    Next
                Next
                ' Polls for up to 3000 ms for any reply; on timeout the port is closed and the
                ' dialog stays open.
                mStartTime = My.Computer.Clock.TickCount
                While SerialPort1.BytesToRead <= 0
                    If My.Computer.Clock.TickCount - mStartTime > 3000 Then
                        MsgBox("Communications failed to establish.   " + vbNewLine + "Check physical connections and  " + vbNewLine + "make sure VFD display is powered up.", MsgBoxStyle.Information, "Download AP Template")
                        .Close()
                        Exit Sub
                    End If
                End While
                ' Only a reply byte of 6 counts as success; any other byte leaves the form open.
                If .ReadByte = 6 Then
                    MsgBox("OK. ")
                    .Close()
                Else
                    MsgBox("Communications Error")
                    .Close()
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            ' Any exception from opening or writing ends up here, including an invalid port name.
            MsgBox("COM port setting error !", MsgBoxStyle.Critical)
            SerialPort1.Close()
            Exit Sub
        End Try

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub sfrmFont_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Remembers the title so that the next Load can tell whether it changed.
        LastTitle = MyTitle
        sLoaded = True
    End Sub
    Private Sub sfrmFont_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer
        Me.Text = MyTitle
        ' sLoaded becomes True on close, so the buttons and rows are built only on the first Load.
        If Not sLoaded Then
            For i = 0 To 4
                For j = 0 To 6
                    B(i, j) = New Button
                    B(i, j).Location = New Point(250 + 30 * i, 24 + 30 * j)
                    B(i, j).Size = New System.Drawing.Size(30, 30)
                    B(i, j).Text = ""
                    Me.Controls.Add(B(i, j))
                    AddHandler B(i, j).Click, AddressOf BClick
                Next
            Next
            For i = 0 To 127
                If sCodePage Then
                    DataGridView1.Rows.Add(Hex(i + 128))
                Else
                    ' Codes below 16 are padded, so 10 gives "0A".
                    DataGridView1.Rows.Add(IIf(Len(Hex(i)) = 1, "0", "") + Hex(i))
                End If
            Next
            DispFont("")
        Else
            ' A changed title blanks every glyph; otherwise earlier edits stay in the cells.
            If LastTitle <> MyTitle Then
                For i = 0 To 127
                    If sCodePage Then
                        DataGridView1.Rows(i).Cells(0).Value = Hex(i + 128)
                    Else
                        DataGridView1.Rows(i).Cells(0).Value = IIf(Len(Hex(i)) = 1, "0", "") + Hex(i)
                    End If
                    DataGridView1.Rows(i).Cells(1).Value = ""
                Next
                DispFont(DataGridView1.Rows(mCurrent).Cells(1).Value)
            End If
        End If

    End Sub
    Private Sub BClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The button colour is the dot's state; DecodeFont reads it back.
        If CType(sender, Button).BackColor = SystemColors.Control Then
            CType(sender, Button).BackColor = SystemColors.ControlText
        Else
            CType(sender, Button).BackColor = SystemColors.Control
        End If
        ' Each click re-encodes the whole glyph into the current row.
        DataGridView1.Rows(mCurrent).Cells(1).Value = DecodeFont()
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' CurrentRow can be Nothing, for example when the selection is cleared.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        mCurrent = DataGridView1.CurrentRow.Index
        If Not mFirst Then

            DispFont(DataGridView1.Rows(mCurrent).Cells(1).Value)
        End If
        mFirst = False
    End Sub

    Private Sub DispFont(ByVal mFont As String)
        Dim i, j, k As Integer

        ' Fewer than 14 characters, including Nothing (Len gives 0), shows a blank glyph.
        If Len(mFont) < 14 Then
            For i = 0 To 4
                For j = 0 To 6
                    B(i, j).BackColor = SystemColors.Control
                Next
            Next
        Else
            For i = 0 To 4
                ' For example, "41" is 65, which sets bits 0 and 6, so the top and bottom dots of
                ' column i are lit.
                k = Val("&H" + mFont.Substring(3 * i, 2))
                For j = 0 To 6
                    B(i, j).BackColor = IIf((k And (2 ^ j)) = 0, SystemColors.Control, SystemColors.ControlText)
                Next
            Next
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Inverse of DispFont: all seven dots lit in a column give 127, or "7F", so a glyph can read
    ''' "7F,08,08,08,7F".
    ''' </summary>
    Private Function DecodeFont() As String
        Dim i, j, k As Integer
        Dim Font As String = ""
        For i = 0 To 4
            k = 0
            For j = 0 To 6
                If B(i, j).BackColor = SystemColors.ControlText Then
                    ' 2 ^ j is a Double; adding it to the Integer k converts it back to Integer.
                    k = k + 2 ^ j
                End If
            Next
            ' Pads each byte to two digits and puts commas between bytes, giving exactly 14
            ' characters.
            Font = Font + IIf(Len(Hex(k)) = 1, "0", "") + Hex(k) + IIf(i = 4, "", ",")
        Next
        Return Font
    End Function

    Private Sub LoadFont()

        OpenFileDialog1.Filter = "(*.fnt)|*.fnt"
        OpenFileDialog1.InitialDirectory = MyAppPath + IIf(sCodePage, "Code Page Font\", "Character Font\")
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        If OpenFileDialog1.FileName = "" Then Exit Sub
        ' After a successful load this file becomes WrFile, so saving to it later skips the
        ' overwrite prompt.
        If LoadVal(OpenFileDialog1.FileName) Then
            SaveFileDialog1.FileName = OpenFileDialog1.FileName
            WrFile = SaveFileDialog1.FileName
            Me.Text = OpenFileDialog1.FileName
        Else
            MsgBox("Can't open file ! ", MsgBoxStyle.Critical, "Open")
            Exit Sub
        End If

    End Sub

    Private Function LoadVal(ByVal mFileName As String) As Boolean
        Dim mValue As String
        Dim i As Integer
        mValue = My.Computer.FileSystem.ReadAllText(mFileName)
        On Error GoTo L0
        For i = 0 To 127
            ' Each file line is 14 glyph characters plus CR LF, so row i starts at i * 16. A short
            ' file makes Substring throw and jump to L0, but rows already read keep their new
            ' values.
            DataGridView1.Rows(i).Cells(1).Value = mValue.Substring(i * 16, 14)
        Next
        Return True
L0:
        Return False
    End Function

    Private Sub SaveFont(ByVal mMyFile As String)
        ' The Save button passes an empty name, so a click always goes through the dialog branch.
        If WrFile = "" Or mMyFile = "" Then
            SaveFileDialog1.Filter = "(*.fnt)|*.fnt"
            If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            If SaveFileDialog1.FileName = "" Then Exit Sub
            If SaveCurrentVal(SaveFileDialog1.FileName) Then
                MsgBox("O.K. ", MsgBoxStyle.OkOnly, "Save")
                WrFile = SaveFileDialog1.FileName
                Me.Text = SaveFileDialog1.FileName
            Else
                MsgBox("Data not saved ! ", MsgBoxStyle.Critical, "Save")
            End If
        Else
            If SaveCurrentVal(mMyFile) Then
                MsgBox("O.K. ", MsgBoxStyle.OkOnly, "Save")
                WrFile = SaveFileDialog1.FileName
                Me.Text = SaveFileDialog1.FileName
            Else
                MsgBox("Data not saved ! ", MsgBoxStyle.Critical, "Save")
            End If

        End If
    End Sub

    Private Function SaveCurrentVal(ByVal mFileName As String) As Boolean
        Dim i As Integer
        Dim mStringOut As New System.Text.StringBuilder
        ' The overwrite prompt appears only when the target differs from WrFile, the file last
        ' loaded or saved.
        If My.Computer.FileSystem.FileExists(mFileName) Then
            If WrFile <> mFileName Then
                If MsgBox("File '" + mFileName + "' exist. Do you want to overwrite it ? ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return False
            End If
        End If
        For i = 0 To 127
            ' Empty or short cells become blank glyphs, and longer ones are cut to 14 characters,
            ' which keeps the 16-character line stride that LoadVal expects.
            If DataGridView1.Rows(i).Cells(1).Value = Nothing Then
                mStringOut.Append("00,00,00,00,00" + vbNewLine)
            ElseIf DataGridView1.Rows(i).Cells(1).Value.ToString.Length < 14 Then
                mStringOut.Append("00,00,00,00,00" + vbNewLine)
            Else
                mStringOut.Append(DataGridView1.Rows(i).Cells(1).Value.ToString.Substring(0, 14) + vbNewLine)
            End If
        Next
        ' False replaces the file rather than appending to it.
        My.Computer.FileSystem.WriteAllText(mFileName, mStringOut.ToString, False)
        Return True
    End Function

    Private Sub Load_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Load_Button.Click
        LoadFont()
        ' Repaints the current row, since the load may have changed its cell.
        DispFont(DataGridView1.Rows(mCurrent).Cells(1).Value)
    End Sub

    Private Sub Save_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Button.Click
        SaveFont("")
    End Sub
End Class
