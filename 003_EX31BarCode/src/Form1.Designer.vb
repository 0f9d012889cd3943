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
        Me.lblScanItems = New System.Windows.Forms.Label
        Me.lstItems = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'lblScanItems
        '
        Me.lblScanItems.AutoSize = True
        Me.lblScanItems.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScanItems.Location = New System.Drawing.Point(24, 13)
        Me.lblScanItems.Name = "lblScanItems"
        Me.lblScanItems.Size = New System.Drawing.Size(111, 18)
        Me.lblScanItems.TabIndex = 0
        Me.lblScanItems.Text = "Scanned Items"
        '
        'lstItems
        '
        Me.lstItems.FormattingEnabled = True
        Me.lstItems.Location = New System.Drawing.Point(27, 52)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(704, 186)
        Me.lstItems.TabIndex = 1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 262)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.lblScanItems)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblScanItems As System.Windows.Forms.Label
    Friend WithEvents lstItems As System.Windows.Forms.ListBox

End Class
