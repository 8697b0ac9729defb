Imports System.Runtime.InteropServices

Namespace Global.JalsaTro.MultiMouse

    ''' <summary>
    ''' MultiMouse に加えて、開始中は低レベルマウスフックを掛け、使用するマウス(Use)によるカーソルの移動を
    ''' できるかぎり止める。フックはどのマウスの移動かを知らないので、直前に入力のあったマウスで判断する
    ''' </summary>
    Public Class MultiMouseHook
        Inherits MultiMouse

        Private Delegate Function LowLevelMouseProc(ByVal code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

        Private Const WH_MOUSE_LL As Integer = 14
        Private Const WM_MOUSEMOVE As Integer = &H200

        <DllImport("user32.dll", EntryPoint:="SetWindowsHookExW")>
        Private Shared Function SetWindowsHookEx(ByVal idHook As Integer, ByVal proc As LowLevelMouseProc, ByVal hMod As IntPtr, ByVal threadId As Integer) As IntPtr
        End Function

        <DllImport("user32.dll")>
        Private Shared Function UnhookWindowsHookEx(ByVal hook As IntPtr) As Boolean
        End Function

        <DllImport("user32.dll")>
        Private Shared Function CallNextHookEx(ByVal hook As IntPtr, ByVal code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        ''' <summary>
        ''' The delegate is kept in a field for the object's lifetime, so the garbage collector
        ''' cannot collect it while the native hook still calls it.
        ''' </summary>
        Private ReadOnly m_proc As LowLevelMouseProc = AddressOf hookProc
        Private m_hook As IntPtr = IntPtr.Zero
        ''' <summary>
        ''' Use of the device that sent the most recent raw input; the hook itself cannot tell which
        ''' mouse moved.
        ''' </summary>
        Private m_lastUse As Boolean

        Public Sub New(ByVal control As Control, ByVal deviceNames As DeviceName())
            MyBase.New(control, deviceNames)
        End Sub

        Public Overrides Sub Start()
            MyBase.Start()
            ' Installed only once, even if Start is called again; a thread ID of 0 makes the
            ' low-level hook global.
            If m_hook = IntPtr.Zero Then
                m_hook = SetWindowsHookEx(WH_MOUSE_LL, m_proc, Marshal.GetHINSTANCE(GetType(MultiMouseHook).Module), 0)
            End If
        End Sub

        Public Overrides Sub [Exit]()
            ' Unhooked before the base Exit, so no move is blocked after raw input stops updating
            ' m_lastUse.
            If m_hook <> IntPtr.Zero Then
                UnhookWindowsHookEx(m_hook)
                m_hook = IntPtr.Zero
            End If
            MyBase.Exit()
        End Sub

        Protected Overrides Sub OnMouseStatusChanged(ByVal input As RawInputEx)
            ' Recorded before the event is raised, so the flag is already current when handlers
            ' run.
            m_lastUse = input.DeviceName.Use
            MyBase.OnMouseStatusChanged(input)
        End Sub

        Private Function hookProc(ByVal code As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
            ' Returning a nonzero value stops the move from reaching the cursor. Negative codes,
            ' and messages other than moves, must always be passed on.
            If code >= 0 AndAlso wParam.ToInt32() = WM_MOUSEMOVE AndAlso m_lastUse Then
                Return New IntPtr(1)
            End If
            Return CallNextHookEx(m_hook, code, wParam, lParam)
        End Function

    End Class

End Namespace
