<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.CtlTrackMan1 = New TestBedControl.ctlTrackMan()
        Me.SuspendLayout()
        'CtlTrackMan1
        Me.CtlTrackMan1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtlTrackMan1.Location = New System.Drawing.Point(0, 1)
        Me.CtlTrackMan1.Name = "CtlTrackMan1"
        Me.CtlTrackMan1.Size = New System.Drawing.Size(230, 286)
        Me.CtlTrackMan1.TabIndex = 15
        'Form2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(242, 289)
        Me.Controls.Add(Me.CtlTrackMan1)
        Me.Name = "Form2"
        Me.Text = "Trackman Link"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtlTrackMan1 As TestBedControl.ctlTrackMan
End Class
