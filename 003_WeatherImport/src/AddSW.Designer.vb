<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddSW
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.lblNew1 = New System.Windows.Forms.Label()
        Me.cboLoc = New System.Windows.Forms.ComboBox()
        Me.lblNewName = New System.Windows.Forms.Label()
        Me.txtNewWS = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdYes = New System.Windows.Forms.Button()
        Me.cmdContinue = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDly = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdBack
        '
        Me.cmdBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBack.BackColor = System.Drawing.Color.Silver
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(559, 269)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(74, 26)
        Me.cmdBack.TabIndex = 5
        Me.cmdBack.Text = "Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'lblNew1
        '
        Me.lblNew1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblNew1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNew1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNew1.Location = New System.Drawing.Point(12, 31)
        Me.lblNew1.Name = "lblNew1"
        Me.lblNew1.Size = New System.Drawing.Size(266, 24)
        Me.lblNew1.TabIndex = 10
        Me.lblNew1.Text = "Select Weather Station"
        Me.lblNew1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboLoc
        '
        Me.cboLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLoc.FormattingEnabled = True
        Me.cboLoc.Location = New System.Drawing.Point(275, 31)
        Me.cboLoc.Name = "cboLoc"
        Me.cboLoc.Size = New System.Drawing.Size(358, 24)
        Me.cboLoc.TabIndex = 13
        '
        'lblNewName
        '
        Me.lblNewName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblNewName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNewName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewName.Location = New System.Drawing.Point(12, 78)
        Me.lblNewName.Name = "lblNewName"
        Me.lblNewName.Size = New System.Drawing.Size(266, 22)
        Me.lblNewName.TabIndex = 14
        Me.lblNewName.Text = "Enter New Weather Station Name"
        Me.lblNewName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNewWS
        '
        Me.txtNewWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewWS.Location = New System.Drawing.Point(275, 78)
        Me.txtNewWS.MaxLength = 50
        Me.txtNewWS.Name = "txtNewWS"
        Me.txtNewWS.Size = New System.Drawing.Size(358, 22)
        Me.txtNewWS.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 159)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(404, 24)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Do you want to add a .dly to new Weather Station? "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdYes
        '
        Me.cmdYes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdYes.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdYes.Location = New System.Drawing.Point(416, 159)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(217, 24)
        Me.cmdYes.TabIndex = 17
        Me.cmdYes.Text = "YES  Find Dly To Add"
        Me.cmdYes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdYes.UseVisualStyleBackColor = False
        '
        'cmdContinue
        '
        Me.cmdContinue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdContinue.BackColor = System.Drawing.Color.Silver
        Me.cmdContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContinue.Location = New System.Drawing.Point(34, 205)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.Size = New System.Drawing.Size(217, 24)
        Me.cmdContinue.TabIndex = 18
        Me.cmdContinue.Text = "Add New Station"
        Me.cmdContinue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdContinue.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(392, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 13)
        Me.Label10.TabIndex = 55
        Me.Label10.Text = " 8 characters or less"
        '
        'txtDly
        '
        Me.txtDly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDly.Location = New System.Drawing.Point(278, 116)
        Me.txtDly.MaxLength = 8
        Me.txtDly.Name = "txtDly"
        Me.txtDly.Size = New System.Drawing.Size(108, 22)
        Me.txtDly.TabIndex = 54
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(269, 23)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Enter New Dly Name "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AddSW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 326)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDly)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdContinue)
        Me.Controls.Add(Me.cmdYes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNewWS)
        Me.Controls.Add(Me.lblNewName)
        Me.Controls.Add(Me.cboLoc)
        Me.Controls.Add(Me.lblNew1)
        Me.Controls.Add(Me.cmdBack)
        Me.Name = "AddSW"
        Me.Text = "Create User Weather Station From Existing Weather Station"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents lblNew1 As System.Windows.Forms.Label
    Friend WithEvents cboLoc As System.Windows.Forms.ComboBox
    Friend WithEvents lblNewName As System.Windows.Forms.Label
    Friend WithEvents txtNewWS As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdYes As System.Windows.Forms.Button
    Friend WithEvents cmdContinue As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDly As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
