''' <summary>
''' Exposes the single checkbox's checked state as the IsHook setting.
''' </summary>
Public Class frm030_hookConf

    Public Property IsHook() As Boolean
        Get
            Return CheckBox1.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBox1.Checked = value
        End Set
    End Property


End Class
