' Runs a four-page setup wizard as a chain of modal dialogs and returns the chosen mouse setting.
' Each page's DialogResult drives the state: OK steps forward, Cancel steps back and Abort returns
' the caller's setting. The window position carries from page to page through raiseForm's ByRef
' point, and the confirm page gets the setting built from the detect and hook pages.
Imports System.Windows.Forms
Imports System.Drawing

Public Class Setting

	Private Enum wizardNumber
		wiz000_abort
		wiz010_welcome
		wiz020_detect
		wiz030_hookConf
		wiz040_confirm
	End Enum

	Public Class SettingDefine
		Public DeviceNames As MultiMouse.DeviceName()
		Public IsHook As Boolean

		Public Function CreateMultiMouseObject(ByVal _control As Control) As IMultiMouse
			If IsHook Then
				Return New MultiMouseHook(_control, DeviceNames)
			Else
				Return New MultiMouse(_control, DeviceNames)
			End If
		End Function
	End Class

	Public Shared Function ShowWizard(ByVal currentSetting As SettingDefine) As SettingDefine

		Dim retValue As New SettingDefine	'初期化

		Dim currentWizard As wizardNumber = wizardNumber.wiz010_welcome

		Dim frm010 As New frm010_welcome
		Dim frm020 As New frm020_detect
		Dim frm030 As New frm030_hookConf
		Dim frm040 As New frm040_confirm

		Dim result As DialogResult

		frm030.IsHook = currentSetting.IsHook

		Dim pt As Point = frm010.Location

		Do While True

			Select Case currentWizard

				Case wizardNumber.wiz000_abort
					' Abort hands back the same object that was passed in, so none of the wizard's
					' choices are kept.
					retValue = currentSetting
					Exit Do

				Case wizardNumber.wiz010_welcome
					result = raiseForm(frm010, pt)

				Case wizardNumber.wiz020_detect
					frm020.Init(currentSetting)
					result = raiseForm(frm020, pt)

				Case wizardNumber.wiz030_hookConf
					result = raiseForm(frm030, pt)

				Case wizardNumber.wiz040_confirm
					retValue.IsHook = frm030.IsHook
					retValue.DeviceNames = frm020.GetDeviceNames
					frm040.Init(retValue)
					result = raiseForm(frm040, pt)

				Case Else
					Exit Do
			End Select

			'画面遷移
			Select Case result
				Case DialogResult.Abort
					currentWizard = wizardNumber.wiz000_abort		'中断

				Case DialogResult.OK	'次へ
					' OK on the confirm page gives a value past the last page, which falls to Case
					' Else and returns the assembled retValue.
					currentWizard = CType(currentWizard + 1, wizardNumber)

				Case DialogResult.Cancel	'戻る
					' Cancel on the welcome page lands on wiz000_abort, so there it acts like
					' Abort.
					currentWizard = CType(currentWizard - 1, wizardNumber)

			End Select

		Loop

		frm010.Dispose()
		frm020.Dispose()
		frm030.Dispose()
		frm040.Dispose()

		Return retValue

	End Function

	Private Shared Function raiseForm(ByVal frm As Form, ByRef pt As Point) As DialogResult

		' A point of (0,0) counts as no position yet, so the page keeps its own start position.
		If pt <> (New Point(0, 0)) Then
			frm.StartPosition = FormStartPosition.Manual
		End If

		frm.Location = pt

		Dim result As DialogResult = frm.ShowDialog()

		pt = frm.Location

		Return result

	End Function

End Class
