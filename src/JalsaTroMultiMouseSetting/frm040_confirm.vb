' Shows live readings from the mice the chosen setting marks for use, so the user can check it.
' Init starts a multi-mouse object tied to this form, and closing the form stops and disposes it.
Imports System.Windows.Forms

	
Public Class frm040_confirm

	Private WithEvents MM As IMultiMouse

	Public Sub Init(ByVal conf As Setting.SettingDefine)
		MM = conf.CreateMultiMouseObject(Me)
		MM.Start()
	End Sub

	Public Sub Finish()
		MM.Exit()
		MM.Dispose()
	End Sub


	Private Sub MM_MouseStatusChanged(ByVal input As MultiMouse.RawInputEx) Handles MM.MouseStatusChanged

		' Events from devices not marked for use are ignored.
		If input.DeviceName.Use Then
			lblX.Text = input.RawInputData.Mouse.LastX.ToString
			lblY.Text = input.RawInputData.Mouse.LastY.ToString
			lblBtn.Text = input.RawInputData.Mouse.ButtonData.ToString
			lblMouseNameID.Text = input.DeviceName.ID
			lblMouseName.Text = input.DeviceName.Name
		End If

	End Sub

	Private Sub frm040_confirm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Me.Finish()
	End Sub
End Class
