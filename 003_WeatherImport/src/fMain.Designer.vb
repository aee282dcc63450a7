<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMain))
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdEditFile = New System.Windows.Forms.Button()
        Me.cmdExcel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdUnit2 = New System.Windows.Forms.RadioButton()
        Me.rdUnit1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdCombine = New System.Windows.Forms.Button()
        Me.cmdCWS = New System.Windows.Forms.Button()
        Me.cmdCWSDLY = New System.Windows.Forms.Button()
        Me.CmdAddDly = New System.Windows.Forms.Button()
        Me.cmdDelSW = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(582, 366)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(92, 38)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "EXIT"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(23, 99)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(347, 29)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Download Weather From Web "
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdEditFile
        '
        Me.cmdEditFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdEditFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditFile.Location = New System.Drawing.Point(23, 153)
        Me.cmdEditFile.Name = "cmdEditFile"
        Me.cmdEditFile.Size = New System.Drawing.Size(347, 29)
        Me.cmdEditFile.TabIndex = 3
        Me.cmdEditFile.Text = "Edit/Check Weather Data"
        Me.cmdEditFile.UseVisualStyleBackColor = True
        '
        'cmdExcel
        '
        Me.cmdExcel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExcel.Location = New System.Drawing.Point(401, 99)
        Me.cmdExcel.Name = "cmdExcel"
        Me.cmdExcel.Size = New System.Drawing.Size(270, 29)
        Me.cmdExcel.TabIndex = 4
        Me.cmdExcel.Text = "Excel CroPMan Weather ( tab delimited) *.txt"
        Me.cmdExcel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.rdUnit2)
        Me.GroupBox1.Controls.Add(Me.rdUnit1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(23, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(228, 44)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Units"
        '
        'rdUnit2
        '
        Me.rdUnit2.AutoSize = True
        Me.rdUnit2.ForeColor = System.Drawing.Color.White
        Me.rdUnit2.Location = New System.Drawing.Point(133, 15)
        Me.rdUnit2.Name = "rdUnit2"
        Me.rdUnit2.Size = New System.Drawing.Size(86, 24)
        Me.rdUnit2.TabIndex = 1
        Me.rdUnit2.TabStop = True
        Me.rdUnit2.Text = "English"
        Me.rdUnit2.UseVisualStyleBackColor = True
        '
        'rdUnit1
        '
        Me.rdUnit1.AutoSize = True
        Me.rdUnit1.ForeColor = System.Drawing.Color.White
        Me.rdUnit1.Location = New System.Drawing.Point(37, 15)
        Me.rdUnit1.Name = "rdUnit1"
        Me.rdUnit1.Size = New System.Drawing.Size(76, 24)
        Me.rdUnit1.TabIndex = 0
        Me.rdUnit1.TabStop = True
        Me.rdUnit1.Text = "Metric"
        Me.rdUnit1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(398, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 27)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Convert *.txt File to Weather File(.dly)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdCombine
        '
        Me.cmdCombine.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCombine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCombine.Location = New System.Drawing.Point(401, 153)
        Me.cmdCombine.Name = "cmdCombine"
        Me.cmdCombine.Size = New System.Drawing.Size(270, 29)
        Me.cmdCombine.TabIndex = 7
        Me.cmdCombine.Text = "Combine two existing weather files (.dlys)"
        Me.cmdCombine.UseVisualStyleBackColor = True
        '
        'cmdCWS
        '
        Me.cmdCWS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCWS.Location = New System.Drawing.Point(23, 206)
        Me.cmdCWS.Name = "cmdCWS"
        Me.cmdCWS.Size = New System.Drawing.Size(347, 29)
        Me.cmdCWS.TabIndex = 8
        Me.cmdCWS.Text = "Create User Weather Station From Existing Weather Station"
        Me.cmdCWS.UseVisualStyleBackColor = True
        '
        'cmdCWSDLY
        '
        Me.cmdCWSDLY.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCWSDLY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCWSDLY.Location = New System.Drawing.Point(23, 265)
        Me.cmdCWSDLY.Name = "cmdCWSDLY"
        Me.cmdCWSDLY.Size = New System.Drawing.Size(347, 29)
        Me.cmdCWSDLY.TabIndex = 9
        Me.cmdCWSDLY.Text = "Create User Weather Station And Monthly File From .dly"
        Me.cmdCWSDLY.UseVisualStyleBackColor = True
        '
        'CmdAddDly
        '
        Me.CmdAddDly.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAddDly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAddDly.Location = New System.Drawing.Point(23, 323)
        Me.CmdAddDly.Name = "CmdAddDly"
        Me.CmdAddDly.Size = New System.Drawing.Size(347, 29)
        Me.CmdAddDly.TabIndex = 10
        Me.CmdAddDly.Text = "Update Weather Station By Adding .dly  "
        Me.CmdAddDly.UseVisualStyleBackColor = True
        '
        'cmdDelSW
        '
        Me.cmdDelSW.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdDelSW.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelSW.Location = New System.Drawing.Point(401, 206)
        Me.cmdDelSW.Name = "cmdDelSW"
        Me.cmdDelSW.Size = New System.Drawing.Size(270, 29)
        Me.cmdDelSW.TabIndex = 11
        Me.cmdDelSW.Text = "Delete Weather Station   "
        Me.cmdDelSW.UseVisualStyleBackColor = True
        '
        'fMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(686, 416)
        Me.Controls.Add(Me.cmdDelSW)
        Me.Controls.Add(Me.CmdAddDly)
        Me.Controls.Add(Me.cmdCWSDLY)
        Me.Controls.Add(Me.cmdCWS)
        Me.Controls.Add(Me.cmdCombine)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdExcel)
        Me.Controls.Add(Me.cmdEditFile)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdExit)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.Name = "fMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WeatherImport"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdEditFile As System.Windows.Forms.Button
    Friend WithEvents cmdExcel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdUnit2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdUnit1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdCombine As System.Windows.Forms.Button
    Friend WithEvents cmdCWS As System.Windows.Forms.Button
    Friend WithEvents cmdCWSDLY As System.Windows.Forms.Button
    Friend WithEvents CmdAddDly As System.Windows.Forms.Button
    Friend WithEvents cmdDelSW As System.Windows.Forms.Button

End Class
