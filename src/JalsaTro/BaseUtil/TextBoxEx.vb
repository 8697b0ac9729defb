Imports System.Windows.Forms
Namespace BaseUtil
''' <summary>
''' TextBox that, in Numeric or Integer mode, filters key presses to numeric characters. It strips
''' thousands separators on focus so the user can edit the bare number, and reformats the value
''' through tranceNumericFormat on leaving or on assignment.
''' </summary>
Public Class TextBoxEx
    Inherits TextBox

    Public Enum TextModeEnum
        Normal = 0
        Numeric = 1
        [Integer] = 2
    End Enum

    Private Const MC_DefaultNumericFormat As String = "#,0"
    ''' <summary>
    ''' The constructor sets this to Numeric, so a new control formats numbers unless TextMode is
    ''' changed to Normal.
    ''' </summary>
    Private m_enmTextBoxMode As TextBoxEx.TextModeEnum
    ''' <summary>
    ''' Stays Nothing until TextFormat is set. Format then gets no pattern, and numbers appear
    ''' without thousands separators.
    ''' </summary>
    Private m_strFormat As String
    ''' <summary>
    ''' Decides whether a zero value is shown as "0" or as an empty box.
    ''' </summary>
    Private m_bolPrintZero As Boolean

    '**********************
    ' Const: Sub New
    '**********************
    Public Sub New()
        MyBase.New()

        Me.m_enmTextBoxMode = TextModeEnum.Numeric
        Me.m_bolPrintZero = True
    End Sub

    Public Property PrintZero() As Boolean

        Set(ByVal value As Boolean)
            Me.m_bolPrintZero = value
        End Set

        Get
            Return Me.m_bolPrintZero
        End Get

    End Property

    ' TextBoxExのMode
    Public Property TextMode() As TextModeEnum

        Set(ByVal Value As TextModeEnum)
            Me.m_enmTextBoxMode = Value
        End Set

        Get
            Return Me.m_enmTextBoxMode
        End Get

    End Property

    ' 文字列のフォーマット
    Public Property TextFormat() As String

        Set(ByVal Value As String)
            Me.m_strFormat = Value
        End Set

        Get
            Return Me.m_strFormat
        End Get

    End Property

    ' Text
    Public Overrides Property Text() As String

        Set(ByVal Value As String)

            ' 数値を入れられる場合、値を整形する
            If Me.m_enmTextBoxMode <> TextModeEnum.Normal Then
                ' Any assigned value is reformatted in numeric modes, so setting "abc" shows "0",
                ' or "" when PrintZero is False.
                MyBase.Text = Me.tranceNumericFormat(Value)
            Else
                MyBase.Text = Value
            End If
        End Set

        Get
            Return MyBase.Text
        End Get

    End Property

#Region "Event_Procedure"
    ' GotFocus
    Private Sub TextboxEx_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus

        Select Case Me.m_enmTextBoxMode
            Case TextModeEnum.Numeric, TextModeEnum.[Integer]
                ' Writes MyBase.Text directly so the numeric reformatting in the overridden setter
                ' does not run. For example, "1,234" becomes "1234" for editing.
                MyBase.Text = Replace(Me.Text, ",", "")
        End Select

    End Sub

    ' KeyPress
    Private Sub TextboxEx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Select Case Me.m_enmTextBoxMode
            Case TextModeEnum.Numeric, TextModeEnum.[Integer]
                '押されたキーが、0～9でない場合は、イベントをキャンセルする
                If e.KeyChar >= Chr(32) And e.KeyChar < Chr(45) _
                    Or e.KeyChar > Chr(57) Or e.KeyChar = Chr(47) Then
                    e.Handled = True
                ElseIf e.KeyChar = Chr(46) Then
                    '「.」が押されたときは、すでに入力されているか、整数モードかを調べる
                    If InStr(Me.Text, Chr(46)) > 0 Or Me.m_enmTextBoxMode = TextModeEnum.[Integer] Then
                        '入力されていた時は、イベントをキャンセルする
                        e.Handled = True
                    End If
                End If
        End Select

    End Sub

    ' LostFocus
    Private Sub TextboxEx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus

        Select Case Me.m_enmTextBoxMode
            Case TextModeEnum.Numeric, TextModeEnum.[Integer]
                ' Assigning through Me.Text runs tranceNumericFormat a second time on the already
                ' formatted string, as the setter does in numeric modes.
                Me.Text = Me.tranceNumericFormat(Me.Text)

            Case TextModeEnum.Normal
                ' In Normal mode the text goes through VB's Format with m_strFormat, with no
                ' numeric check.
                Me.Text = Format(Me.Text, Me.m_strFormat)
        End Select

    End Sub
#End Region

#Region "Function"

    ' 数値キャスト
    Private Function tranceNumericFormat(ByVal strValue As String) As String

        Dim strReturn As String = strValue
        Dim intValue As Decimal

        ' Non-numeric input becomes "0" whatever PrintZero is set to. The zero check after
        ' formatting then decides between "0" and "".
        If Not IsNumeric(strReturn) Then
            If Me.m_bolPrintZero Then
                strReturn = "0"
            Else
                strReturn = "0"
            End If
        End If

        Try
            intValue = CDec(strReturn)
            strReturn = Format(intValue, Me.m_strFormat)
            ' A zero value replaces the formatted text. PrintZero False gives "", and True gives
            ' exactly "0" even if the format would give something like "0.00".
            If Not Me.m_bolPrintZero And intValue = 0 Then
                strReturn = ""
            ElseIf intValue = 0 Then
                strReturn = "0"
            End If

        Catch ex As OverflowException
            ' A value too large for Decimal is shown as zero or blank according to PrintZero,
            ' instead of raising the exception.
            If Me.m_bolPrintZero Then
                strReturn = "0"
            Else
                strReturn = ""
            End If
        End Try

        Return strReturn

    End Function

#End Region

End Class
End Namespace
