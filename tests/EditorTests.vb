''' <summary>
''' Drives the font editor sfrmFont from the main window's two buttons, always on the one UI thread
''' that UI.Run provides; each opening is modal and is left through Cancel by InEditor. Private
''' members are reached by reflection: the dot buttons in field B, and LoadVal and SaveCurrentVal,
''' whose Boolean results come back through CallEditor. The default form instances and Module1's
''' globals persist between openings and tests, and the checks rely on what an earlier opening left
''' in the grid.
''' </summary>
Public Class EditorTests
    ''' <summary>
    ''' Returns dot (i, j) of B; the tests show i as the byte's place in the row value and j as its
    ''' bit, worth 2^j, so Dot(0, 0) alone turns a blank row into 01,00,00,00,00.
    ''' </summary>
    Private Function Dot(ByVal i As Integer, ByVal j As Integer) As Button
        Return CType(GetType(sfrmFont).GetField("B", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Editor), Button(,))(i, j)
    End Function

    <Fact>
    Public Sub StartShowsMainWindowWhosePortBoxSetsThePort()
        UI.Run(Sub()
                   Dim app As New VFDConfig.My.MyApplication()
                   ' Calls the generated OnCreateMainForm as application start-up would, then
                   ' checks that it picked the default frmMain instance.
                   GetType(VFDConfig.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
                   Assert.Same(Main, GetType(VFDConfig.My.MyApplication).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app))
                   Main.Show()
                   ' Setting Text raises TextChanged, which copies the port name into MyCOMPort.
                   Main.ComboBox1.Text = "/tmp/ttyVFD0"
                   Assert.Equal("/tmp/ttyVFD0", Module1.MyCOMPort)
               End Sub)
    End Sub

    <Fact>
    Public Sub SwitchingTablesRelabelsAndClearsAndReopeningKeeps()
        UI.Run(Sub()
                   ' Opening the code page font first makes the next opening a switch of tables,
                   ' whatever earlier tests left behind.
                   InEditor(Main.CodePage_Button, Sub() Exit Sub)
                   InEditor(Main.CharacterFont_Button, Sub()
                                              ' A dot click writes into the current row, so row 0
                                              ' is selected first.
                                              Editor.DataGridView1.CurrentCell = Editor.DataGridView1.Rows(0).Cells(0)
                                              Dot(0, 0).PerformClick()
                                          End Sub)
                   Assert.Equal("Character Font", Editor.Text)
                   ' Leaving by Cancel still keeps the edit in the grid, as the reopening below
                   ' shows.
                   Assert.Equal(DialogResult.Cancel, Editor.DialogResult)
                   ' Column 0 labels rows in hex from 00, so row 127 reads 7F; rows never edited
                   ' hold an empty string.
                   Assert.Equal("7F", Cell(127, 0))
                   Assert.Equal("", Cell(1, 1))
                   InEditor(Main.CharacterFont_Button, Sub() Exit Sub)
                   Assert.Equal("01,00,00,00,00", Cell(0, 1))
                   ' Switching to the code page relabels from 80, so row 127 reads FF, and empties
                   ' column 1.
                   InEditor(Main.CodePage_Button, Sub() Exit Sub)
                   Assert.Equal("Code Page Font", Editor.Text)
                   Assert.Equal("80", Cell(0, 0))
                   Assert.Equal("FF", Cell(127, 0))
                   Assert.Equal("", Cell(0, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClickingDotsWritesTheRowAndSelectingARowDrawsIt()
        UI.Run(Sub()
                   Dim lit As Color = Nothing, unlit As Color = Nothing
                   InEditor(Main.CharacterFont_Button, Sub()
                                              ' A value with fewer than five bytes and a fully lit
                                              ' row are set up to test drawing.
                                              Editor.DataGridView1.Rows(1).Cells(1).Value = "05"
                                              Editor.DataGridView1.Rows(2).Cells(1).Value = "7F,7F,7F,7F,7F"
                                              ' Selecting row 2 before row 1 makes row 1 a fresh
                                              ' selection, so its value is drawn onto the dots.
                                              Editor.DataGridView1.CurrentCell = Editor.DataGridView1.Rows(2).Cells(0)
                                              Editor.DataGridView1.CurrentCell = Editor.DataGridView1.Rows(1).Cells(0)
                                              ' Bits 0 and 2 of byte 0 give 1 + 4 = 05, and all
                                              ' seven bits of byte 2 give 127 = 7F: the row value
                                              ' expected below.
                                              Dot(0, 0).PerformClick()
                                              Dot(0, 2).PerformClick()
                                              For j = 0 To 6
                                                  Dot(2, j).PerformClick()
                                              Next
                                              ' Reselecting row 1 redraws it from the stored
                                              ' value: bit 2 of 05 is set and bit 1 is clear, so
                                              ' the two colours read back must differ.
                                              Editor.DataGridView1.CurrentCell = Editor.DataGridView1.Rows(2).Cells(0)
                                              Editor.DataGridView1.CurrentCell = Editor.DataGridView1.Rows(1).Cells(0)
                                              lit = Dot(0, 2).BackColor
                                              unlit = Dot(0, 1).BackColor
                                          End Sub)
                   Assert.Equal("05,00,7F,00,00", Cell(1, 1))
                   Assert.Equal(SystemColors.ControlText, lit)
                   Assert.Equal(SystemColors.Control, unlit)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadingFillsTheFontColumnAndAShortFileFails()
        Dim full As String = Path.GetTempFileName(), part As String = Path.GetTempFileName()
        ' Line i starts with i in hex, so row 126 should load as 7E,00,00,00,01.
        File.WriteAllText(full, String.Concat(Enumerable.Range(0, 128).Select(Function(i) i.ToString("X2") + ",00,00,00,01" + vbCrLf)))
        File.WriteAllText(part, "7F,7F,7F,7F,7F" + vbCrLf)
        UI.Run(Sub()
                   Dim loaded, loadedPart As Boolean
                   InEditor(Main.CharacterFont_Button, Sub()
                                              loaded = CallEditor("LoadVal", full)
                                              ' The one-line file fails, yet its line replaces row
                                              ' 0 while row 1 keeps the first file's value.
                                              loadedPart = CallEditor("LoadVal", part)
                                          End Sub)
                   Assert.True(loaded)
                   Assert.Equal("7E,00,00,00,01", Cell(126, 1))
                   Assert.False(loadedPart)
                   Assert.Equal("7F,7F,7F,7F,7F", Cell(0, 1))
                   Assert.Equal("01,00,00,00,01", Cell(1, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavingWrites128LinesThatLoadBack()
        ' A fresh name that does not exist yet, so saving shows no overwrite question.
        Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() + ".fnt")
        UI.Run(Sub()
                   Dim saved, loaded As Boolean
                   InEditor(Main.CharacterFont_Button, Sub()
                                              Editor.DataGridView1.Rows(0).Cells(1).Value = "05,00,7F,00,00"
                                              ' A short value and Nothing are both saved as five
                                              ' zero bytes, as the lines checked below show.
                                              Editor.DataGridView1.Rows(1).Cells(1).Value = "05"
                                              Editor.DataGridView1.Rows(2).Cells(1).Value = Nothing
                                              saved = CallEditor("SaveCurrentVal", name)
                                              ' Row 0 is blanked, so the check after loading
                                              ' proves its value came back from the file.
                                              Editor.DataGridView1.Rows(0).Cells(1).Value = ""
                                              loaded = CallEditor("LoadVal", name)
                                          End Sub)
                   Dim lines() As String = File.ReadAllLines(name)
                   Assert.True(saved And loaded)
                   Assert.Equal(128, lines.Length)
                   Assert.Equal({"05,00,7F,00,00", "00,00,00,00,00", "00,00,00,00,00"}, lines.Take(3))
                   Assert.Equal("05,00,7F,00,00", Cell(0, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavingOverAnotherFileAsksFirst()
        ' GetTempFileName creates the file, so it already exists when it is saved over.
        Dim name As String = Path.GetTempFileName()
        File.WriteAllText(name, "keep")
        UI.Run(Sub()
                   Dim refused, replaced, again As Boolean
                   ' With WrFile empty, the file is not the last one loaded or saved, so saving
                   ' over it asks first.
                   Module1.WrFile = ""
                   ' The extra step answers the overwrite question No; SaveCurrentVal then returns
                   ' False and leaves the file unchanged.
                   InEditor(Main.CharacterFont_Button, Sub() refused = CallEditor("SaveCurrentVal", name), UI.Answer(DialogResult.No))
                   Assert.False(refused)
                   Assert.Equal("keep", File.ReadAllText(name))
                   ' Each Modal clears Said first, so exactly one message box was shown.
                   Assert.Contains("overwrite", Assert.Single(UI.Said))
                   InEditor(Main.CharacterFont_Button, Sub() replaced = CallEditor("SaveCurrentVal", name), UI.Answer(DialogResult.Yes))
                   Assert.True(replaced)
                   Assert.Equal(128, File.ReadAllLines(name).Length)
                   ' The file last loaded or saved is written over without asking.
                   Module1.WrFile = name
                   ' With no step, any message box would be cancelled and recorded in Said, so an
                   ' empty Said shows that nothing was asked.
                   InEditor(Main.CharacterFont_Button, Sub() again = CallEditor("SaveCurrentVal", name))
                   Assert.True(again)
                   Assert.Empty(UI.Said)
               End Sub)
    End Sub
End Class
