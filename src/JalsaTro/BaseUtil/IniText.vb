Namespace BaseUtil
Public Class IniText

    ' Iniテキストを読み込む
    Public Shared Function sReadIniText(ByVal strText As String, _
                                        ByVal strSection As String, _
                                        ByVal strKey As String, _
                                        Optional ByVal strDefault As String = "") As String

        ' Reads a value from INI-format text held in a string, not a file. It first cuts out the
        ' section's lines, then searches them for the key. It returns strDefault when either is
        ' missing. The value after "=" is returned exactly, including leading and trailing spaces.
        Dim strValue As String
        Dim strSectionLine() As String
        strValue = ""

        ' This gives the ByRef array one empty element, so it is not Nothing before getSectionLine
        ' replaces it.
        ReDim Preserve strSectionLine(0)

        If getSectionLine(strText, strSection, strSectionLine) = False Then
            Return strDefault
        End If

        If getKeyData(strSectionLine, strKey, strValue) = False Then
            Return strDefault
        End If

        Return strValue
    End Function

    Public Shared Function iReadIniText(ByVal strText As String, _
                                    ByVal strSection As String, _
                                    ByVal strKey As String, _
                                    Optional ByVal intDefault As Integer = 0) As Integer

        Dim strValue As String

        ' No default is passed on. A missing section or key comes back as "", which fails
        ' IsNumeric, so intDefault applies.
        strValue = IniText.sReadIniText(strText, strSection, strKey)

        If IsNumeric(strValue) Then
            ' VB's conversion rounds fractional values to the nearest even integer, e.g. "2.5"
            ' gives 2 and "3.5" gives 4. A value outside the Integer range throws
            ' OverflowException here.
            Return CType(strValue, Integer)
        Else
            Return intDefault
        End If

    End Function

    Public Shared Function dReadIniText(ByVal strText As String, _
                                        ByVal strSection As String, _
                                        ByVal strKey As String, _
                                        Optional ByVal intDefault As Double = 0) As Double

        Dim strValue As String

        ' Same flow as iReadIniText: a missing key yields "", which is not numeric, so the default
        ' is returned.
        strValue = IniText.sReadIniText(strText, strSection, strKey)

        If IsNumeric(strValue) Then
            Return CType(strValue, Double)
        Else
            Return intDefault
        End If

    End Function

    Public Shared Function bReadIniText(ByVal strText As String, _
                                        ByVal strSection As String, _
                                        ByVal strKey As String, _
                                        Optional ByVal bolDefault As Boolean = False) As Boolean

        Dim strValue As String

        strValue = IniText.sReadIniText(strText, strSection, strKey)

        If IsNumeric(strValue) Then
            ' Only a numeric value that converts to 1 gives True. "0" or "2" gives False, while
            ' "true" or "yes" is not numeric and returns bolDefault. Rounding applies, so "0.6"
            ' converts to 1 and gives True.
            If CType(strValue, Integer) = 1 Then
                Return True
            Else
                Return False
            End If
        Else
            Return bolDefault
        End If
    End Function

    Private Shared Function getSectionLine(ByVal strText As String, _
                                           ByVal strSection As String, _
                                           ByRef strSectionLines() As String) As Boolean

        ' Collects the section's header line and every following line up to, but not including,
        ' the next line that starts with "[". If there is no such line, it collects to the end of
        ' the text. Returns False only when the header is not found.
        Dim strTextSplit() As String
        Dim intSectionLineStart As Integer
        Dim intSectionLineEnd As Integer
        Dim strSectionLineList As System.Collections.Generic.List(Of String)

        Dim i As Integer
        Dim j As Integer

        ' Only CR+LF breaks split lines. Text with bare LF line endings stays one single line, so
        ' both the header search and the key search then see only its start.
        strTextSplit = Split(strText, vbNewLine)

        intSectionLineStart = -1
        intSectionLineEnd = strTextSplit.Length - 1
        strSectionLineList = New System.Collections.Generic.List(Of String)

        ' Section名を検索する
        For i = 0 To strTextSplit.Length - 1
            ' The header may have leading whitespace and is matched case-insensitively. Anything
            ' after "]" is ignored, so "[Db] ; note" matches section "db". The first matching
            ' header wins.
            If System.Text.RegularExpressions.Regex.IsMatch(strTextSplit(i), "^\s*\[" & strSection & "\]", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                intSectionLineStart = i
                Exit For
            End If
        Next

        If intSectionLineStart = -1 Then
            Return False
        End If

        ' Sectionの終端を検索する
        For i = intSectionLineStart + 1 To strTextSplit.Length - 1
            ' Because "\]*" is optional, any line whose first non-blank character is "[" ends the
            ' section, whether or not it is a complete header.
            If System.Text.RegularExpressions.Regex.IsMatch(strTextSplit(i), "^\s*\[.*\]*", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                intSectionLineEnd = i - 1
                Exit For
            End If
        Next

        ' Sectionの行を取得する
        For j = intSectionLineStart To intSectionLineEnd
            ' The header line is included. getKeyData never takes it as a key, because a header
            ' line starts with "[".
            strSectionLineList.Add(strTextSplit(j))
        Next

        strSectionLines = strSectionLineList.ToArray()

        Return True
    End Function

    Private Shared Function getKeyData(ByVal strSectionLines() As String, _
                                       ByVal strKey As String, _
                                       ByRef strKeyData As String) As Boolean
        Dim i As Integer
        Dim newKeyData As String
        newKeyData = ""


        ' 全体の行から、KeyのIndexを検索する
        ' keyから始まる行があれば取得する
        ' 終わりまで取得する
        For i = 0 To strSectionLines.Length - 1
            ' The key must be followed, after optional spaces, by "=". So "Port" does not match
            ' "PortNo=1", and lines such as ";Port=1" do not match either. Matching is
            ' case-insensitive and the first match wins.
            If System.Text.RegularExpressions.Regex.IsMatch(strSectionLines(i), "^\s*" & strKey & "\s*=.*", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' Only the key and "=" are removed. For example, "  Port = 80" gives " 80",
                ' keeping the leading space.
                newKeyData = System.Text.RegularExpressions.Regex.Replace(strSectionLines(i), "^\s*" & strKey & "\s*=", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                strKeyData = newKeyData
                Return True
            End If
        Next i

        Return False

    End Function

End Class
End Namespace
