<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Portable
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
        Me.lblImageName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblImageName
        '
        Me.lblImageName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblImageName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImageName.ForeColor = System.Drawing.Color.White
        Me.lblImageName.Location = New System.Drawing.Point(0, 0)
        Me.lblImageName.Name = "lblImageName"
        Me.lblImageName.Size = New System.Drawing.Size(224, 41)
        Me.lblImageName.TabIndex = 0
        Me.lblImageName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Portable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(224, 41)
        Me.Controls.Add(Me.lblImageName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Portable"
        Me.Text = "Last picture"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblImageName As System.Windows.Forms.Label
End Class
