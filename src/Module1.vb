Module Module1
    ' The state that the main window and the font editor share.
    Public MyCOMPort As String
    Public Const cBaudRate As Integer = 9600
    ' False: the character font, rows 00-7F; True: the code page font, rows 80-FF.
    Public sCodePage As Boolean
    Public MyTitle As String
    Public LastTitle As String
    Public sLoaded As Boolean
    Public MyAppPath As String = Application.StartupPath + "\"
    Public WrFile As String = ""
End Module
