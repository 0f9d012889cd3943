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
        Me.lstPOSDevices = New System.Windows.Forms.ListBox
        Me.btnGetPOSDevices = New System.Windows.Forms.Button
        Me.lblPOSDevices = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lstPOSDevices
        '
        Me.lstPOSDevices.FormattingEnabled = True
        Me.lstPOSDevices.HorizontalScrollbar = True
        Me.lstPOSDevices.Location = New System.Drawing.Point(12, 50)
        Me.lstPOSDevices.Name = "lstPOSDevices"
        Me.lstPOSDevices.Size = New System.Drawing.Size(786, 147)
        Me.lstPOSDevices.TabIndex = 0
        '
        'btnGetPOSDevices
        '
        Me.btnGetPOSDevices.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetPOSDevices.Location = New System.Drawing.Point(598, 219)
        Me.btnGetPOSDevices.Name = "btnGetPOSDevices"
        Me.btnGetPOSDevices.Size = New System.Drawing.Size(200, 31)
        Me.btnGetPOSDevices.TabIndex = 1
        Me.btnGetPOSDevices.Text = "Get POS Devices"
        Me.btnGetPOSDevices.UseVisualStyleBackColor = True
        '
        'lblPOSDevices
        '
        Me.lblPOSDevices.AutoSize = True
        Me.lblPOSDevices.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPOSDevices.Location = New System.Drawing.Point(12, 9)
        Me.lblPOSDevices.Name = "lblPOSDevices"
        Me.lblPOSDevices.Size = New System.Drawing.Size(107, 18)
        Me.lblPOSDevices.TabIndex = 2
        Me.lblPOSDevices.Text = "POS Devices:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(810, 262)
        Me.Controls.Add(Me.lblPOSDevices)
        Me.Controls.Add(Me.btnGetPOSDevices)
        Me.Controls.Add(Me.lstPOSDevices)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstPOSDevices As System.Windows.Forms.ListBox
    Friend WithEvents btnGetPOSDevices As System.Windows.Forms.Button
    Friend WithEvents lblPOSDevices As System.Windows.Forms.Label

End Class
