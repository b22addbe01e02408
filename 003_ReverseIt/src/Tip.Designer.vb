<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tip))
        Me.btnOK = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnNext = New System.Windows.Forms.Button
        Me.txtCount = New System.Windows.Forms.TextBox
        Me.ckbNoTip = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(131, 81)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(1, 95)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(62, 47)
        Me.Panel1.TabIndex = 4
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(223, 81)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'txtCount
        '
        Me.txtCount.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cnt", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtCount.Location = New System.Drawing.Point(22, 114)
        Me.txtCount.Name = "txtCount"
        Me.txtCount.Size = New System.Drawing.Size(20, 20)
        Me.txtCount.TabIndex = 2
        Me.txtCount.Text = My.MySettings.Default.cnt
        '
        'ckbNoTip
        '
        Me.ckbNoTip.AutoSize = True
        Me.ckbNoTip.Checked = My.MySettings.Default.Tip
        Me.ckbNoTip.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "Tip", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ckbNoTip.Location = New System.Drawing.Point(287, 125)
        Me.ckbNoTip.Name = "ckbNoTip"
        Me.ckbNoTip.Size = New System.Drawing.Size(130, 17)
        Me.ckbNoTip.TabIndex = 0
        Me.ckbNoTip.Text = "Don't show this again."
        Me.ckbNoTip.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(22, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(377, 52)
        Me.TextBox1.TabIndex = 6
        '
        'Tip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(429, 165)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtCount)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ckbNoTip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Tip"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tip Of The Day"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ckbNoTip As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtCount As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
