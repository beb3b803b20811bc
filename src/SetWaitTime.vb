Imports System.Windows.Forms

Public Class SetWaitTime
	Public ExecCondition As String
	Private Sub OK_Button_Click( _
		ByVal sender As System.Object, ByVal e As System.EventArgs) _
		Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Only a number of at least 1 after ToRoundDown to 0 digits is stored. Anything smaller,
        ' an empty box or text that is not a number leaves WaitTime unchanged, yet the dialog
        ' still returns OK.
        Dim seconds As Double
        If Double.TryParse(Me.txtWaitTime.Text, seconds) AndAlso frmMain.ToRoundDown(seconds, 0) >= 1 Then
            frmMain.WaitTime = CInt(frmMain.ToRoundDown(seconds, 0))
        End If
        Me.Close()
	End Sub

	Private Sub Cancel_Button_Click( _
		ByVal sender As System.Object, ByVal e As System.EventArgs) _
		Handles Cancel_Button.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub SetWaitTime_Load( _
		ByVal sender As System.Object, ByVal e As System.EventArgs) _
		Handles MyBase.Load
		txtWaitTime.Text = frmMain.WaitTime.ToString
	End Sub

End Class
