<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.lstitems = New System.Windows.Forms.ListBox
        Me.btnGetWeight = New System.Windows.Forms.Button
        Me.btnZero = New System.Windows.Forms.Button
        Me.btnStatus = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ttStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstitems
        '
        Me.lstitems.FormattingEnabled = True
        Me.lstitems.Location = New System.Drawing.Point(30, 26)
        Me.lstitems.Name = "lstitems"
        Me.lstitems.Size = New System.Drawing.Size(499, 95)
        Me.lstitems.TabIndex = 0
        '
        'btnGetWeight
        '
        Me.btnGetWeight.Location = New System.Drawing.Point(30, 148)
        Me.btnGetWeight.Name = "btnGetWeight"
        Me.btnGetWeight.Size = New System.Drawing.Size(139, 40)
        Me.btnGetWeight.TabIndex = 1
        Me.btnGetWeight.Text = "Get Weight"
        Me.btnGetWeight.UseVisualStyleBackColor = True
        '
        'btnZero
        '
        Me.btnZero.Location = New System.Drawing.Point(195, 151)
        Me.btnZero.Name = "btnZero"
        Me.btnZero.Size = New System.Drawing.Size(139, 37)
        Me.btnZero.TabIndex = 2
        Me.btnZero.Text = "Zero Scale"
        Me.btnZero.UseVisualStyleBackColor = True
        '
        'btnStatus
        '
        Me.btnStatus.Location = New System.Drawing.Point(360, 151)
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.Size = New System.Drawing.Size(139, 37)
        Me.btnStatus.TabIndex = 3
        Me.btnStatus.Text = "Scale Status"
        Me.btnStatus.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ttStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 209)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(576, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ttStatus
        '
        Me.ttStatus.Name = "ttStatus"
        Me.ttStatus.Size = New System.Drawing.Size(39, 17)
        Me.ttStatus.Text = "Ready"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(576, 231)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnStatus)
        Me.Controls.Add(Me.btnZero)
        Me.Controls.Add(Me.btnGetWeight)
        Me.Controls.Add(Me.lstitems)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstitems As System.Windows.Forms.ListBox
    Friend WithEvents btnGetWeight As System.Windows.Forms.Button
    Friend WithEvents btnZero As System.Windows.Forms.Button
    Friend WithEvents btnStatus As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ttStatus As System.Windows.Forms.ToolStripStatusLabel

End Class
