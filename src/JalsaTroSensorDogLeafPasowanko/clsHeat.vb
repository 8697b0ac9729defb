''' <summary>
''' 温度と湿度から不快指数と熱中症のアドバイスを求める
''' </summary>
Public Class clsHeat

    ''' <summary>
    ''' アドバイス。並びは危険度の順(しきい値はこの順で比べる)
    ''' </summary>
    Public Enum Heat
        測定範囲外
        特に無し
        長時間の活動による疲労蓄積に注意してください
        熱射病の可能性がある屋外で多量の発汗を伴っている場合は森林病である可能性が高い
        熱けいれんの可能性がある筋肉の硬直及び痛みを生ずる基本的にはこの症状が起きたら活動は中止すべきと考えられる
        熱疲労の可能性があるこの場合適切な処置が行われないとやがて熱射病へと移行する
    End Enum

    ''' <summary>
    ''' Celsius and humidity in percent, both set by the caller before any property is read.
    ''' </summary>
    Public Celsius As Double
    Public Humidity As Double

    ''' <summary>
    ''' 不快指数 0.81T + 0.01H(0.99T - 14.3) + 46.3
    ''' </summary>
    Public ReadOnly Property Discomfortindex() As Double
        Get
            ' Example: with T = 30 and H = 60, this gives 24.3 + 0.6 × 15.4 + 46.3 = 79.84.
            Return 0.81 * Celsius + 0.01 * Humidity * (0.99 * Celsius - 14.3) + 46.3
        End Get
    End Property

    Public ReadOnly Property DiscomfortMessage() As String
        Get
            Dim di As Double = Discomfortindex
            ' Tested in rising order, and the first bound that exceeds the value wins; 79.84
            ' returns やや暑い.
            If di < 55 Then Return "寒い"
            If di < 60 Then Return "肌寒い"
            If di < 65 Then Return "何も感じない"
            If di < 70 Then Return "快い"
            If di < 75 Then Return "暑くない"
            If di < 80 Then Return "やや暑い"
            If di < 85 Then Return "暑くて汗が出る"
            Return "暑くてたまらない"
        End Get
    End Property

    ''' <summary>
    ''' 熱指数(摂氏)。米国気象局の式(華氏で計算する)
    ''' </summary>
    Public ReadOnly Property HeatIndex() As Double
        Get
            ' The formula works in Fahrenheit; 30 °C becomes 86 °F.
            Dim t As Double = Celsius * 9 / 5 + 32
            Dim rh As Double = Humidity
            ' Simple estimate first. For 86 °F and 60%, it gives 0.5 × (86 + 61 + 21.6 + 5.64) =
            ' 87.12.
            Dim hi As Double = 0.5 * (t + 61 + (t - 68) * 1.2 + rh * 0.094)
            ' (87.12 + 86) / 2 = 86.56 is at least 80, so the regression replaces the estimate and
            ' gives about 91.1 °F.
            If (hi + t) / 2 >= 80 Then
                hi = -42.379 + 2.04901523 * t + 10.14333127 * rh - 0.22475541 * t * rh _
                    - 0.00683783 * t * t - 0.05481717 * rh * rh + 0.00122874 * t * t * rh _
                    + 0.00085282 * t * rh * rh - 0.00000199 * t * t * rh * rh
                ' Correction for dry air within 80 to 112 °F; 60% humidity takes neither branch.
                If rh < 13 AndAlso t >= 80 AndAlso t <= 112 Then
                    hi -= (13 - rh) / 4 * Math.Sqrt((17 - Math.Abs(t - 95)) / 17)
                ElseIf rh > 85 AndAlso t >= 80 AndAlso t <= 87 Then
                    hi += (rh - 85) / 10 * (87 - t) / 5
                End If
            End If
            ' Converts back to Celsius; 91.1 °F becomes about 32.8 °C.
            Return (hi - 32) * 5 / 9
        End Get
    End Property

    ''' <summary>
    ''' 熱指数の注意段階(27, 32, 41, 54℃)。湿度が0～100%でなければ測定範囲外
    ''' </summary>
    Public ReadOnly Property HeatMessageIndex() As Heat
        Get
            Dim hi As Double = HeatIndex
            ' A humidity of NaN fails both comparisons, and a Celsius of NaN makes hi NaN, so
            ' either gives 測定範囲外. That is the first enum member, so it ranks below any other
            ' threshold.
            If Not (Humidity >= 0 AndAlso Humidity <= 100) OrElse Double.IsNaN(hi) Then Return Heat.測定範囲外
            ' Bounds are tested from the highest down, so 32.8 °C stops at the 32 step.
            If hi >= 54 Then Return Heat.熱疲労の可能性があるこの場合適切な処置が行われないとやがて熱射病へと移行する
            If hi >= 41 Then Return Heat.熱けいれんの可能性がある筋肉の硬直及び痛みを生ずる基本的にはこの症状が起きたら活動は中止すべきと考えられる
            If hi >= 32 Then Return Heat.熱射病の可能性がある屋外で多量の発汗を伴っている場合は森林病である可能性が高い
            If hi >= 27 Then Return Heat.長時間の活動による疲労蓄積に注意してください
            Return Heat.特に無し
        End Get
    End Property

    Public ReadOnly Property HeatMessage() As String
        Get
            ' The member name itself is the advice text that frmMain puts into the message.
            Return HeatMessageIndex.ToString()
        End Get
    End Property

End Class
