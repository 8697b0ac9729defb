' An image button for Windows Forms that draws one of four pictures (normal, hover, pressed,
' disabled) and acts as a form button through IButtonControl. Mouse, keyboard, focus and Enabled
' changes set a shared mode field, through SetDrowButtonMode or directly, and repaint. OnPaint
' then passes through DrowButtonMode, which either draws the image for that mode or, when
' IsAutoButtonImage is on, draws a recolored copy of NormalImage. NormalImage must be set first:
' without it nothing is drawn and IsEnableArea rejects every mouse action. A left-button release
' inside the control or a Space key release goes through PerformClick, which passes DialogResult
' to the parent form and raises Click.
Option Strict On
Option Explicit On

<System.ComponentModel.DefaultEvent("Click")> Partial Public Class ImageButtonCtl
    Implements System.Windows.Forms.IButtonControl

#Region "フィールド(Field)"

    'Button状態的列挙型
    Private Enum ButtonMode
        ''' <summary>
        ''' Only OnEnabledChanged sets Disabled and Normal directly; the focus, mouse and key
        ''' handlers move between Normal, Hover and Pressed through SetDrowButtonMode.
        ''' </summary>
        Normal = 1  '通常
        Hover = 2   'マウスカーソルがボタン領域に入った時
        Pressed = 3 'ボタンが押された時
        Disabled = 4  '使用できない場合
    End Enum

    '標準状態で表示するイメージ
    Private m_normalImage As System.Drawing.Image = Nothing
    'マウスカーソルがボタン領域に入った時に表示するイメージ
    Private m_hoverImage As System.Drawing.Image
    'ボタンが押された時に表示するイメージ
    Private m_pressedImage As System.Drawing.Image
    'ボタンが無効の時に表示するイメージ
    Private m_disabledImage As System.Drawing.Image
    '透過色の設定（描画されて時の透明にする色）
    Private m_transparencyKeyColor As System.Drawing.Color = System.Drawing.Color.Empty
    ''' <summary>
    ''' Defaults to OK, so a click on a button inside a modal form closes that form with OK unless
    ''' this is changed to None.
    ''' </summary>
    Private m_dialogResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.OK
    'Buttonの初期モード
    Private m_currentMode As ButtonMode = ButtonMode.Normal

    'クリック時のデリゲート
    Public Delegate Sub ClickEventHandler()
    ''' <summary>
    ''' When True, the Hover and Disabled states always recolor NormalImage and ignore their own
    ''' images, while Pressed recolors only if PressedImage is Nothing.
    ''' </summary>
    Private m_isAutoButtonImage As Boolean
#End Region

    ''' <summary>
    ''' UserPaint plus DoubleBuffer make OnPaint draw everything into an off-screen buffer, which
    ''' avoids flicker on the Refresh that each state change triggers.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Allows a Transparent BackColor, so areas the image leaves transparent show the parent's
        ' background.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        'ユーザー独自の描画を処理する
        Me.SetStyle(ControlStyles.UserPaint, True)
        '元の描画方法の代わりに2重バッファリング描画を使う
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

    End Sub

#Region "プロパティ(Propertity)"
    ''' <summary>
    ''' ボタンに表示するイメージ（標準）
    ''' </summary>
    <System.ComponentModel.Description("ボタンに表示するイメージ（標準）")> _
    <System.ComponentModel.CategoryAttribute("イメージボタン")> _
    Public Property NormalImage() As System.Drawing.Image
        Get
            Return m_normalImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            m_normalImage = value
            If m_normalImage IsNot Nothing Then
                ' The control takes the size of the normal image; setting Nothing keeps the
                ' current size. The hover, pressed and disabled images don't resize the control
                ' and are drawn at their own size from the top-left, so anything larger is
                ' clipped.
                Me.Size = m_normalImage.Size
            End If

            ' Refresh repaints at once rather than waiting for the next paint message.
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' マウスポイントがボタン領域に入ったときに表示するイメージ
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("イメージボタン")> _
    <System.ComponentModel.Description("マウスポイントがボタン領域に入ったときに表示するイメージ")> _
    Public Property HoverImage() As System.Drawing.Image
        Get
            Return m_hoverImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            m_hoverImage = value
            Me.Refresh()

        End Set
    End Property

    ''' <summary>
    ''' ボタンが押されたときに表示するイメージ
    ''' </summary>
    <System.ComponentModel.Description("ボタンが押されたときに表示するイメージ")> _
    <System.ComponentModel.CategoryAttribute("イメージボタン")> _
    Public Property PressedImage() As System.Drawing.Image
        Get
            Return m_pressedImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            m_pressedImage = value
            Me.Refresh()

        End Set
    End Property

    ''' <summary>
    ''' ボタンが無効の時に表示するイメージ
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("イメージボタン")> _
   <System.ComponentModel.Description("ボタンが無効のときに表示するイメージ")> _
    Public Property DisabledImage() As System.Drawing.Image
        Get
            Return m_disabledImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            m_disabledImage = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' 描画されて時の透明にする色
    ''' </summary>
    <System.ComponentModel.Description("描画されて時の透明に表示する色")> _
    <System.ComponentModel.CategoryAttribute("イメージボタン")> _
    Public Property TransparencyKeyColor() As System.Drawing.Color
        Get
            Return m_transparencyKeyColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Leaving the color at Color.Empty makes DrowButton skip MakeTransparent.
            m_transparencyKeyColor = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' ボタンがクリックされたときに親フォームに返される値
    ''' </summary>
    Public Property DialogResult() As System.Windows.Forms.DialogResult Implements System.Windows.Forms.IButtonControl.DialogResult
        Get
            Return m_dialogResult
        End Get
        Set(ByVal value As System.Windows.Forms.DialogResult)
            m_dialogResult = value
        End Set
    End Property

#End Region

#Region "メソッド(Method)"
    Public Sub NotifyDefault(ByVal in_amIDefault As Boolean) Implements System.Windows.Forms.IButtonControl.NotifyDefault

    End Sub

    ''' <summary>
    ''' ボタンのクリックイベントを発生させる
    ''' </summary>
    Public Sub PerformClick() Implements System.Windows.Forms.IButtonControl.PerformClick

        ' A disabled button ignores the call even from code, so the form's DialogResult is not
        ' touched either.
        If Me.Enabled = False Then Return
        ' As with a standard button, the parent form takes the button's DialogResult; a modal form
        ' closes with it.
        Dim form As Form = Me.FindForm()
        If form IsNot Nothing Then form.DialogResult = Me.DialogResult
        'クリックイベントを発生させる
        RaiseEvent Click()


    End Sub


    ''' <summary>
    ''' 描画時の処理
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The image is drawn before the base call, so handlers of the Paint event draw on top of
        ' it.
        Me.DrowButtonMode(e.Graphics)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Enabledの変更
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        'Enabledは自動的にボタンの表示の状態を変化する
        If Me.Enabled = False Then
            ' The mode is written directly here, so the Refresh below is needed because
            ' SetDrowButtonMode is bypassed.
            m_currentMode = ButtonMode.Disabled

        Else
            ' Re-enabling always returns to Normal, even when the pointer is over the button or it
            ' has focus.
            m_currentMode = ButtonMode.Normal
        End If
        Me.Refresh()
        MyBase.OnEnabledChanged(e)
    End Sub

#Region "ボタンの表示処理"
    ''' <summary>
    ''' ボタン表示処理の関数
    ''' </summary>
    Private Sub DrowButtonMode(ByVal g As System.Drawing.Graphics)
        '初期化済の場合のみ実行
        If NormalImage Is Nothing Then
            ' With no normal image nothing is drawn in any state, even if the other images are
            ' set.
            Return
        End If
        'Button状態によって異なるイメージを描画する
        Select Case m_currentMode
            Case ButtonMode.Normal  '通常時
                DrowButton(g, NormalImage)
            Case ButtonMode.Pressed 'クリックされた時の処理
                If m_isAutoButtonImage = True And IsNothing(m_pressedImage) = True Then
                    ' Each output channel is the sum of R, G and B scaled by one factor, so the
                    ' picture loses its colors and takes a tint; see createColorAttributes for the
                    ' numbers.
                    Dim attr As System.Drawing.Imaging.ImageAttributes = createColorAttributes(0.3F, 0.4F, 0.4F)
                    Dim bounds As New System.Drawing.Rectangle(0, 0, NormalImage.Width, NormalImage.Height)
                    g.DrawImage(NormalImage, bounds, 0, 0, NormalImage.Width, NormalImage.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                    ' The attributes object is created and disposed on every paint of this state.
                    attr.Dispose()
                Else
                    ' If PressedImage is Nothing, DrowButton falls back to NormalImage.
                    DrowButton(g, PressedImage)
                End If

            Case ButtonMode.Hover   'マウスホールド時
                If m_isAutoButtonImage = True Then
                    Dim attr As System.Drawing.Imaging.ImageAttributes = createColorAttributes(0.35F, 0.4F, 0.5F)
                    Dim bounds As New System.Drawing.Rectangle(0, 0, NormalImage.Width, NormalImage.Height)
                    g.DrawImage(NormalImage, bounds, 0, 0, NormalImage.Width, NormalImage.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                    attr.Dispose()
                Else
                    DrowButton(g, HoverImage)
                End If

            Case ButtonMode.Disabled    'Disabled時
                If m_isAutoButtonImage = True Then
                    Dim attr As System.Drawing.Imaging.ImageAttributes = createColorAttributes(0.25F, 0.25F, 0.25F)
                    Dim bounds As New System.Drawing.Rectangle(0, 0, NormalImage.Width, NormalImage.Height)
                    g.DrawImage(NormalImage, bounds, 0, 0, NormalImage.Width, NormalImage.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                    attr.Dispose()
                Else
                    DrowButton(g, DisabledImage)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' ボタン表示の処理
    ''' </summary>
    Private Sub DrowButton(ByVal g As System.Drawing.Graphics, ByVal imgButton As System.Drawing.Image)
        '初期化済の場合のみ実行
        If NormalImage Is Nothing Then
            Return
        End If
        If imgButton Is Nothing Then
            imgButton = Me.NormalImage
        End If

        ' The image must be a Bitmap; another Image type, such as a Metafile, makes CType throw
        ' InvalidCastException.
        Dim bmp = CType(imgButton, Bitmap)
        '透過色が設定されている場合、透過色を設定
        If TransparencyKeyColor <> System.Drawing.Color.Empty Then
            ' MakeTransparent changes the bitmap itself, so the image object held by the property
            ' keeps the transparent color after this paint.
            bmp.MakeTransparent(Me.TransparencyKeyColor)
        End If
        'ボタンのイメージを描画
        g.DrawImage(bmp, 0, 0, bmp.Width, bmp.Height)

    End Sub


#Region "ボタンステータスチェンジ処理"

    ''' <summary>
    ''' Enabled, Disableの切り替え処理
    ''' </summary>
    ''' <param name="buttonMode"></param>
    ''' <remarks></remarks>
    Private Sub SetDrowButtonMode(ByVal buttonMode As ButtonMode)
        ' Repaints only on a real change, so a stream of mouse-move events in the same state
        ' causes no extra Refresh calls.
        If m_currentMode <> buttonMode Then


            m_currentMode = buttonMode
            'ボタンを再描画
            Me.Refresh()

        End If
    End Sub

#End Region

#End Region

#End Region

#Region "イベント処理(Event)"
    ''' <summary>
    ''' フォーカス獲得時の処理
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        'ActivateではなくGotFocusを使用する。
        If Me.Enabled = False Then Return

        'フォーカスが得られた場合にHover状態にする
        Me.SetDrowButtonMode(ButtonMode.Hover)

    End Sub

    ''' <summary>
    ''' フォーカスを失った時の処理
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        If Me.Enabled = False Then Return

        'フォーカス喪失時には標準に戻す
        Me.SetDrowButtonMode(ButtonMode.Normal)
    End Sub

    ''' <summary>
    ''' KeyData must equal Keys.Space exactly, so Shift+Space or Ctrl+Space are not treated as a
    ''' press and go to the base handler.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        'Spaceが入力された場合にPressed状態にする
        If Me.Enabled AndAlso e.KeyData = Keys.Space Then
            Me.SetDrowButtonMode(ButtonMode.Pressed)
        Else
            MyBase.OnKeyDown(e)
        End If

    End Sub

    ''' <summary>
    ''' Click処理（クリックはOnKeyUpで処理）
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        'Clickはキーボードの入力解除時にする
        'キーが離されてかつSpaceキーの場合にClickイベントを発生させる
        If Me.Enabled AndAlso e.KeyData = Keys.Space Then
            ' The click goes through PerformClick, after the state returns to Hover.
            Me.SetDrowButtonMode(ButtonMode.Hover)
            'クリックイベントを発生させる
            Me.PerformClick()
        Else
            ' Keys other than Space keep the base behavior and raise KeyUp as usual.
            MyBase.OnKeyUp(e)
        End If
    End Sub

    ''' <summary>
    ''' マウスが領域内に入ったときの処理
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        If Me.Enabled = False Then Return
        Me.SetDrowButtonMode(ButtonMode.Hover)
        ' Taking focus on entry lets the Space key act on the button under the pointer; OnGotFocus
        ' sets Hover again, which SetDrowButtonMode ignores as no change.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' マウスが領域外に出たときの処理
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If Me.Enabled = False Then Return
        Me.SetDrowButtonMode(ButtonMode.Normal)

    End Sub

    ''' <summary>
    ''' ボタン上でマウスが押された時の処理
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Presses on a fully transparent pixel of NormalImage, with no NormalImage, or while
        ' Disabled are ignored, so the shape of the image sets the clickable area.
        If Me.IsEnableArea(e.X, e.Y) = False Then Return

        '左クリックの場合にボタン状態をPressedを設定
        If (e.Button And MouseButtons.Left) <> MouseButtons.None Then
            Me.SetDrowButtonMode(ButtonMode.Pressed)
            'マウスをキャプチャする
            Me.Capture = True
            '自分にフォーカスを設定
            Me.Focus()
        End If
    End Sub

    ''' <summary>
    ''' ボタン上でマウスが離された時の処理
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' During capture the release point can lie outside the control, and IsEnableArea only
        ' tests pixels inside the image, so such points reach the bounds check below.
        If Me.IsEnableArea(e.X, e.Y) = False Then
            ' A release on a transparent pixel does not click, but it ends a press.
            If m_currentMode = ButtonMode.Pressed Then
                Me.Capture = False
                Me.SetDrowButtonMode(ButtonMode.Normal)
            End If
            Return
        End If

        If (e.Button And MouseButtons.Left) <> MouseButtons.None Then
            'マウスのキャプチャを解除
            Me.Capture = False
            ' The test is strict, so row 0 and column 0 count as outside: a release at (0, 5) sets
            ' Normal and raises no click, while (1, 5) on an opaque pixel clicks.
            If e.X > 0 And e.Y > 0 And e.X < Me.Width And e.Y < Me.Height Then
                '左クリックの場合にボタン状態をHoverに設定
                Me.SetDrowButtonMode(ButtonMode.Hover)
            Else
                '左クリックの場合にボタン状態をNormalに設定
                Me.SetDrowButtonMode(ButtonMode.Normal)
            End If
            'ボタン上でマウスが離された場合、クリックと判断する
            If e.X > 0 And e.Y > 0 And e.X < Me.Width And e.Y < Me.Height Then
                'クリックイベント発生
                Me.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' ボタン上で、マウスが移動した時の処理
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' With capture from OnMouseDown, a drag off the button still arrives here with coordinates
        ' outside the control.
        If Me.IsEnableArea(e.X, e.Y) = False Then Return

        'ドラッグ中の場合
        If e.Button = MouseButtons.Left Then

            ' While the left button is held, moving out shows Normal and moving back in shows
            ' Pressed; OnMouseUp then decides the click by the release point.
            If e.X > 0 And e.X < Me.Width And e.Y > 0 And e.Y < Me.Height Then
                '左クリックの場合にボタン状態をPressedを設定
                Me.SetDrowButtonMode(ButtonMode.Pressed)
            Else
                '左クリックの場合にボタン状態をNormalに設定
                Me.SetDrowButtonMode(ButtonMode.Normal)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 有効領域のチェック
    ''' </summary>
    ''' <param name="x">マウスのX座標</param>
    ''' <param name="y">マウスのY座標</param>
    ''' <returns></returns>
    Private Function IsEnableArea(ByVal x As Integer, ByVal y As Integer) As Boolean
        If Me.NormalImage Is Nothing Then
            Return False
        End If
        'モードチェック
        If Me.m_currentMode = ButtonMode.Disabled Then
            Return False
        End If
        ' NormalImage must be a Bitmap here as well, since GetPixel needs one.
        Dim map As Bitmap = CType(Me.NormalImage, System.Drawing.Bitmap)
        'ボタンの領域にマウスが移動した場合
        If x > 0 And x < map.Width And y > 0 And y < map.Height Then
            If map.GetPixel(x, y).A = 0 Then
                Return False
            End If
        End If
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Handlers take no arguments; PerformClick is the only place in this class that raises it, and
    ''' the DefaultEvent attribute points the designer here.
    ''' </summary>
    Public Event Click As ClickEventHandler

    Public Property IsAutoButtonImage() As Boolean
        Get
            Return m_isAutoButtonImage
        End Get
        Set(ByVal value As Boolean)
            ' No Refresh is made, so the new setting shows at the next repaint, such as the next
            ' state change.
            m_isAutoButtonImage = value


        End Set
    End Property

    ''' <summary>
    ''' The same three factors fill all three rows, so the new R is (r+g+b)*sngMatR, G is
    ''' (r+g+b)*sngMatG and B is (r+g+b)*sngMatB, with alpha kept by Matrix33 = 1. For a mid-grey
    ''' pixel (0.5, 0.5, 0.5), the pressed factors (0.3, 0.4, 0.4) give (0.45, 0.6, 0.6), and the
    ''' disabled factors of 0.25 give (0.375, 0.375, 0.375). Sums above 1 are clipped to full
    ''' intensity.
    ''' </summary>
    Private Function createColorAttributes(ByVal sngMatR As Single, ByVal sngMatG As Single, ByVal sngMatB As Single) As System.Drawing.Imaging.ImageAttributes
        Dim cmMat As New System.Drawing.Imaging.ColorMatrix
        cmMat.Matrix00 = sngMatR
        cmMat.Matrix01 = sngMatG
        cmMat.Matrix02 = sngMatB
        cmMat.Matrix10 = sngMatR
        cmMat.Matrix11 = sngMatG
        cmMat.Matrix12 = sngMatB
        cmMat.Matrix20 = sngMatR
        cmMat.Matrix21 = sngMatG
        cmMat.Matrix22 = sngMatB
        cmMat.Matrix33 = 1
        cmMat.Matrix44 = 1
        Dim attr As New System.Drawing.Imaging.ImageAttributes
        attr.SetColorMatrix(cmMat)
        Return attr
    End Function

    Private Function createColorAttributes(ByVal sngGamma As Single) As System.Drawing.Imaging.ImageAttributes
        Dim attr As New System.Drawing.Imaging.ImageAttributes
        attr.SetGamma(sngGamma)
        Return attr
    End Function

End Class
