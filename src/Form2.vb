''' <summary>
''' Form2 keeps itself above all other windows by setting TopMost when it loads.
''' </summary>
Public Class Form2

    Private Sub CtlTrackMan1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlTrackMan1.Load

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
    End Sub
End Class
