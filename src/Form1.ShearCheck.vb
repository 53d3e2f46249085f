' Checks up to four sections of a concrete member for shear with no transverse reinforcement: 1-1
' with height t1(0), 2-2 and 3-3 with height t1(4), and 4-4 with height t1(18). Every section uses
' the working height h0 = height − Text1(20)/100, Rbt from Text2(25) and a 1 m width. Each section
' must first meet Q ≤ 2.5·Rbt·b·h0. When its crack projection C is positive, it must then meet
' either 1.5·Rbt·b·h0²/C + C·q or √(6·Rbt·b·h0²·q), chosen by comparing the averaged load q with
' Rbt/6. Forces come from shared fields, and results leave through shared state: utilisation
' ratios in fki(4) to fki(6), flags ikrr6 to ikrr9, a tint on t2 when a check fails, and a worked
' report appended to t2 on pass itr 0 with Check1 and m_q_opt both checked. Sections run in a
' fixed order, so an early exit on one failure leaves the later sections untouched.
Imports System.Math

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every input is read from shared fields and form controls rather than parameters, so the
    ''' forces dq…, dqh… and crack projections dqc… must already hold the current pass's values when
    ''' this runs; results come back only through fki, the ikrr flags and t2.
    ''' </summary>
    Private Sub proverka_naQ()
        ' cnakt, zpolk and qukr are scratch ratios (acting Q over a limit) for different sections;
        ' being Single, they narrow the Double quotients on assignment before these are compared
        ' with fki.
        Dim cnakt, zpolk, qukr As Single
        ' qplit is reused for each section's averaged load q over the crack projection, so its
        ' value only means something inside the dqc > 0 block that set it.
        Dim qplit As Double
        ' proverka is 1 only when the report is being written; every report line below tests it,
        ' while the arithmetic and flags run either way.
        Dim proverka As Short
        ' The figure caption is added whenever itr is 0 and Check1 is checked, even when m_q_opt
        ' is off and no shear text follows.
        If itr = 0 And Check1.CheckState = CheckState.Checked Then
            t2.Text = t2.Text & s13 & "Рис.5 Усилия в сечениях по I группе ПС" & s13 & s13
        End If
        ' Only -1 is normalised to 0; a flag already at 1 from an earlier pass stays 1, since the
        ' code below can set it to 1 but never back to 0.
        If (ikrr6 = -1) Then ikrr6 = 0
        proverka = 0
        ' The report needs all three conditions, so on later passes (itr ≥ 1) the same checks
        ' still run but write nothing.
        If itr = 0 And Check1.CheckState = CheckState.Checked And m_q_opt.Checked = True Then
            proverka = 1
            t2.Text = t2.Text & s13 & "{Проверка сечений на действие поперечной силы без учета поперечной арматуры согласно требований СП63.13330.2018}" & s13 & s13
            t2.Text = t2.Text & "Материал: " & s13
            ' No concrete class line is written when the last entry of Combo1 is selected; the Rb
            ' and Rbt values are printed regardless.
            If Combo1.SelectedIndex <> Combo1.Items.Count - 1 Then t2.Text = t2.Text & "Бетон " & Combo1.Text & s13
            t2.Text = t2.Text & "Rb = " & Text2(24).Text & "т/м2" & s13
            t2.Text = t2.Text & "Rbt = " & Text2(25).Text & "т/м2" & s13 & s13
            t2.Text = t2.Text & "<<< Проверка стенки на Q (сечение 1-1) >>>" & s13
            ' Q1max as printed is Abs(dq1sl − dq1sp), the same value every 1-1 check below tests.
            t2.Text = t2.Text & "Поперечная сила на опоре Q1max = " & Format(Abs(dq1sl - dq1sp), "0.0##") & "т" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии h0 от опоры Qh01-1 = " & Format(Abs(dqh01), "0.0##") & "т" & s13
            If (dqc1 > 0) Then t2.Text = t2.Text & "Длина проекции наклонной трещины C1 = " & Format(dqc1, "0.0##") & "м от сечения 1-1:" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии C1 от опоры Q3h01 = " & Format(Abs(dqh31), "0.0##") & "т" & s13
            ' Example: t1(0) = 0.5 and Text1(20) = 4 give h0 = 0.5 − 4/100 = 0.46 m, the
            ' expression repeated in every limit for section 1-1.
            t2.Text = t2.Text & "Рабочая высота сечения h0 = " & Format(Val(t1(0).Text) - Val(Text1(20).Text) / 100, "0.0##") & "м" & s13
        End If
        ' With Rbt = 100 т/м2 and h0 = 0.46 m the limit is 2.5·100·1·0.46 = 115 т; Q1max = 23 т
        ' passes and then gives fki(4) = 23/115 = 0.2. Val yields 0 for empty or non-numeric
        ' fields, so a blank Rbt or height makes the limit 0 and the ratio a floating-point
        ' Infinity or NaN, with no exception raised.
        If Abs(dq1sl - dq1sp) <= (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(0).Text) - Val(Text1(20).Text) / 100)) Then
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q1max <= 2.5*Rbt*b*h0=" & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(0).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
        Else
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q1max > 2.5*Rbt*b*h0=" & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(0).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
            ' A failing check paints t2 with the OLE colour &HC0C0FF unless it is already
            ' Color.Red, so a Red set elsewhere is kept.
            If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
            ' On later passes with m_q_opt checked, the first failing section ends the method. Later
            ' sections are then not checked and get no new fki ratios, and their ikrr flags keep
            ' their earlier values. On the first pass, or with m_q_opt off, checking carries on and
            ' ratios above 1 are recorded.
            If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
        End If
        'для расчета площади поперечной арматуры сечения 1-1 сначала задаем без учета длины наклонной трещины и заново высчитаем при надобности
        fki(4) = Abs(dq1sl - dq1sp) / (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(0).Text) - Val(Text1(20).Text) / 100))
        'Аналогично расчет ведем на участке длиной С1
        If dqc1 > 0 Then
            ' The dqc1 > 0 guard keeps a zero C out of the divisor. Here the difference is not
            ' wrapped in Abs, so a Q at C larger than Q1max gives a negative q, which takes the
            ' first branch below for any non-negative Rbt. Example: (23 − 20.3)/0.9 = 3.0 т/м.
            qplit = (Abs(dq1sl - dq1sp) - Abs(dqh31)) / dqc1
            If proverka = 1 Then t2.Text = t2.Text & "На участке длиной С1 усредненная распределенная нагрузка:" & s13
            If proverka = 1 Then t2.Text = t2.Text & "q1 = (Q1max-Q3h01)/C1 = " & Format(qplit, "0.0##") & "т/м" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Поверяем условие q1 <= Rbt*1м/6 = " & Format(Val(Text2(25).Text) / 6, "0.0##") & "т/м" & s13
            ' q ≤ Rbt/6 selects the 1.5·Rbt·h0²/C + C·q limit; a larger q selects √(6·Rbt·h0²·q).
            ' With Rbt = 100 the boundary is 16.67 т/м, so q = 3.0 takes this branch.
            If qplit <= Val(Text2(25).Text) / 6 Then
                If proverka = 1 Then t2.Text = t2.Text & "Условие выполняется" & s13
                ' Continuing the example, 1.5·100·0.46²/0.9 + 0.9·3.0 = 35.27 + 2.7 ≈ 37.97 т, so
                ' Q1max = 23 т passes.
                If Abs(dq1sl - dq1sp) <= (1.5 * Val(Text2(25).Text) * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2) / dqc1 + dqc1 * qplit Then
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q1max <= 1.5*Rbt*b*h0^2/C1+C1*q1 = " & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc1 + dqc1 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ' ikrr6 becomes 1 only when a crack-projection check passes; the 2.5·Rbt·b·h0
                    ' check alone never sets it, and with dqc1 ≤ 0 it stays at 0 or its earlier
                    ' value.
                    ikrr6 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q1max > 1.5*Rbt*b*h0^2/C1=" & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc1 + dqc1 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
                End If
                ' The ratio is computed whether or not this check passed, and fki(4) keeps the
                ' larger of the two checks: in the example 23/37.97 ≈ 0.61 replaces 0.2.
                qukr = Abs(dq1sl - dq1sp) / (1.5 * Val(Text2(25).Text) * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc1 + dqc1 * qplit)
                If fki(4) < qukr Then fki(4) = qukr
            Else
                If proverka = 1 Then t2.Text = t2.Text & "Условие не выполняется" & s13
                ' Example with q = 20 т/м, above 16.67: √(6·100·0.46²·20) = √2539.2 ≈ 50.39 т, so
                ' Q1max = 40 т passes with a ratio of about 0.79.
                If Abs(dq1sl - dq1sp) <= Sqrt(6 * Val(Text2(25).Text) * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit) Then
                    If proverka = 1 Then t2.Text = t2.Text & "Q1max <= корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ikrr6 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "Q1max > корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If itr >= 1 And m_q_opt.Checked = True Then Exit Sub
                End If
                ' Because q here exceeds Rbt/6, the radicand is not negative when Rbt is positive,
                ' so Sqrt gives a real value for the ratio.
                qukr = Abs(dq1sl - dq1sp) / Sqrt(6 * Val(Text2(25).Text) * (Val(t1(0).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit)
                If fki(4) < qukr Then fki(4) = qukr
            End If
        End If

        'для плиты Q2 сеч2-2
        If ikrr7 = -1 Then ikrr7 = 0
        ' Section 2-2 uses the height t1(4) and reports the same sequence as 1-1; its results go
        ' to ikrr7 and fki(5).
        If proverka = 1 Then
            t2.Text = t2.Text & "<<< Проверка плиты на Q (сечение 2-2) >>>" & s13
            ' Q2max is the absolute difference of dq2sn and dq2sv, formed the same way as Q1max.
            t2.Text = t2.Text & "Поперечная сила на опоре Q2max = " & Format(Abs(dq2sn - dq2sv), "0.0##") & "т" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии h0 от опоры Qh02-2 = " & Format(Abs(dqh02), "0.0##") & "т" & s13
            If (dqc2 > 0) Then t2.Text = t2.Text & "Длина проекции наклонной трещины C2 = " & Format(dqc2, "0.0##") & "м от сечения 2-2:" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии C2 от опоры Q3h02 = " & Format(Abs(dqh32), "0.0##") & "т" & s13
            t2.Text = t2.Text & "Рабочая высота сечения h0 = " & Format(Val(t1(4).Text) - Val(Text1(20).Text) / 100, "0.0##") & "м" & s13
        End If
        If Abs(dq2sn - dq2sv) <= (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100)) Then
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q2max <= 2.5*Rbt*b*h0 = " & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
        Else
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q2max > 2.5*Rbt*b*h0 = " & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
            If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
            If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
        End If
        ' Unlike fki(4) and fki(6), fki(5) is only ever raised in this method, never assigned
        ' outright, so it ends as the largest of its previous value and every 2-2 and 3-3 ratio
        ' computed here.
        zpolk = Abs(dq2sn - dq2sv) / (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100))
        If fki(5) < zpolk Then fki(5) = zpolk
        'на длине с2
        If dqc2 > 0 Then
            ' Both the forces and their difference go through Abs here, so q is never negative for
            ' 2-2 and 3-3, unlike the signed formulas for 1-1 and 4-4.
            qplit = (Abs(Abs(dq2sn - dq2sv) - Abs(dqh32))) / dqc2
            If proverka = 1 Then t2.Text = t2.Text & "На участке длиной С2 усредненная распределенная нагрузка:" & s13
            If proverka = 1 Then t2.Text = t2.Text & "q1 = |Q2max-Q3h02|/C2 = " & Format(qplit, "0.0##") & "т/м" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Поверяем условие q1 <= Rbt*1м/6 = " & Format(Val(Text2(25).Text) / 6, "0.0##") & "т/м" & s13
            If qplit <= Val(Text2(25).Text) / 6 Then
                If proverka = 1 Then t2.Text = t2.Text & "Условие выполняется" & s13
                If Abs(dq2sn - dq2sv) <= (1.5 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2) / dqc2 + dqc2 * qplit Then
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q2max <= 1.5*Rbt*b*h0^2/C2+C2*q1 = " & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc2 + dqc2 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ikrr7 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q2max > 1.5*Rbt*b*h0^2/C2 = " & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc2 + dqc2 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
                End If
                zpolk = Abs(dq2sn - dq2sv) / (1.5 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc2 + dqc2 * qplit)
                If fki(5) < zpolk Then fki(5) = zpolk
            Else
                If proverka = 1 Then t2.Text = t2.Text & "Условие не выполняется" & s13
                If Abs(dq2sn - dq2sv) <= Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit) Then
                    If proverka = 1 Then t2.Text = t2.Text & "Q2max <= корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ikrr7 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "Q2max > корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
                End If
                zpolk = Abs(dq2sn - dq2sv) / Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit)
                If fki(5) < zpolk Then fki(5) = zpolk
            End If
        End If
        'для плиты Q3 сеч 3-3
        If ikrr8 = -1 Then ikrr8 = 0
        ' Section 3-3 shares the height t1(4) with 2-2 and feeds the same fki(5), but keeps its
        ' own flag ikrr8.
        If proverka = 1 Then
            t2.Text = t2.Text & "<<< Проверка плиты на Q (сечение 3-3) >>>" & s13
            ' Q3max is the single value dq3_3 rather than a difference of two forces.
            t2.Text = t2.Text & "Поперечная сила на опоре Q3max = " & Format(Abs(dq3_3), "0.0##") & "т" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии h0 от опоры Qh03-3 = " & Format(Abs(dqh03), "0.0##") & "т" & s13
            If (dqc3 > 0) Then t2.Text = t2.Text & "Длина проекции наклонной трещины C3 = " & Format(dqc3, "0.0##") & "м от сечения 3-3:" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии C3 от опоры Q3h03 = " & Format(Abs(dqh33), "0.0##") & "т" & s13
            t2.Text = t2.Text & "Рабочая высота сечения h0 = " & Format(Val(t1(4).Text) - Val(Text1(20).Text) / 100, "0.0##") & "м" & s13
        End If
        If Abs(dq3_3) <= (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100)) Then
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q3max <= 2.5*Rbt*b*h0 = " & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
        Else
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q3max > 2.5*Rbt*b*h0 = " & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
            If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
            If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
        End If
        zpolk = Abs(dq3_3) / (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100))
        ' Same rule as for 2-2: a 3-3 ratio lower than the current fki(5) leaves it unchanged.
        If fki(5) < zpolk Then fki(5) = zpolk
        If dqc3 > 0 Then
            qplit = (Abs(Abs(dq3_3) - Abs(dqh33))) / dqc3
            If proverka = 1 Then t2.Text = t2.Text & "На участке длиной С3 усредненная распределенная нагрузка:" & s13
            If proverka = 1 Then t2.Text = t2.Text & "q1 = |Q3max-Q3h03|/C3 = " & Format(qplit, "0.0##") & "т/м" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Поверяем условие q1 <= Rbt*1м/6 = " & Format(Val(Text2(25).Text) / 6, "0.0##") & "т/м" & s13
            If qplit <= Val(Text2(25).Text) / 6 Then
                If proverka = 1 Then t2.Text = t2.Text & "Условие выполняется" & s13
                If Abs(dq3_3) <= (1.5 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2) / dqc3 + dqc3 * qplit Then
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q3max <= 1.5*Rbt*b*h0^2/C3+C3*q1 = " & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc3 + dqc3 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ikrr8 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q3max > 1.5*Rbt*b*h0^2/C3 = " & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc3 + dqc3 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
                End If
                qukr = Abs(dq3_3) / (1.5 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc3 + dqc3 * qplit)
                If fki(5) < qukr Then fki(5) = qukr
            Else
                If proverka = 1 Then t2.Text = t2.Text & "Условие не выполняется" & s13
                If Abs(dq3_3) <= Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit) Then
                    If proverka = 1 Then t2.Text = t2.Text & "Q3max <= корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ikrr8 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "Q3max > корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
                End If
                qukr = Abs(dq3_3) / Sqrt(6 * Val(Text2(25).Text) * (Val(t1(4).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit)
                If fki(5) < qukr Then fki(5) = qukr
            End If
        End If
        'Q4 зуб
        If dq4 < 0.001 Then Exit Sub
        ' Reached only when dq4 is at least 0.001; a smaller value, including any negative one
        ' because the test is on the signed dq4, ends the method first and leaves ikrr9 and fki(6)
        ' as they were.
        If ikrr9 = -1 Then ikrr9 = 0
        If proverka = 1 Then
            t2.Text = t2.Text & "<<< Проверка зуба на Q (сечение 4-4) >>>" & s13
            t2.Text = t2.Text & "Поперечная сила на опоре Q4max = " & Format(Abs(dq4), "0.0##") & "т" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии h0 от опоры Qh04-4 = " & Format(Abs(dqh04), "0.0##") & "т" & s13
            If (dqc4 > 0) Then t2.Text = t2.Text & "Длина проекции наклонной трещины C4 = " & Format(dqc4, "0.0##") & "м от сечения 4-4:" & s13
            t2.Text = t2.Text & "Поперечная сила на расстоянии C4 от опоры Q3h04 = " & Format(Abs(dqh34), "0.0##") & "т" & s13
            ' The tooth uses the height t1(18) with the same Text1(20)/100 deduction as the other
            ' sections.
            t2.Text = t2.Text & "Рабочая высота сечения h0 = " & Format(Val(t1(18).Text) - Val(Text1(20).Text) / 100, "0.0##") & "м" & s13
        End If
        If Abs(dq4) <= (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(18).Text) - Val(Text1(20).Text) / 100)) Then
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q4max <= 2.5*Rbt*b*h0 = " & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(18).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
        Else
            If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q4max > 2.5*Rbt*b*h0 = " & Format(2.5 * Val(Text2(25).Text) * 1 * (Val(t1(18).Text) - Val(Text1(20).Text) / 100), "0.0##") & "т" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
            If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
            If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
        End If
        ' As with fki(4), fki(6) is overwritten from the 2.5·Rbt·b·h0 ratio and afterwards only
        ' raised by the crack-projection checks.
        fki(6) = Abs(dq4) / (2.5 * Val(Text2(25).Text) * 1 * (Val(t1(18).Text) - Val(Text1(20).Text) / 100))
        If dqc4 > 0 Then
            ' As for 1-1, the difference is signed, so a Q at C above Q4max gives a negative q,
            ' which then takes the first branch.
            qplit = (Abs(dq4) - Abs(dqh34)) / dqc4
            If proverka = 1 Then t2.Text = t2.Text & "На участке длиной С4 усредненная распределенная нагрузка:" & s13
            If proverka = 1 Then t2.Text = t2.Text & "q1 = (Q4max-Q3h04)/C4 = " & Format(qplit, "0.0##") & "т/м" & s13
            If proverka = 1 Then t2.Text = t2.Text & "Поверяем условие q1 <= Rbt*1м/6 = " & Format(Val(Text2(25).Text) / 6, "0.0##") & "т/м" & s13
            If qplit <= Val(Text2(25).Text) / 6 Then
                If proverka = 1 Then t2.Text = t2.Text & "Условие выполняется" & s13
                If Abs(dq4) <= (1.5 * Val(Text2(25).Text) * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2) / dqc4 + dqc4 * qplit Then
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q4max <= 1.5*Rbt*b*h0^2/C4+C4*q1 = " & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc4 + dqc4 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ikrr9 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "По формуле 8.57 Q4max > 1.5*Rbt*b*h0^2/C4 = " & Format(1.5 * Val(Text2(25).Text) * 1 * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc4 + dqc4 * qplit, "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
                End If
                ' cnakt is computed even after a failed check when the method did not exit, so
                ' fki(6) can end above 1.
                cnakt = Abs(dq4) / (1.5 * Val(Text2(25).Text) * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2 / dqc4 + dqc4 * qplit)
                If fki(6) < cnakt Then fki(6) = cnakt
            Else
                If proverka = 1 Then t2.Text = t2.Text & "Условие не выполняется" & s13
                If Abs(dq4) <= Sqrt(6 * Val(Text2(25).Text) * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit) Then
                    If proverka = 1 Then t2.Text = t2.Text & "Q4max <= корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка выполняется" & s13 & s13
                    ikrr9 = 1
                Else
                    If proverka = 1 Then t2.Text = t2.Text & "Q4max > корень(6*Rbt*1м*h0^2*q1) = " & Format(Sqrt(6 * Val(Text2(25).Text) * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit), "0.0##") & "т" & s13
                    If proverka = 1 Then t2.Text = t2.Text & "Проверка не выполняется - поперечное армирование по расчету" & s13 & s13
                    If Not t2.BackColor.Equals(Color.Red) Then t2.BackColor = ColorTranslator.FromOle(&HC0C0FF)
                    If (itr >= 1 And m_q_opt.Checked = True) Then Exit Sub
                End If
                cnakt = Abs(dq4) / Sqrt(6 * Val(Text2(25).Text) * (Val(t1(18).Text) - Val(Text1(20).Text) / 100) ^ 2 * qplit)
                If fki(6) < cnakt Then fki(6) = cnakt
            End If
        End If
    End Sub
End Class
