''' <summary>
''' Shows one ctlDeviceSetting row for each mouse device that MultiMouse reports. A row is created
''' the first time a device ID sends input, and the row for the device that moved last is marked
''' active. Renaming a row pauses MultiMouse and locks the other rows and both buttons until the
''' rename ends. Init must run before the form closes, because Finish exits and disposes the
''' MultiMouse that Init creates.
''' </summary>
Public Class frm020_detect
    Inherits System.Windows.Forms.Form

    Private WithEvents MM As JalsaTro.MultiMouse.MultiMouse
    Private m_deviceSetting As New Dictionary(Of String, ctlDeviceSetting)

    Public Sub Init(ByVal setting As SettingDefine)
        MM = New MultiMouse(Me, setting.DeviceNames)
        MM.Start()
    End Sub

    Public Sub Finish()
        MM.Exit()
        MM.Dispose()
    End Sub

    Private Sub MM_MouseStatusChanged(ByVal input As MultiMouse.RawInputEx) Handles MM.MouseStatusChanged
        ' Input without a device ID is ignored, so it neither creates a row nor changes which row
        ' is active.
        If input.DeviceName.ID = "" Then
            Exit Sub
        End If
        ' Clearing every flag first leaves exactly one row active: the device that just sent
        ' input.
        For Each key As String In m_deviceSetting.Keys
            m_deviceSetting(key).IsActive = False
        Next

        If m_deviceSetting.ContainsKey(input.DeviceName.ID) Then
            m_deviceSetting(input.DeviceName.ID).IsActive = True
        Else
            Dim m As New ctlDeviceSetting
            m.DeviceID = input.DeviceName.ID
            m.DeviceName = input.DeviceName.Name
            m.Use = input.DeviceName.Use
            m.IsActive = True
            m.Visible = True
            m.Dock = DockStyle.Top
            AddHandler m.ChangeNameStart, AddressOf nameChangeStart
            AddHandler m.ChangeNameEnd, AddressOf nameChangeEnd
            m_deviceSetting.Add(input.DeviceName.ID, m)
            DevicePanel.Controls.Add(m)
        End If

    End Sub

    Private Sub nameChangeStart(ByRef sender As ctlDeviceSetting)
        ' Detection stops while a name is being edited, so incoming input cannot toggle rows or
        ' add new ones.
        MM.Exit()
        For Each key As String In m_deviceSetting.Keys
            m_deviceSetting(key).Enabled = False
        Next

        ' Every row was just disabled, so only the row being renamed is enabled again.
        sender.Enabled = True
        sender.txtDeviceName.ReadOnly = False
        sender.btnNameChange.Enabled = False
        sender.chkUse.Enabled = False
        Me.lblMsg.Visible = True
        Me.Button1.Enabled = False
        Me.Button2.Enabled = False

    End Sub

    Private Sub nameChangeEnd(ByRef sender As ctlDeviceSetting)
        For Each key As String In m_deviceSetting.Keys
            m_deviceSetting(key).Enabled = True
        Next
        sender.txtDeviceName.ReadOnly = True
        sender.btnNameChange.Enabled = True
        sender.chkUse.Enabled = True
        Me.lblMsg.Visible = False
        Me.Button1.Enabled = True
        Me.Button2.Enabled = True
        ' Detection resumes only when the rename ends, matching the Exit call in nameChangeStart.
        MM.Start()

    End Sub

    Private Sub frm020_detect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Finish()
    End Sub

    Public Function GetDeviceNames() As MultiMouse.DeviceName()
        Dim l As New List(Of MultiMouse.DeviceName)()
        Dim dn As MultiMouse.DeviceName
        For Each key As String In m_deviceSetting.Keys
            ' Each row builds its own DeviceName, so the array holds one entry for each detected
            ' device ID.
            dn = m_deviceSetting(key).GetDeviceName()
            l.Add(dn)
        Next
        Return l.ToArray()
    End Function
End Class
