Imports JalsaTro.MultiMouse
Imports JalsaTro.MultiMouse.Setting

''' <summary>
''' Runs the mouse settings wizard from a setting with one known mouse, and prints what it returns.
''' </summary>
Module Program

    <STAThread()>
    Sub Main()
        Application.EnableVisualStyles()
        Dim current As New Setting.SettingDefine With {
            .DeviceNames = {New MultiMouse.DeviceName("\\?\HID#VID_0001&PID_0001#known", "known mouse", True)}}
        Dim result As Setting.SettingDefine = Setting.ShowWizard(current)
        Console.WriteLine("IsHook: {0}", result.IsHook)
        For Each d As MultiMouse.DeviceName In If(result.DeviceNames, {})
            Console.WriteLine("Device: ID={0} Name={1} Use={2}", d.ID, d.Name, d.Use)
        Next
    End Sub

End Module
