<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateWS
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
        Me.cboSW = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbltile3 = New System.Windows.Forms.Label
        Me.lbltile2 = New System.Windows.Forms.Label
        Me.lbltile1 = New System.Windows.Forms.Label
        Me.cmdGetDly = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.CmdContinue = New System.Windows.Forms.Button
        Me.cmdBack = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cboSW
        '
        Me.cboSW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSW.FormattingEnabled = True
        Me.cboSW.Location = New System.Drawing.Point(12, 150)
        Me.cboSW.Name = "cboSW"
        Me.cboSW.Size = New System.Drawing.Size(323, 24)
        Me.cboSW.TabIndex = 30
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(291, 24)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Select Weather Station  to update Daily Wather"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbltile3
        '
        Me.lbltile3.AutoSize = True
        Me.lbltile3.Location = New System.Drawing.Point(12, 83)
        Me.lbltile3.Name = "lbltile3"
        Me.lbltile3.Size = New System.Drawing.Size(24, 13)
        Me.lbltile3.TabIndex = 28
        Me.lbltile3.Text = "two"
        '
        'lbltile2
        '
        Me.lbltile2.AutoSize = True
        Me.lbltile2.Location = New System.Drawing.Point(12, 46)
        Me.lbltile2.Name = "lbltile2"
        Me.lbltile2.Size = New System.Drawing.Size(24, 13)
        Me.lbltile2.TabIndex = 27
        Me.lbltile2.Text = "two"
        '
        'lbltile1
        '
        Me.lbltile1.AutoSize = True
        Me.lbltile1.Location = New System.Drawing.Point(12, 9)
        Me.lbltile1.Name = "lbltile1"
        Me.lbltile1.Size = New System.Drawing.Size(27, 13)
        Me.lbltile1.TabIndex = 26
        Me.lbltile1.Text = "One"
        '
        'cmdGetDly
        '
        Me.cmdGetDly.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdGetDly.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdGetDly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetDly.Location = New System.Drawing.Point(12, 191)
        Me.cmdGetDly.Name = "cmdGetDly"
        Me.cmdGetDly.Size = New System.Drawing.Size(291, 31)
        Me.cmdGetDly.TabIndex = 25
        Me.cmdGetDly.Text = "Find .Dly to add  to Weather Station from "
        Me.cmdGetDly.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CmdContinue
        '
        Me.CmdContinue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdContinue.BackColor = System.Drawing.Color.Silver
        Me.CmdContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdContinue.Location = New System.Drawing.Point(12, 191)
        Me.CmdContinue.Name = "CmdContinue"
        Me.CmdContinue.Size = New System.Drawing.Size(291, 31)
        Me.CmdContinue.TabIndex = 31
        Me.CmdContinue.Text = "Update Weather Station .Dly"
        Me.CmdContinue.UseVisualStyleBackColor = False
        '
        'cmdBack
        '
        Me.cmdBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBack.BackColor = System.Drawing.Color.Silver
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(356, 212)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(74, 26)
        Me.cmdBack.TabIndex = 32
        Me.cmdBack.Text = "Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'frmUpdateWS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 264)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.CmdContinue)
        Me.Controls.Add(Me.cboSW)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lbltile3)
        Me.Controls.Add(Me.lbltile2)
        Me.Controls.Add(Me.lbltile1)
        Me.Controls.Add(Me.cmdGetDly)
        Me.Name = "frmUpdateWS"
        Me.Text = "Update Weather Station By Adding Data(.dly)  "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboSW As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbltile3 As System.Windows.Forms.Label
    Friend WithEvents lbltile2 As System.Windows.Forms.Label
    Friend WithEvents lbltile1 As System.Windows.Forms.Label
    Friend WithEvents cmdGetDly As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CmdContinue As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
End Class
