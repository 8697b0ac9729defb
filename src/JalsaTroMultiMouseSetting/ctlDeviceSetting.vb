''' <summary>
''' Shows one device's settings in a control: its name in a text box, a use checkbox and an active
''' indicator label, with the device ID held in a public field that the caller fills in. Renaming is
''' a two-step exchange: the change button raises ChangeNameStart, and Enter in the name box raises
''' ChangeNameEnd. Both events pass the control itself so the listener can read its values.
''' GetDeviceName packs the ID, current name and use flag into a MultiMouse.DeviceName.
''' </summary>
Public Class ctlDeviceSetting

#Region "イベントの定義"
    ''' <summary>名前変更を開始する時に起こるイベント</summary>
    Public Event ChangeNameStart(ByRef sender As ctlDeviceSetting)
    ''' <summary>名前を変える時に起こる</summary>
    Public Event ChangeNameEnd(ByRef sender As ctlDeviceSetting)
#End Region

#Region "変数"
    ''' <summary>デバイスID</summary>
    Public DeviceID As String
#End Region

#Region "プロパティ"
    ''' <summary>デバイス名</summary>
    Public Property DeviceName() As String
        Get
            Return txtDeviceName.Text
        End Get
        Set(ByVal value As String)
            txtDeviceName.Text = value
        End Set
    End Property
    ''' <summary>Use</summary>
    Public Property Use() As Boolean
        Get
            Return chkUse.Checked
        End Get
        Set(ByVal value As Boolean)
            chkUse.Checked = value
        End Set
    End Property
    ''' <summary>IsActive</summary>
    Public Property IsActive() As Boolean
        Get
            ' The active state is kept only as the label's visibility, so reading it returns
            ' whatever was last shown.
            Return lblActive.Visible
        End Get
        Set(ByVal value As Boolean)
            lblActive.Visible = value
        End Set
    End Property
#End Region

#Region "デバイスの名前クラスを作って返す"
    ''' <summary>
    ''' 【関数】デバイスの名前クラスを作って返す
    ''' </summary>
    ''' <returns>返し</returns>
    Public Function GetDeviceName() As MultiMouse.DeviceName
        ' Values are read from the controls at call time, so name text typed but not yet confirmed
        ' with Enter is included.
        Return New MultiMouse.DeviceName(Me.DeviceID, Me.DeviceName, Me.Use)
    End Function
#End Region

    '---------------------------------------------------------------------------
#Region "名前変更ボタンをクリック"
    ''' <summary>
    ''' 名前変更ボタンをクリック
    ''' </summary>
    Private Sub btnNameChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNameChange.Click
        RaiseEvent ChangeNameStart(Me)
    End Sub
#End Region

    '---------------------------------------------------------------------------
#Region "名前を変更するテキストでエンターキーが押された"
    ''' <summary>
    ''' 名前を変更するテキストでエンターキーが押された
    ''' </summary>
    ''' <param name="e">イベント</param>
    Private Sub txtDeviceName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeviceName.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ' Marking the key handled keeps the Enter character from being processed further by
            ' the text box.
            e.Handled = True
            RaiseEvent ChangeNameEnd(Me)
        End If
    End Sub
#End Region


End Class
