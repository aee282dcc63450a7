<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEdit1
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
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdSelDly = New System.Windows.Forms.Button
        Me.lblOR = New System.Windows.Forms.Label
        Me.lblSelete = New System.Windows.Forms.Label
        Me.cmdSelWS = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboSelST = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'cmdBack
        '
        Me.cmdBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBack.BackColor = System.Drawing.Color.Silver
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(327, 280)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(74, 26)
        Me.cmdBack.TabIndex = 5
        Me.cmdBack.Text = "Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdSelDly
        '
        Me.cmdSelDly.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSelDly.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSelDly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelDly.Location = New System.Drawing.Point(36, 30)
        Me.cmdSelDly.Name = "cmdSelDly"
        Me.cmdSelDly.Size = New System.Drawing.Size(269, 32)
        Me.cmdSelDly.TabIndex = 7
        Me.cmdSelDly.Text = "Select Weather File(.dly) To Edit"
        Me.cmdSelDly.UseVisualStyleBackColor = False
        '
        'lblOR
        '
        Me.lblOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOR.Location = New System.Drawing.Point(64, 80)
        Me.lblOR.Name = "lblOR"
        Me.lblOR.Size = New System.Drawing.Size(216, 25)
        Me.lblOR.TabIndex = 8
        Me.lblOR.Text = "Or"
        Me.lblOR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSelete
        '
        Me.lblSelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelete.Location = New System.Drawing.Point(64, 105)
        Me.lblSelete.Name = "lblSelete"
        Me.lblSelete.Size = New System.Drawing.Size(216, 25)
        Me.lblSelete.TabIndex = 9
        Me.lblSelete.Text = "Select From Weather Station"
        Me.lblSelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSelWS
        '
        Me.cmdSelWS.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdSelWS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelWS.Location = New System.Drawing.Point(36, 133)
        Me.cmdSelWS.Name = "cmdSelWS"
        Me.cmdSelWS.Size = New System.Drawing.Size(269, 43)
        Me.cmdSelWS.TabIndex = 10
        Me.cmdSelWS.Text = "Fine the  Database where Weather Station can be found "
        Me.cmdSelWS.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(36, 179)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 25)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Select Weather Station"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSelST
        '
        Me.cboSelST.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSelST.FormattingEnabled = True
        Me.cboSelST.Location = New System.Drawing.Point(36, 207)
        Me.cboSelST.Name = "cboSelST"
        Me.cboSelST.Size = New System.Drawing.Size(269, 24)
        Me.cboSelST.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 234)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(272, 85)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Note: Loading a  Weather Station can take a good deal of time.  The computer may " & _
            "appear to be locked.  Be patient."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmEdit1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(408, 311)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboSelST)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdSelWS)
        Me.Controls.Add(Me.lblSelete)
        Me.Controls.Add(Me.lblOR)
        Me.Controls.Add(Me.cmdSelDly)
        Me.Controls.Add(Me.cmdBack)
        Me.Name = "frmEdit1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Daily File"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboSelST As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSelWS As System.Windows.Forms.Button
    Friend WithEvents lblSelete As System.Windows.Forms.Label
    Friend WithEvents lblOR As System.Windows.Forms.Label
    Friend WithEvents cmdSelDly As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
