<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExcelFile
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
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdCont = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optTemp1 = New System.Windows.Forms.RadioButton()
        Me.optTemp0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optRain1 = New System.Windows.Forms.RadioButton()
        Me.optRain0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optSave1 = New System.Windows.Forms.RadioButton()
        Me.optSave0 = New System.Windows.Forms.RadioButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBack
        '
        Me.cmdBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBack.BackColor = System.Drawing.Color.Silver
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(365, 372)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(74, 26)
        Me.cmdBack.TabIndex = 5
        Me.cmdBack.Text = "Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdCont
        '
        Me.cmdCont.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCont.BackColor = System.Drawing.Color.Silver
        Me.cmdCont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCont.Location = New System.Drawing.Point(278, 326)
        Me.cmdCont.Name = "cmdCont"
        Me.cmdCont.Size = New System.Drawing.Size(126, 26)
        Me.cmdCont.TabIndex = 6
        Me.cmdCont.Text = "Continue"
        Me.cmdCont.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(105, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 24)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Data And File Information"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.optTemp1)
        Me.GroupBox1.Controls.Add(Me.optTemp0)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(94, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 70)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Temperature Units ?"
        '
        'optTemp1
        '
        Me.optTemp1.AutoSize = True
        Me.optTemp1.ForeColor = System.Drawing.Color.White
        Me.optTemp1.Location = New System.Drawing.Point(19, 42)
        Me.optTemp1.Name = "optTemp1"
        Me.optTemp1.Size = New System.Drawing.Size(102, 20)
        Me.optTemp1.TabIndex = 3
        Me.optTemp1.TabStop = True
        Me.optTemp1.Text = "Centigrade"
        Me.optTemp1.UseVisualStyleBackColor = True
        '
        'optTemp0
        '
        Me.optTemp0.AutoSize = True
        Me.optTemp0.ForeColor = System.Drawing.Color.White
        Me.optTemp0.Location = New System.Drawing.Point(19, 19)
        Me.optTemp0.Name = "optTemp0"
        Me.optTemp0.Size = New System.Drawing.Size(99, 20)
        Me.optTemp0.TabIndex = 2
        Me.optTemp0.TabStop = True
        Me.optTemp0.Text = "Fahrenheit"
        Me.optTemp0.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.optRain1)
        Me.GroupBox2.Controls.Add(Me.optRain0)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(94, 126)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(270, 75)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Rain Fall Units  ?"
        '
        'optRain1
        '
        Me.optRain1.AutoSize = True
        Me.optRain1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRain1.ForeColor = System.Drawing.Color.Black
        Me.optRain1.Location = New System.Drawing.Point(19, 47)
        Me.optRain1.Name = "optRain1"
        Me.optRain1.Size = New System.Drawing.Size(101, 20)
        Me.optRain1.TabIndex = 3
        Me.optRain1.TabStop = True
        Me.optRain1.Text = "Millimeters"
        Me.optRain1.UseVisualStyleBackColor = True
        '
        'optRain0
        '
        Me.optRain0.AutoSize = True
        Me.optRain0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRain0.ForeColor = System.Drawing.Color.Black
        Me.optRain0.Location = New System.Drawing.Point(19, 21)
        Me.optRain0.Name = "optRain0"
        Me.optRain0.Size = New System.Drawing.Size(71, 20)
        Me.optRain0.TabIndex = 2
        Me.optRain0.TabStop = True
        Me.optRain0.Text = "Inches"
        Me.optRain0.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.optSave1)
        Me.GroupBox3.Controls.Add(Me.optSave0)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(94, 207)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(270, 75)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Save Data"
        '
        'optSave1
        '
        Me.optSave1.AutoSize = True
        Me.optSave1.ForeColor = System.Drawing.Color.White
        Me.optSave1.Location = New System.Drawing.Point(19, 42)
        Me.optSave1.Name = "optSave1"
        Me.optSave1.Size = New System.Drawing.Size(246, 20)
        Me.optSave1.TabIndex = 3
        Me.optSave1.TabStop = True
        Me.optSave1.Text = "Append/Update An Existing File"
        Me.optSave1.UseVisualStyleBackColor = True
        '
        'optSave0
        '
        Me.optSave0.AutoSize = True
        Me.optSave0.ForeColor = System.Drawing.Color.White
        Me.optSave0.Location = New System.Drawing.Point(19, 19)
        Me.optSave0.Name = "optSave0"
        Me.optSave0.Size = New System.Drawing.Size(136, 20)
        Me.optSave0.TabIndex = 2
        Me.optSave0.TabStop = True
        Me.optSave0.Text = "Create New File"
        Me.optSave0.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmExcelFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(471, 427)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCont)
        Me.Controls.Add(Me.cmdBack)
        Me.Name = "frmExcelFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmExcelFile"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdCont As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optTemp1 As System.Windows.Forms.RadioButton
    Friend WithEvents optTemp0 As System.Windows.Forms.RadioButton
    Friend WithEvents optRain1 As System.Windows.Forms.RadioButton
    Friend WithEvents optRain0 As System.Windows.Forms.RadioButton
    Friend WithEvents optSave1 As System.Windows.Forms.RadioButton
    Friend WithEvents optSave0 As System.Windows.Forms.RadioButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
