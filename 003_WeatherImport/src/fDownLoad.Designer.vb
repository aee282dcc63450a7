<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDownLoad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDownLoad))
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cboAddress = New System.Windows.Forms.ComboBox
        Me.CmdMHelp = New System.Windows.Forms.Button
        Me.frmConvert = New System.Windows.Forms.Panel
        Me.cmdConvert = New System.Windows.Forms.Button
        Me.lblConvert = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.comWeb = New System.Windows.Forms.Button
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.frmConvert.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBack
        '
        Me.cmdBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBack.BackColor = System.Drawing.Color.Silver
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(807, 549)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(74, 26)
        Me.cmdBack.TabIndex = 4
        Me.cmdBack.Text = "Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cboAddress
        '
        Me.cboAddress.FormattingEnabled = True
        Me.cboAddress.Location = New System.Drawing.Point(27, 12)
        Me.cboAddress.Name = "cboAddress"
        Me.cboAddress.Size = New System.Drawing.Size(347, 21)
        Me.cboAddress.Sorted = True
        Me.cboAddress.TabIndex = 5
        '
        'CmdMHelp
        '
        Me.CmdMHelp.BackColor = System.Drawing.Color.Silver
        Me.CmdMHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMHelp.Location = New System.Drawing.Point(429, 3)
        Me.CmdMHelp.Name = "CmdMHelp"
        Me.CmdMHelp.Size = New System.Drawing.Size(452, 30)
        Me.CmdMHelp.TabIndex = 9
        Me.CmdMHelp.Text = "For Instructions On How To Use This Web Site, Open and Print Adobe File "
        Me.CmdMHelp.UseVisualStyleBackColor = False
        '
        'frmConvert
        '
        Me.frmConvert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.frmConvert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.frmConvert.Controls.Add(Me.cmdConvert)
        Me.frmConvert.Controls.Add(Me.lblConvert)
        Me.frmConvert.Location = New System.Drawing.Point(12, 536)
        Me.frmConvert.Name = "frmConvert"
        Me.frmConvert.Size = New System.Drawing.Size(278, 50)
        Me.frmConvert.TabIndex = 12
        '
        'cmdConvert
        '
        Me.cmdConvert.BackColor = System.Drawing.Color.Silver
        Me.cmdConvert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConvert.Location = New System.Drawing.Point(3, 15)
        Me.cmdConvert.Name = "cmdConvert"
        Me.cmdConvert.Size = New System.Drawing.Size(260, 30)
        Me.cmdConvert.TabIndex = 0
        Me.cmdConvert.UseVisualStyleBackColor = False
        '
        'lblConvert
        '
        Me.lblConvert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConvert.Location = New System.Drawing.Point(11, 0)
        Me.lblConvert.Name = "lblConvert"
        Me.lblConvert.Size = New System.Drawing.Size(112, 19)
        Me.lblConvert.TabIndex = 1
        Me.lblConvert.Text = "Convert To Dly"
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.Black
        Me.GroupBox1.Controls.Add(Me.comWeb)
        Me.GroupBox1.Controls.Add(Me.WebBrowser1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(914, 491)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        '
        'comWeb
        '
        Me.comWeb.BackColor = System.Drawing.Color.Silver
        Me.comWeb.BackgroundImage = CType(resources.GetObject("comWeb.BackgroundImage"), System.Drawing.Image)
        Me.comWeb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.comWeb.Location = New System.Drawing.Point(15, 9)
        Me.comWeb.Name = "comWeb"
        Me.comWeb.Size = New System.Drawing.Size(40, 22)
        Me.comWeb.TabIndex = 16
        Me.comWeb.UseVisualStyleBackColor = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(6, 32)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(902, 453)
        Me.WebBrowser1.TabIndex = 15
        '
        'fDownLoad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(938, 587)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.frmConvert)
        Me.Controls.Add(Me.CmdMHelp)
        Me.Controls.Add(Me.cboAddress)
        Me.Controls.Add(Me.cmdBack)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fDownLoad"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "fDownLoad"
        Me.frmConvert.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cboAddress As System.Windows.Forms.ComboBox
    Friend WithEvents CmdMHelp As System.Windows.Forms.Button
    Friend WithEvents frmConvert As System.Windows.Forms.Panel
    Friend WithEvents cmdConvert As System.Windows.Forms.Button
    Friend WithEvents lblConvert As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents comWeb As System.Windows.Forms.Button
End Class
