''' <summary>
''' Dialog form whose OK button records an OK result before closing it.
''' </summary>
Public Class DoubleDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
