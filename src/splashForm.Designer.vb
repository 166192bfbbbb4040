<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class splashForm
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
        Me.laTitle = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'laTitle
        '
        Me.laTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.laTitle.Name = "laTitle"
        Me.laTitle.Text = "Zoomer"
        Me.laTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'splashForm
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(480, 536)
        Me.Controls.Add(Me.laTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "splashForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zoomer"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents laTitle As System.Windows.Forms.Label

End Class
