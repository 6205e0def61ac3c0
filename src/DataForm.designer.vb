<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataForm
    Inherits System.Windows.Forms.Form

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
        Me.saveGridDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'saveGridDialog
        '
        Me.saveGridDialog.Filter = "Comma Seperated Values (*.csv)|*.csv|Tab Seperated Values (*.txt)|*.txt|Semicolo" & _
            "n Seperated Values (*.txt)|*.txt"
        Me.saveGridDialog.Title = "Save Grid"
        '
        'DataForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(336, 291)
        Me.Name = "DataForm"
        Me.Text = "New Analysis Window"
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents saveGridDialog As System.Windows.Forms.SaveFileDialog

End Class
