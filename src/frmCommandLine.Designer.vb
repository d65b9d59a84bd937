<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommandLine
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
        Me.txtCommandLine = New System.Windows.Forms.TextBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnRun = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtCommandLine
        '
        Me.txtCommandLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCommandLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCommandLine.Location = New System.Drawing.Point(12, 12)
        Me.txtCommandLine.Multiline = True
        Me.txtCommandLine.Name = "txtCommandLine"
        Me.txtCommandLine.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCommandLine.Size = New System.Drawing.Size(296, 232)
        Me.txtCommandLine.TabIndex = 0
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCopy.Location = New System.Drawing.Point(34, 251)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(98, 25)
        Me.btnCopy.TabIndex = 1
        Me.btnCopy.Text = "复制并关闭"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnRun
        '
        Me.btnRun.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnRun.Location = New System.Drawing.Point(187, 251)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(98, 25)
        Me.btnRun.TabIndex = 2
        Me.btnRun.Text = "复制并运行"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'frmCommandLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 282)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.txtCommandLine)
        Me.MinimumSize = New System.Drawing.Size(310, 270)
        Me.Name = "frmCommandLine"
        Me.Text = "编辑命令行"
        Me.ResumeLayout(False)
        Me.PerformLayout()

        Call ldr.FormResourceLoader.load_resources(Me)

    End Sub
    Friend WithEvents txtCommandLine As System.Windows.Forms.TextBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnRun As System.Windows.Forms.Button
End Class
