''' <summary>
''' Dialog that reports OK or Cancel through DialogResult when either button closes it, and starts
''' keyboard focus in the best-lap box.
''' </summary>
Public Class DialogBestEdit

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogBestEdit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.TextBoxBestSect1.Focus()
        ' The later Focus call wins, so focus ends in the lap box, not the sector box.
        Me.TextBoxBestLap.Focus()
    End Sub
End Class
