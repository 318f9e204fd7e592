''' <summary>
''' On load, the combo box lists the machine's serial ports, and whatever is typed there is copied
''' into MyCOMPort. Either font button sets sCodePage and MyTitle from itself before showing the
''' font editor modally.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())
    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        MyCOMPort = ComboBox1.Text
    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CharacterFont_Button.Click, CodePage_Button.Click
        sCodePage = sender Is CodePage_Button
        MyTitle = CType(sender, Button).Text
        sfrmFont.ShowDialog()
    End Sub
End Class
