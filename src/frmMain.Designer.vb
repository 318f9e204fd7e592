<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CharacterFont_Button = New System.Windows.Forms.Button()
        Me.CodePage_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "COM Port"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(80, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(143, 20)
        Me.ComboBox1.TabIndex = 1
        '
        'CharacterFont_Button
        '
        Me.CharacterFont_Button.Location = New System.Drawing.Point(12, 44)
        Me.CharacterFont_Button.Name = "CharacterFont_Button"
        Me.CharacterFont_Button.Size = New System.Drawing.Size(211, 29)
        Me.CharacterFont_Button.TabIndex = 2
        Me.CharacterFont_Button.Text = "Character Font"
        Me.CharacterFont_Button.UseVisualStyleBackColor = True
        '
        'CodePage_Button
        '
        Me.CodePage_Button.Location = New System.Drawing.Point(12, 79)
        Me.CodePage_Button.Name = "CodePage_Button"
        Me.CodePage_Button.Size = New System.Drawing.Size(211, 29)
        Me.CodePage_Button.TabIndex = 3
        Me.CodePage_Button.Text = "Code Page Font"
        Me.CodePage_Button.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(235, 120)
        Me.Controls.Add(Me.CodePage_Button)
        Me.Controls.Add(Me.CharacterFont_Button)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "VFDConfig"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CharacterFont_Button As System.Windows.Forms.Button
    Friend WithEvents CodePage_Button As System.Windows.Forms.Button
End Class
