<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XFEC770010
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstDetalles = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'lstDetalles
        '
        Me.lstDetalles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDetalles.Location = New System.Drawing.Point(0, 0)
        Me.lstDetalles.Name = "lstDetalles"
        Me.lstDetalles.Size = New System.Drawing.Size(681, 380)
        Me.lstDetalles.TabIndex = 0
        Me.lstDetalles.UseCompatibleStateImageBehavior = False
        Me.lstDetalles.View = System.Windows.Forms.View.Details
        '
        'XFEC770010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 380)
        Me.Controls.Add(Me.lstDetalles)
        Me.Name = "XFEC770010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Problemas de Existencia"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstDetalles As System.Windows.Forms.ListView
End Class
