Namespace Global.JalsaTro.MultiMouse

    ''' <summary>
    ''' 複数のマウスの入力をデバイスごとに受け取る。Start から Exit までの間、MouseStatusChanged が起こる
    ''' </summary>
    Public Interface IMultiMouse
        Inherits IDisposable

        Event MouseStatusChanged(ByVal input As MultiMouse.RawInputEx)
        Sub Start()
        Sub [Exit]()
    End Interface

End Namespace
