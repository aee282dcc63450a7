<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWXPM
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
        Me.cmdGetDly = New System.Windows.Forms.Button()
        Me.lbltile1 = New System.Windows.Forms.Label()
        Me.lbltile2 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lbltile3 = New System.Windows.Forms.Label()
        Me.cmdTiger = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboSW = New System.Windows.Forms.ComboBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdContinue = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtElev = New System.Windows.Forms.TextBox()
        Me.txtLong = New System.Windows.Forms.TextBox()
        Me.txtLat = New System.Windows.Forms.TextBox()
        Me.txtDly = New System.Windows.Forms.TextBox()
        Me.cboWind = New System.Windows.Forms.ComboBox()
        Me.txtNewWS = New System.Windows.Forms.TextBox()
        Me.cboCounty = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblWind = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBack
        '
        Me.cmdBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBack.BackColor = System.Drawing.Color.Silver
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(630, 396)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(74, 26)
        Me.cmdBack.TabIndex = 6
        Me.cmdBack.Text = "Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdGetDly
        '
        Me.cmdGetDly.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdGetDly.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdGetDly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetDly.Location = New System.Drawing.Point(12, 12)
        Me.cmdGetDly.Name = "cmdGetDly"
        Me.cmdGetDly.Size = New System.Drawing.Size(269, 31)
        Me.cmdGetDly.TabIndex = 7
        Me.cmdGetDly.Text = "Find .Dly to make new Weather Station from "
        Me.cmdGetDly.UseVisualStyleBackColor = False
        '
        'lbltile1
        '
        Me.lbltile1.AutoSize = True
        Me.lbltile1.Location = New System.Drawing.Point(306, 10)
        Me.lbltile1.Name = "lbltile1"
        Me.lbltile1.Size = New System.Drawing.Size(27, 13)
        Me.lbltile1.TabIndex = 8
        Me.lbltile1.Text = "One"
        '
        'lbltile2
        '
        Me.lbltile2.AutoSize = True
        Me.lbltile2.Location = New System.Drawing.Point(306, 30)
        Me.lbltile2.Name = "lbltile2"
        Me.lbltile2.Size = New System.Drawing.Size(24, 13)
        Me.lbltile2.TabIndex = 9
        Me.lbltile2.Text = "two"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lbltile3
        '
        Me.lbltile3.AutoSize = True
        Me.lbltile3.Location = New System.Drawing.Point(306, 54)
        Me.lbltile3.Name = "lbltile3"
        Me.lbltile3.Size = New System.Drawing.Size(24, 13)
        Me.lbltile3.TabIndex = 10
        Me.lbltile3.Text = "two"
        '
        'cmdTiger
        '
        Me.cmdTiger.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdTiger.BackColor = System.Drawing.Color.LightBlue
        Me.cmdTiger.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTiger.Location = New System.Drawing.Point(410, 194)
        Me.cmdTiger.Name = "cmdTiger"
        Me.cmdTiger.Size = New System.Drawing.Size(241, 36)
        Me.cmdTiger.TabIndex = 32
        Me.cmdTiger.Text = "Find Latitude and  Longitude using Web Site Map"
        Me.cmdTiger.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboSW)
        Me.Panel1.Controls.Add(Me.RichTextBox1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cmdContinue)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtElev)
        Me.Panel1.Controls.Add(Me.txtLong)
        Me.Panel1.Controls.Add(Me.txtLat)
        Me.Panel1.Controls.Add(Me.txtDly)
        Me.Panel1.Controls.Add(Me.cboWind)
        Me.Panel1.Controls.Add(Me.txtNewWS)
        Me.Panel1.Controls.Add(Me.cboCounty)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lblWind)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmdTiger)
        Me.Panel1.Location = New System.Drawing.Point(2, 70)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(711, 317)
        Me.Panel1.TabIndex = 34
        '
        'cboSW
        '
        Me.cboSW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSW.FormattingEnabled = True
        Me.cboSW.Location = New System.Drawing.Point(296, 11)
        Me.cboSW.Name = "cboSW"
        Me.cboSW.Size = New System.Drawing.Size(358, 24)
        Me.cboSW.TabIndex = 48
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.LightBlue
        Me.RichTextBox1.Location = New System.Drawing.Point(264, 236)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(358, 74)
        Me.RichTextBox1.TabIndex = 54
        Me.RichTextBox1.Text = ""
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(30, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(269, 25)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Select a existing Weather Station to fill Fields"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdContinue
        '
        Me.cmdContinue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdContinue.BackColor = System.Drawing.Color.Silver
        Me.cmdContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContinue.Location = New System.Drawing.Point(30, 258)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.Size = New System.Drawing.Size(228, 32)
        Me.cmdContinue.TabIndex = 53
        Me.cmdContinue.Text = "Add New Station"
        Me.cmdContinue.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(410, 134)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 13)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = " 8 characters or less"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(410, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(237, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = " In the Western Hemishere Longitude  is a  -  No."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(410, 156)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(223, 13)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = " In the Northern Hemishere Latitude is a + No."
        '
        'txtElev
        '
        Me.txtElev.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtElev.Location = New System.Drawing.Point(296, 194)
        Me.txtElev.MaxLength = 8
        Me.txtElev.Name = "txtElev"
        Me.txtElev.Size = New System.Drawing.Size(108, 22)
        Me.txtElev.TabIndex = 49
        '
        'txtLong
        '
        Me.txtLong.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLong.Location = New System.Drawing.Point(296, 172)
        Me.txtLong.MaxLength = 8
        Me.txtLong.Name = "txtLong"
        Me.txtLong.Size = New System.Drawing.Size(108, 22)
        Me.txtLong.TabIndex = 48
        '
        'txtLat
        '
        Me.txtLat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLat.Location = New System.Drawing.Point(296, 150)
        Me.txtLat.MaxLength = 8
        Me.txtLat.Name = "txtLat"
        Me.txtLat.Size = New System.Drawing.Size(108, 22)
        Me.txtLat.TabIndex = 47
        '
        'txtDly
        '
        Me.txtDly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDly.Location = New System.Drawing.Point(296, 128)
        Me.txtDly.MaxLength = 8
        Me.txtDly.Name = "txtDly"
        Me.txtDly.Size = New System.Drawing.Size(108, 22)
        Me.txtDly.TabIndex = 44
        '
        'cboWind
        '
        Me.cboWind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWind.FormattingEnabled = True
        Me.cboWind.Location = New System.Drawing.Point(296, 82)
        Me.cboWind.Name = "cboWind"
        Me.cboWind.Size = New System.Drawing.Size(358, 24)
        Me.cboWind.TabIndex = 43
        '
        'txtNewWS
        '
        Me.txtNewWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewWS.Location = New System.Drawing.Point(296, 106)
        Me.txtNewWS.MaxLength = 50
        Me.txtNewWS.Name = "txtNewWS"
        Me.txtNewWS.Size = New System.Drawing.Size(358, 22)
        Me.txtNewWS.TabIndex = 42
        '
        'cboCounty
        '
        Me.cboCounty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCounty.FormattingEnabled = True
        Me.cboCounty.Location = New System.Drawing.Point(296, 58)
        Me.cboCounty.Name = "cboCounty"
        Me.cboCounty.Size = New System.Drawing.Size(358, 24)
        Me.cboCounty.TabIndex = 41
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 194)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(269, 23)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "ELEVATION"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(30, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(269, 23)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "LONGITUDE (degrees)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(30, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(269, 23)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "LATITUDE (degrees)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(30, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(269, 23)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Enter New Dly Name "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(30, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(269, 23)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Enter New Weather Station Name"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWind
        '
        Me.lblWind.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblWind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWind.Location = New System.Drawing.Point(30, 82)
        Me.lblWind.Name = "lblWind"
        Me.lblWind.Size = New System.Drawing.Size(269, 25)
        Me.lblWind.TabIndex = 35
        Me.lblWind.Text = "Select Wind Station"
        Me.lblWind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 25)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Select County"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmWXPM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(716, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbltile3)
        Me.Controls.Add(Me.lbltile2)
        Me.Controls.Add(Me.lbltile1)
        Me.Controls.Add(Me.cmdGetDly)
        Me.Controls.Add(Me.cmdBack)
        Me.Name = "frmWXPM"
        Me.Text = "Make Weather Station From DLY"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdGetDly As System.Windows.Forms.Button
    Friend WithEvents lbltile1 As System.Windows.Forms.Label
    Friend WithEvents lbltile2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbltile3 As System.Windows.Forms.Label
    Friend WithEvents cmdTiger As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdContinue As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtElev As System.Windows.Forms.TextBox
    Friend WithEvents txtLong As System.Windows.Forms.TextBox
    Friend WithEvents txtLat As System.Windows.Forms.TextBox
    Friend WithEvents txtDly As System.Windows.Forms.TextBox
    Friend WithEvents cboWind As System.Windows.Forms.ComboBox
    Friend WithEvents txtNewWS As System.Windows.Forms.TextBox
    Friend WithEvents cboCounty As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblWind As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboSW As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
