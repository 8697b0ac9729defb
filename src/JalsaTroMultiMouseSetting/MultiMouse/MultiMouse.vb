Imports System.Runtime.InteropServices

Namespace Global.JalsaTro.MultiMouse

    ''' <summary>
    ''' Windows の Raw Input でマウスの入力を受け取り、どのデバイスからの入力かを添えてイベントにする。
    ''' 入力はコントロールのウィンドウに WM_INPUT で届く(RIDEV_INPUTSINK なので、前面になくても届く)
    ''' </summary>
    Public Class MultiMouse
        Implements IMultiMouse, IMessageFilter

#Region "型"
        ''' <summary>デバイスのID(Raw Input のデバイス名)と、利用者が付けた名前と使用の有無</summary>
        Public Class DeviceName
            ''' <summary>
            ''' Raw Input device name; it is the key of m_devices, so two entries with the same ID
            ''' collapse into one.
            ''' </summary>
            Public ID As String
            Public Name As String
            ''' <summary>
            ''' Read on each input by MultiMouseHook to decide whether cursor moves should be
            ''' blocked.
            ''' </summary>
            Public Use As Boolean

            Public Sub New(ByVal id As String, ByVal name As String, ByVal use As Boolean)
                Me.ID = id
                Me.Name = name
                Me.Use = use
            End Sub
        End Class

        ''' <summary>入力とそのデバイス</summary>
        Public Class RawInputEx
            Public DeviceName As DeviceName
            ''' <summary>
            ''' A copy of the data read for this one WM_INPUT message.
            ''' </summary>
            Public RawInputData As RAWINPUT
        End Class

        ''' <summary>
        ''' Field order and sizes follow the Win32 RAWINPUTHEADER, so PtrToStructure can read the
        ''' buffer that GetRawInputData fills.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure RAWINPUTHEADER
            Public Type As Integer
            Public Size As Integer
            Public Device As IntPtr
            Public WParam As IntPtr
        End Structure

        ''' <summary>
        ''' Explicit offsets reproduce the Win32 union: ButtonFlags and ButtonData share the four
        ''' bytes of Buttons, and Flags is padded to four bytes.
        ''' </summary>
        <StructLayout(LayoutKind.Explicit)>
        Public Structure RAWMOUSE
            <FieldOffset(0)> Public Flags As UShort
            <FieldOffset(4)> Public Buttons As UInteger
            <FieldOffset(4)> Public ButtonFlags As UShort
            <FieldOffset(6)> Public ButtonData As UShort
            <FieldOffset(8)> Public RawButtons As UInteger
            <FieldOffset(12)> Public LastX As Integer
            <FieldOffset(16)> Public LastY As Integer
            <FieldOffset(20)> Public ExtraInformation As UInteger
        End Structure

        ''' <summary>
        ''' Only the mouse part of the Win32 union is declared, so the structure is as large as a
        ''' mouse record.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure RAWINPUT
            Public Header As RAWINPUTHEADER
            Public Mouse As RAWMOUSE
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Private Structure RAWINPUTDEVICE
            Public UsagePage As UShort
            Public Usage As UShort
            Public Flags As Integer
            Public Target As IntPtr
        End Structure
#End Region

#Region "user32"
        Private Const WM_INPUT As Integer = &HFF
        ''' <summary>
        ''' GetRawInputData command that copies the whole record (header and data), not only the
        ''' header.
        ''' </summary>
        Private Const RID_INPUT As Integer = &H10000003
        Private Const RIDI_DEVICENAME As Integer = &H20000007
        Private Const RIM_TYPEMOUSE As Integer = 0
        Private Const RIDEV_REMOVE As Integer = &H1
        ''' <summary>
        ''' Input is delivered even while the target window is not in the foreground.
        ''' </summary>
        Private Const RIDEV_INPUTSINK As Integer = &H100

        <DllImport("user32.dll", SetLastError:=True)>
        Private Shared Function RegisterRawInputDevices(ByVal devices As RAWINPUTDEVICE(), ByVal count As Integer, ByVal size As Integer) As Boolean
        End Function

        <DllImport("user32.dll")>
        Private Shared Function GetRawInputData(ByVal rawInput As IntPtr, ByVal command As Integer, ByVal data As IntPtr, ByRef size As Integer, ByVal headerSize As Integer) As Integer
        End Function

        ''' <summary>
        ''' The W form reports the device-name size in characters, which is why deviceID allocates
        ''' two bytes per character.
        ''' </summary>
        <DllImport("user32.dll", EntryPoint:="GetRawInputDeviceInfoW")>
        Private Shared Function GetRawInputDeviceInfo(ByVal device As IntPtr, ByVal command As Integer, ByVal data As IntPtr, ByRef size As Integer) As Integer
        End Function
#End Region

        ''' <summary>
        ''' Raised from PreFilterMessage, so it runs on the thread whose message loop the filter was
        ''' added to in Start.
        ''' </summary>
        Public Event MouseStatusChanged(ByVal input As RawInputEx) Implements IMultiMouse.MouseStatusChanged

        Private ReadOnly m_control As Control
        ''' <summary>
        ''' The constructor stores the caller's DeviceName objects themselves, so a later change to
        ''' Use on one of them affects the events; devices not known yet are added on their first
        ''' input.
        ''' </summary>
        Private ReadOnly m_devices As New Dictionary(Of String, DeviceName)
        ''' <summary>
        ''' Makes repeated Start or Exit calls do nothing and lets register act only while started.
        ''' </summary>
        Private m_started As Boolean

        ''' <param name="deviceNames">既知のデバイス(Nothing でもよい)</param>
        Public Sub New(ByVal control As Control, ByVal deviceNames As DeviceName())
            m_control = control
            If deviceNames IsNot Nothing Then
                For Each d As DeviceName In deviceNames
                    m_devices(d.ID) = d
                Next
            End If
            ' Registration is tied to the current window handle, so it is redone whenever the
            ' control gets a new window.
            AddHandler m_control.HandleCreated, AddressOf register
        End Sub

        Public Overridable Sub Start() Implements IMultiMouse.Start
            If m_started Then Return
            ' Set before register is called, because register does nothing while m_started is
            ' False.
            m_started = True
            ' The filter is added before registering, so the first WM_INPUT is not missed.
            Application.AddMessageFilter(Me)
            register(m_control, EventArgs.Empty)
        End Sub

        Public Overridable Sub [Exit]() Implements IMultiMouse.Exit
            If Not m_started Then Return
            m_started = False
            Application.RemoveMessageFilter(Me)
            ' Removal is made with no target window and the same usage pair that was used to
            ' register, so it undoes the earlier registration.
            registerDevice(RIDEV_REMOVE, IntPtr.Zero)
        End Sub

        ''' <summary>ウィンドウが作り直されたときも、新しいウィンドウに届くように登録しなおす</summary>
        Private Sub register(ByVal sender As Object, ByVal e As EventArgs)
            ' Reading Handle creates the window if it does not exist yet, and that also raises
            ' HandleCreated.
            If m_started Then registerDevice(RIDEV_INPUTSINK, m_control.Handle)
        End Sub

        Private Sub registerDevice(ByVal flags As Integer, ByVal target As IntPtr)
            Dim dev() As RAWINPUTDEVICE = {New RAWINPUTDEVICE With {.UsagePage = 1, .Usage = 2, .Flags = flags, .Target = target}}
            RegisterRawInputDevices(dev, 1, Marshal.SizeOf(GetType(RAWINPUTDEVICE)))
        End Sub

        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            ' IsHandleCreated is tested first so that reading Handle here never creates a window.
            ' Only input sent to this control's window is handled.
            If m.Msg = WM_INPUT AndAlso m_control.IsHandleCreated AndAlso m.HWnd = m_control.Handle Then
                Dim input As RawInputEx = readInput(m.LParam)
                If input IsNot Nothing Then OnMouseStatusChanged(input)
            End If
            ' Returning False lets the message continue on to the control's window procedure.
            Return False
        End Function

        Protected Overridable Sub OnMouseStatusChanged(ByVal input As RawInputEx)
            RaiseEvent MouseStatusChanged(input)
        End Sub

        Private Function readInput(ByVal handle As IntPtr) As RawInputEx
            Dim headerSize As Integer = Marshal.SizeOf(GetType(RAWINPUTHEADER))
            Dim size As Integer = 0
            ' The first call, with no buffer, only reports the record size.
            GetRawInputData(handle, RID_INPUT, IntPtr.Zero, size, headerSize)
            If size <= 0 Then Return Nothing
            ' At least the size of RAWINPUT is allocated, so PtrToStructure stays inside the
            ' buffer even when the record is shorter.
            Dim buffer As IntPtr = Marshal.AllocHGlobal(Math.Max(size, Marshal.SizeOf(GetType(RAWINPUT))))
            Try
                ' The second call returns the number of bytes copied; any other count is treated
                ' as a failed read.
                If GetRawInputData(handle, RID_INPUT, buffer, size, headerSize) <> size Then Return Nothing
                Dim raw As RAWINPUT = CType(Marshal.PtrToStructure(buffer, GetType(RAWINPUT)), RAWINPUT)
                If raw.Header.Type <> RIM_TYPEMOUSE Then Return Nothing
                Return New RawInputEx With {.DeviceName = findDevice(deviceID(raw.Header.Device)), .RawInputData = raw}
            Finally
                ' Runs on every path, including the early returns above.
                Marshal.FreeHGlobal(buffer)
            End Try
        End Function

        Private Shared Function deviceID(ByVal device As IntPtr) As String
            Dim chars As Integer = 0
            GetRawInputDeviceInfo(device, RIDI_DEVICENAME, IntPtr.Zero, chars)
            ' Both failure paths return the same ID, so every input whose device name cannot be
            ' read shares one DeviceName entry.
            If chars <= 0 Then Return ""
            Dim buffer As IntPtr = Marshal.AllocHGlobal(chars * 2)
            Try
                If GetRawInputDeviceInfo(device, RIDI_DEVICENAME, buffer, chars) < 0 Then Return ""
                Return Marshal.PtrToStringUni(buffer)
            Finally
                Marshal.FreeHGlobal(buffer)
            End Try
        End Function

        ''' <summary>知らないデバイスは、IDを名前として不使用で覚える</summary>
        Private Function findDevice(ByVal id As String) As DeviceName
            ' An unknown device is named by its ID and starts unused, so MultiMouseHook never
            ' blocks it until the user turns Use on.
            If Not m_devices.ContainsKey(id) Then m_devices(id) = New DeviceName(id, id, False)
            Return m_devices(id)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' RemoveHandler is given the same method on the same instance, so it detaches the
            ' handler the constructor added.
            Me.Exit()
            RemoveHandler m_control.HandleCreated, AddressOf register
        End Sub

    End Class

End Namespace
