<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTigerMap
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTigerMap))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.CmdWback = New System.Windows.Forms.Button()
        Me.cmdWforward = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(629, 371)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(79, 29)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(12, 36)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(691, 329)
        Me.WebBrowser1.TabIndex = 4
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.Silver
        Me.cmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.Location = New System.Drawing.Point(107, 1)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(79, 29)
        Me.cmdRefresh.TabIndex = 14
        Me.cmdRefresh.Text = "Refrash"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'CmdWback
        '
        Me.CmdWback.BackColor = System.Drawing.Color.Silver
        Me.CmdWback.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdWback.Image = CType(resources.GetObject("CmdWback.Image"), System.Drawing.Image)
        Me.CmdWback.Location = New System.Drawing.Point(22, 1)
        Me.CmdWback.Name = "CmdWback"
        Me.CmdWback.Size = New System.Drawing.Size(79, 29)
        Me.CmdWback.TabIndex = 13
        Me.CmdWback.Text = "Back"
        Me.CmdWback.UseVisualStyleBackColor = False
        '
        'cmdWforward
        '
        Me.cmdWforward.BackColor = System.Drawing.Color.Silver
        Me.cmdWforward.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWforward.Image = CType(resources.GetObject("cmdWforward.Image"), System.Drawing.Image)
        Me.cmdWforward.Location = New System.Drawing.Point(192, 1)
        Me.cmdWforward.Name = "cmdWforward"
        Me.cmdWforward.Size = New System.Drawing.Size(79, 29)
        Me.cmdWforward.TabIndex = 12
        Me.cmdWforward.Text = "Forward"
        Me.cmdWforward.UseVisualStyleBackColor = False
        '
        'frmTigerMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.CmdWback)
        Me.Controls.Add(Me.cmdWforward)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.cmdClose)
        Me.Name = "frmTigerMap"
        Me.Text = "frmTigerMap"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents CmdWback As System.Windows.Forms.Button
    Friend WithEvents cmdWforward As System.Windows.Forms.Button
End Class
