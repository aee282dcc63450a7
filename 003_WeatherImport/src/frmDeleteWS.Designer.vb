<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeleteWS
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
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboSW = New System.Windows.Forms.ComboBox()
        Me.cmdDelSW = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdBack
        '
        Me.cmdBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBack.BackColor = System.Drawing.Color.Silver
        Me.cmdBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(250, 131)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(77, 26)
        Me.cmdBack.TabIndex = 7
        Me.cmdBack.Text = "Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(298, 25)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Select Weather Station To Delete"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSW
        '
        Me.cboSW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSW.FormattingEnabled = True
        Me.cboSW.Location = New System.Drawing.Point(12, 37)
        Me.cboSW.Name = "cboSW"
        Me.cboSW.Size = New System.Drawing.Size(298, 24)
        Me.cboSW.TabIndex = 50
        '
        'cmdDelSW
        '
        Me.cmdDelSW.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdDelSW.BackColor = System.Drawing.Color.Silver
        Me.cmdDelSW.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelSW.Location = New System.Drawing.Point(12, 93)
        Me.cmdDelSW.Name = "cmdDelSW"
        Me.cmdDelSW.Size = New System.Drawing.Size(212, 29)
        Me.cmdDelSW.TabIndex = 51
        Me.cmdDelSW.Text = "Delete Selected Weather Station   "
        Me.cmdDelSW.UseVisualStyleBackColor = False
        '
        'frmDeleteWS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 178)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdDelSW)
        Me.Controls.Add(Me.cboSW)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmdBack)
        Me.Name = "frmDeleteWS"
        Me.Text = "Delete Weather Station"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboSW As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDelSW As System.Windows.Forms.Button
End Class
