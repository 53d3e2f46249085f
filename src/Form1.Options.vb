Option Strict Off
Option Explicit On
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks that the grid ms1 holds every value raschet reads: R, γI, φI and CI of the soil
    ''' under the base (row 1), the thickness and γ of each layer above a deeper one, and R of each
    ''' deeper layer. An empty cell stops the calculation with a message and iresch = 1.
    ''' </summary>
    Private Sub checkis()
        Dim i, j As Short
        For i = 1 To ms1.Rows - 1
            ms1.Row = i
            For j = 2 To 7
                ms1.Col = j
                If Trim(ms1.Text) = "" And ((i = 1 And j <> 2 And j <> 4) Or (i < ms1.Rows - 1 And (j = 2 Or j = 4)) Or (i > 1 And j = 3)) Then
                    MsgBox("Заполните в таблице грунтовых слоев все данные слоя №" & i & " !", MsgBoxStyle.Critical, "Ошибка")
                    iresch = 1
                    Exit Sub
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' θ0 of the slip plane, from the vertical, for the Coulomb wedge whose coefficient V raschet
    ''' uses (the wedge with the largest thrust):
    ''' tg(θ0 + φ) = tg(φ − E) + √((tg(φ − E) + tg(E + δ))·(tg(φ − E) + ctg(φ − ρ))).
    ''' Example: φ = 30°, E = δ = ρ = 0 gives 30° = 45° − φ/2. dti2 (I) takes φI' and δI, dti22 (II)
    ''' φII' and δII; deegs1 and deegs2 keep them for the drawings.
    ''' </summary>
    Private Sub raschet_ugol_naklona()
        Dim t, dI, dII As Double
        If stgl1.Checked Then dI = dfi2 / 2 : dII = dfi22 / 2
        If stgl2.Checked Then dI = dfi2 : dII = dfi22
        t = Math.Tan(dfi2 - dee)
        dti2 = Math.Atan(t + Math.Sqrt((t + Math.Tan(dee + dI)) * (t + 1 / Math.Tan(dfi2 - dpo)))) - dfi2
        t = Math.Tan(dfi22 - dee)
        dti22 = Math.Atan(t + Math.Sqrt((t + Math.Tan(dee + dII)) * (t + 1 / Math.Tan(dfi22 - dpo)))) - dfi22
        deegs1 = dti2
        deegs2 = dti22
        If itr = 0 And Check1.CheckState = 1 Then
            t2.Text = t2.Text + "Угол наклона плоскости скольжения призмы обрушения к вертикали по I группе ПС:" + s13
            t2.Text = t2.Text + "Э0' = " + Format(dti2 * 180 / 3.141592654, "0.0##") + "градусы" + s13
            t2.Text = t2.Text + "Угол наклона плоскости скольжения призмы обрушения к вертикали по II группе ПС:" + s13
            t2.Text = t2.Text + "Э0'' = " + Format(dti22 * 180 / 3.141592654, "0.0##") + "градусы" + s13
        End If
    End Sub

    ''' <summary>
    ''' Q2 (т/м2) at depth y below the top of the backfill, the load spreading from its strip at
    ''' the slip-plane angle ti on each side, as Yb does: a strip b0 = Text21 of Q2 = t1(6) gives
    ''' Q2·b0/(b0 + 2y·tg ti), so Q2(Ya)·Yb = Q2·b0/(tg θ0 + tg E). The vehicle loads of Combo3 have
    ''' no number in t1(6): their weight also spreads along the wall from the length it stands on
    ''' (АК: two axles of K т over 1.7 м and the lane load 0.1K т/м; НК-80: 80 т over 3.8 м; НГ-60:
    ''' 60 т over 5 м), across b0 (2.5, 3.5 and 3.3 м).
    ''' </summary>
    Private Function q2_y(ByVal y As Double, ByVal ti As Double) As Double
        Dim b As Double = Val(Text21.Text) + 2 * y * Math.Tan(ti)
        If Combo3.SelectedIndex = 1 Then Return (2 * fkk / (1.7 + 2 * y * Math.Tan(ti)) + 0.1 * fkk) / b
        If Combo3.SelectedIndex = 2 Then Return 80 / (3.8 + 2 * y * Math.Tan(ti)) / b
        If Combo3.SelectedIndex = 3 Then Return 60 / (5 + 2 * y * Math.Tan(ti)) / b
        Return Val(t1(6).Text) * Val(Text21.Text) / b
    End Function

    ''' <summary>Q2 where its pressure band starts: dp33q at Ya1 (I), dp33qtr at Ya2 (II, crack).</summary>
    Private Sub pereschet_q2()
        dp33q = q2_y(dya1, dti2)
        dp33qtr = q2_y(dya2, dti22)
        If itr = 0 And Check1.CheckState = 1 Then
            t2.Text = t2.Text + "Интенсивность полезной нагрузки Q2 на глубине Ya1 по I группе ПС:" + s13
            t2.Text = t2.Text + "Q2(ya1) = " + Format(dp33q, "0.0##") + "т/м2" + s13
            t2.Text = t2.Text + "Интенсивность полезной нагрузки Q2 на глубине Ya2 по II группе ПС:" + s13
            t2.Text = t2.Text + "Q2(ya2) = " + Format(dp33qtr, "0.0##") + "т/м2" + s13
        End If
    End Sub

    ''' <summary>
    ''' Q2 resting on the heel: its strip, spread down to the slab top (depth h2) at θ0 as in
    ''' q2_y, cut to the heel 0..B1 from the stem's back face. b4 (drb3_, drb33_) is where it starts,
    ''' b3 (drb3, drb33) its width; Pq2 = Q2(h2)·b3, /Кн for group II, ·t1(24) for the crack check.
    ''' </summary>
    Private Sub vespolsprava()
        Dim h2 As Double = Val(t1(3).Text)
        drb3_ = Math.Max(0, Val(Text20.Text) - h2 * Math.Tan(dti2))
        drb3 = Math.Max(0, Math.Min(Val(t1(7).Text), Val(Text20.Text) + Val(Text21.Text) + h2 * Math.Tan(dti2)) - drb3_)
        drb33_ = Math.Max(0, Val(Text20.Text) - h2 * Math.Tan(dti22))
        drb33 = Math.Max(0, Math.Min(Val(t1(7).Text), Val(Text20.Text) + Val(Text21.Text) + h2 * Math.Tan(dti22)) - drb33_)
        dp33 = q2_y(h2, dti2) * drb3
        dp33r = q2_y(h2, dti22) / Val(m_kf_nagr.Text) * drb33
        dp33tr = dp33r * Val(t1(24).Text)
        If itr = 0 And Check1.CheckState = 1 Then
            t2.Text = t2.Text + "Полезная нагрузка Q2 над плитной частью справа по I группе ПС: b4(I) = " + Format(drb3_, "0.0##") + "м, b3(I) = " + Format(drb3, "0.0##") + "м" + s13
            t2.Text = t2.Text + "Pq2(I) = Q2(h2)*b3(I)*1м = " + Format(dp33, "0.0##") + "т" + s13
            t2.Text = t2.Text + "Полезная нагрузка Q2 над плитной частью справа по II группе ПС: b4(II) = " + Format(drb33_, "0.0##") + "м, b3(II) = " + Format(drb33, "0.0##") + "м" + s13
            t2.Text = t2.Text + "Pq2(II) = Q2(h2)/Кн*b3(II)*1м = " + Format(dp33r, "0.0##") + "т" + s13
        End If
    End Sub

    ''' <summary>
    ''' Force of a side-pressure diagram above depth c: 0 at the top, xa at depth za, then straight
    ''' to xb at depth zb (raschet's diagrams: dry triangle, then the part under the water level).
    ''' m gets its moment about depth c.
    ''' </summary>
    Private Function epura(ByVal za As Double, ByVal xa As Double, ByVal zb As Double, ByVal xb As Double, ByVal c As Double, ByRef m As Double) As Double
        Dim x As Double
        m = 0
        If c <= 0 Then Return 0
        If c <= za Then
            x = xa * c / za
            m = x * c * c / 6
            Return x * c / 2
        End If
        x = xa + (xb - xa) * (c - za) / (zb - za)
        m = xa * za / 2 * (c - za + za / 3) + xa * (c - za) ^ 2 / 2 + (x - xa) * (c - za) ^ 2 / 6
        Return xa * za / 2 + xa * (c - za) + (x - xa) * (c - za) / 2
    End Function

    ''' <summary>
    ''' Section 1-1, the stem at the slab top: raschet's pressure diagrams cut at that level (h2 on
    ''' the right, h1 on the left), the Q2 band above it, the water, and the loads at the stem top
    ''' with the lever H. "sp" is the right (backfill) side, "sl" the left; "r" group II, "tr" the
    ''' crack check (II soil, long-term shares of the loads).
    ''' </summary>
    Private Sub sech_1()
        Dim m, mr, za, xa, xar, l, lr, h0, q1max As Double
        Dim kn As Double = Val(m_kf_nagr.Text)
        ' справа
        If ib_ugv = 0 Then za = d3 + d4 : xa = dx4 : xar = dx4r Else za = Val(tb1.Text) : xa = dx34s : xar = dx34s_
        dq1sp = epura(za, xa, d3 + d4, dx4, d3, m)
        dq1sptr = epura(za, xar, d3 + d4, dx4r, d3, mr)
        ' The Q2 band, from Ya down to Ya + Yb, as far as it reaches above the section.
        l = Math.Max(0, Math.Min(dya1 + dyb1, d3) - dya1)
        lr = Math.Max(0, Math.Min(dya2 + dyb2, d3) - dya2)
        dm1sp = m + dx3 * l * (d3 - dya1 - l / 2) + dbw * (dbw_plecho - d4) + Val(Text4.Text) + Val(Text6.Text) * d1
        dm1spr = mr + dx3r * lr * (d3 - dya2 - lr / 2) + dbw * (dbw_plecho - d4) + (Val(Text4.Text) + Val(Text6.Text) * d1) / kn
        dm1sptr = mr + dx3tr * lr * (d3 - dya2 - lr / 2) + dbw * (dbw_plecho - d4) + (Val(Text4.Text) * Val(Text2(7).Text) + Val(Text6.Text) * d1 * Val(Text2(8).Text)) / kn
        dq1sp = dq1sp + dx3 * l + dbw + Val(Text6.Text)
        dq1sptr = dq1sptr + dx3tr * lr + dbw + Val(Text6.Text) * Val(Text2(8).Text) / kn
        ' слева
        If ib_ugv < 2 Then za = d2 + d4 : xa = dx2 : xar = dx2r Else za = nsverhu1 : xa = dx12s : xar = dx12s_
        dq1sl = epura(za, xa, d2 + d4, dx2, d2, m)
        dq1sltr = epura(za, xar, d2 + d4, dx2r, d2, mr)
        dm1sl = m + dx1 * d2 * d2 / 2 + Val(Text3.Text) + Val(Text5.Text) * d1
        dm1slr = mr + dx1r * d2 * d2 / 2 + (Val(Text3.Text) + Val(Text5.Text) * d1) / kn
        dm1sltr = mr + dx1tr * d2 * d2 / 2 + (Val(Text3.Text) * Val(Text2(9).Text) + Val(Text5.Text) * d1 * Val(Text2(10).Text)) / kn
        dq1sl = dq1sl + dx1 * d2 + Val(Text5.Text)
        dq1sltr = dq1sltr + dx1tr * d2 + Val(Text5.Text) * Val(Text2(10).Text) / kn

        ' Shear at h0 and at 3·h0 from the section, falling off linearly along the stem height H
        ' and not below 0, as for sections 2-2 and 4-4.
        q1max = Math.Abs(dq1sp - dq1sl)
        h0 = d0 - Val(Text1(20).Text) / 100
        dqc1 = 3 * h0
        If dqc1 > d1 Then dqc1 = d1
        dqh01 = q1max - q1max / d1 * h0
        dqh31 = q1max - q1max / d1 * h0 * 3
        If dqh01 < 0 Then dqh01 = 0
        If dqh31 < 0 Then dqh31 = 0
        dm1r = dm1sp
        dm1l = dm1sl
        dq1r = dq1sp
        dq1l = dq1sl
        dm1r_ = dm1spr
        dm1l_ = dm1slr
        If itr = 0 And Check1.CheckState = 1 Then
            t2.Text = t2.Text + "<<< Сечение 1-1 >>>" + s13
            t2.Text = t2.Text + "По I группе ПС (М1-1 справа) = Мп+Qп*H+M(Pb3(I)+Pb4(I)+Pbw) = " + Format(dm1sp, "0.0##") + "тм" + s13
            t2.Text = t2.Text + "По I группе ПС (М1-1 слева) = Мл+Qл*H+M(Pb1(I)+Pb2(I)) = " + Format(dm1sl, "0.0##") + "тм" + s13
            t2.Text = t2.Text + "По II группе ПС (М1-1 справа) = " + Format(dm1spr, "0.0##") + "тм" + s13
            t2.Text = t2.Text + "По II группе ПС (М1-1 слева) = " + Format(dm1slr, "0.0##") + "тм" + s13
            t2.Text = t2.Text + "Результирующий момент в сечении 1-1 по I группе ПС М1-1 = " + Format(Math.Abs(dm1sp - dm1sl), "0.0##") + "тм" + s13
            t2.Text = t2.Text + "Результирующий момент в сечении 1-1 по II группе ПС М1-1 = " + Format(Math.Abs(dm1spr - dm1slr), "0.0##") + "тм" + s13
            t2.Text = t2.Text + "По I группе ПС Q1max = |(Q1-1 справа)-(Q1-1 слева)| = " + Format(q1max, "0.0##") + "т" + s13
            t2.Text = t2.Text + "Рабочая высота сечения h0 = " + Format(h0, "0.0##") + "м" + s13
            t2.Text = t2.Text + "По I группе ПС (Qh01) на расстоянии h0 от сечения 1-1:" + s13
            t2.Text = t2.Text + "Qh01 = Q1max - Q1max/H*h0 = " + Format(dqh01, "0.0##") + "т" + s13
            t2.Text = t2.Text + "По I группе ПС (Qh31) на расстоянии 3*h0 от сечения 1-1:" + s13
            t2.Text = t2.Text + "Qh31 = Q1max - Q1max/H*3*h0 = " + Format(dqh31, "0.0##") + "т" + s13 + s13
        End If
    End Sub

    ''' <summary>
    ''' The report's input-data header; dyndyc sets s90, s91 and s92 (γc, γn, seismicity) just
    ''' before it. Figures 1 and 2 are captioned here; raschet captions 3 and 4, proverka_naQ 5.
    ''' </summary>
    Private Sub txtx()
        Dim i As Short
        t2.Text = "{Расчет уголковой подпорной стены согласно требований СП381.1325800.2018 ""СООРУЖЕНИЯ ПОДПОРНЫЕ""" & s13 & "и СП43.13330.2012 СООРУЖЕНИЯ ПРОМЫШЛЕННЫХ ПРЕДПРИЯТИЙ.}" & s13 & s13
        t2.Text = t2.Text & "Исходные данные :" & s13 & s13
        t2.Text = t2.Text & s90 & s13 & s91 & s13 & s92 & s13
        If ib_ugv = 0 Then
            t2.Text = t2.Text & "Грунтовые воды отсутствуют" & s13
        Else
            t2.Text = t2.Text & "Уровень грунтовых вод расположен от верха засыпки на глубине Hw = " & Format(Val(tb1.Text), "0.0##") & "м, YsbI' = " & Format(Val(tb2.Text), "0.0##") & "т/м3, YsbII' = " & Format(Val(tb3.Text), "0.0##") & "т/м3" & s13
        End If
        If Check3.CheckState = 1 Then
            t2.Text = t2.Text & "Угол наклона поверхности засыпки р,градус: " & t1(29).Text & s13
        Else
            t2.Text = t2.Text & "Угол наклона поверхности засыпки р,градус: 0" & s13
        End If
        t2.Text = t2.Text & "Толщина стены b = " & Format(Val(t1(0).Text), "0.0##") & "м, высота стены H = " & Format(Val(t1(1).Text), "0.0##") & "м, толщина плиты h = " & Format(Val(t1(4).Text), "0.0##") & "м" & s13
        t2.Text = t2.Text & "Ширина подошвы B = " & Format(Val(t1(8).Text), "0.0##") & "м, вылет плиты справа B1 = " & Format(Val(t1(7).Text), "0.0##") & "м" & s13
        t2.Text = t2.Text & "Высота грунта слева h1 = " & Format(Val(t1(2).Text), "0.0##") & "м, справа h2 = " & Format(Val(t1(3).Text), "0.0##") & "м" & s13
        If Check2.CheckState = 1 And Val(t1(20).Text) > 0 Then t2.Text = t2.Text & "Угол наклона подошвы a = " & Format(Val(t1(20).Text), "0.0##") & "градусы, толщина зуба = " & Format(Val(t1(18).Text), "0.0##") & "м" & s13
        If Check2.CheckState <> 1 Then t2.Text = t2.Text & "Зуб: привязка bz1 = " & Format(Val(t1(17).Text), "0.0##") & "м, толщина = " & Format(Val(t1(18).Text), "0.0##") & "м, высота hz = " & Format(Val(t1(19).Text), "0.0##") & "м" & s13
        t2.Text = t2.Text & "Полезная слева (Q1), т/м2: " & Format(Val(t1(5).Text), "0.0##") & s13
        If Val(t1(6).Text) <> 0 Then
            t2.Text = t2.Text & "Полезная справа (Q2), т/м2: " & Format(Val(t1(6).Text), "0.0##") & s13
        Else
            t2.Text = t2.Text & "Полезная справа (Q2): " & t1(6).Text & s13
        End If
        If Check3.CheckState <> 1 Then t2.Text = t2.Text & "Привязка нагрузки Q2 к стене а = " & Format(Val(Text20.Text), "0.0##") & "м, ширина нагрузки Q2 b0 = " & Format(Val(Text21.Text), "0.0##") & "м" & s13
        t2.Text = t2.Text & "Pв = " & Format(Val(Text2(0).Text), "0.0##") & "т, Мл = " & Format(Val(Text3.Text), "0.0##") & "тм, Мп = " & Format(Val(Text4.Text), "0.0##") & "тм, Qл = " & Format(Val(Text5.Text), "0.0##") & "т, Qп = " & Format(Val(Text6.Text), "0.0##") & "т" & s13
        t2.Text = t2.Text & "Засыпка: YI' = " & Format(Val(t1(25).Text), "0.0##") & "т/м3, YII' = " & Format(Val(t1(9).Text), "0.0##") & "т/м3, фI' = " & Format(Val(t1(11).Text), "0.0##") & ", фII' = " & Format(Val(t1(26).Text), "0.0##") & "градусы, CI' = " & Format(Val(t1(28).Text), "0.0##") & ", CII' = " & Format(Val(t1(27).Text), "0.0##") & "т/м2" & s13
        If m_trenie.Enabled Then t2.Text = t2.Text & "Коэффициент трения подошвы по грунту = " & Format(Val(t1(12).Text), "0.0##") & s13
        t2.Text = t2.Text & "Объемный вес бетона " & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3, Кн = " & Format(Val(m_kf_nagr.Text), "0.0##") & s13
        t2.Text = t2.Text & "Грунтовые слои от подошвы стены:" & s13
        For i = 1 To ms1.Rows - 1
            ms1.Row = i
            ms1.Col = 1
            t2.Text = t2.Text & "№" & i & " " & ms1.Text
            ms1.Col = 2
            t2.Text = t2.Text & ": толщина " & ms1.Text & "м"
            ms1.Col = 3
            t2.Text = t2.Text & ", R = " & ms1.Text & "т/м2"
            ms1.Col = 4
            t2.Text = t2.Text & ", Y = " & ms1.Text & "т/м3"
            ms1.Col = 5
            t2.Text = t2.Text & ", YI = " & ms1.Text & "т/м3"
            ms1.Col = 6
            t2.Text = t2.Text & ", фI = " & ms1.Text & "градусы"
            ms1.Col = 7
            t2.Text = t2.Text & ", CI = " & ms1.Text & "т/м2" & s13
        Next i
        t2.Text = t2.Text & s13 & "Рис.1 Обозначения размеров и нагрузок" & s13 & s13
        t2.Text = t2.Text & "Рис.2 Расчетная схема стены" & s13 & s13
        t2.Text = t2.Text & "*** Расчет ***" & s13 & s13
    End Sub

    ''' <summary>Shows the utilisation factors fki(0..8) in Text22, coloured as the reinforcement
    ''' results are (Timer1_Tick): lime up to 0.9, yellow above, red from 1 or below 0.</summary>
    Private Sub fki_make()
        Dim i As Short
        For i = 0 To 8
            Text22(i).Text = Format(fki(i), "0.0##")
            If fki(i) <= 0.9 Then Text22(i).BackColor = System.Drawing.Color.Lime
            If fki(i) > 0.9 Then Text22(i).BackColor = System.Drawing.Color.Yellow
            If fki(i) >= 1 Or fki(i) < 0 Then Text22(i).BackColor = System.Drawing.Color.Red
        Next i
    End Sub

    ''' <summary>
    ''' Q2's load type (twin: grunt's Combo3, here in metres): 0, 2 and 3 fix b0 (Text21) and Q2
    ''' (t1(6)), 1 asks for K of the АК load (fkk), 4 is the user's own load. Inert while a file is
    ''' read (FreeFile() > 1) and on the nested call that bcmb3 marks.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
        If Not IsInitializing Then Exit Sub
        If FreeFile() > 1 Or bcmb3 Then
            bcmb3 = False
            Exit Sub
        End If
        If Check3.Checked = True Then Combo3.SelectedIndex = 4
        If Combo3.SelectedIndex = 0 Then
            Text21.ReadOnly = True
            t1(6).ReadOnly = True
            Text21.Text = "2.7"
            t1(6).Text = "8.94"
        End If
        If Combo3.SelectedIndex = 1 Then
            Text21.ReadOnly = True
            t1(6).ReadOnly = True
            Text21.Text = "2.5"
            Dim S_Res_Kdn As String
            S_Res_Kdn = InputBox("Задайте значение коэффициента К. Согласно пособия по проектированию подпорных стен К=11 для основных магистральных дорог, К=8 для внутренних хозяйственных дорог", "Коэффициент К", "", -1, -1)
            If S_Res_Kdn = "" Then Exit Sub
            ' Val reads only "." as the decimal mark; Format may write a comma again.
            S_Res_Kdn = Replace(Format(Val(Replace(S_Res_Kdn, ",", ".")), "0.0##"), ",", ".")
            fkk = Val(S_Res_Kdn)
            t1(6).Text = "АК" & " K=" & S_Res_Kdn
            ' Replacing Items(1) may raise this event again (Windows does, Mono does not); bcmb3
            ' makes that call return and is cleared after it either way.
            bcmb3 = True
            Combo3.Items(1) = t1(6).Text
            bcmb3 = False
        End If
        If Combo3.SelectedIndex = 2 Then
            Text21.ReadOnly = True
            t1(6).ReadOnly = True
            Text21.Text = "3.5"
            t1(6).Text = "НК-80"
        End If
        If Combo3.SelectedIndex = 3 Then
            Text21.ReadOnly = True
            t1(6).ReadOnly = True
            Text21.Text = "3.3"
            t1(6).Text = "НГ-60"
        End If
        If Combo3.SelectedIndex = 4 Then
            Text21.ReadOnly = False
            t1(6).ReadOnly = False
            t1(6).Text = ""
            ' Check3 selects 4 before it keeps Text21 in stext21, so b0 is cleared only without it.
            If Not Check3.Checked Then Text21.Text = ""
        End If
    End Sub

    ''' <summary>Combo4 and Combo5 stay equal while the stem carries Pв (Text2(0); its handler
    ''' copies Combo5 into Combo4).</summary>
    Private Sub Combo4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo4.SelectedIndexChanged
        If Not IsInitializing Then Exit Sub
        If Val(Text2(0).Text) <> 0 Then Combo5.SelectedIndex = Combo4.SelectedIndex
    End Sub

    Private Sub Combo5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.SelectedIndexChanged
        If Not IsInitializing Then Exit Sub
        If Val(Text2(0).Text) <> 0 Then Combo4.SelectedIndex = Combo5.SelectedIndex
    End Sub

    ''' <summary>Combo6 (Rs,ser) mirrors back into Combo2 (Rs), as Combo2 does into Combo6.</summary>
    Private Sub Combo6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.SelectedIndexChanged
        If Not IsInitializing Then Exit Sub
        Combo2.SelectedIndex = Combo6.SelectedIndex
    End Sub

    ''' <summary>Seismicity sem(1..4): one of four, read by dyndyc.</summary>
    Private Sub sem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sem.Click
        Dim Index As Short = sem.GetIndex(eventSender)
        Dim i As Short
        For i = 1 To 4
            sem(i).Checked = (i = Index)
        Next i
    End Sub

    ''' <summary>
    ''' Sliding method, one of two. The friction coefficient t1(12) is shown and used (m_trenie
    ''' enabled) with lin1, or on rock (m_yc4-6), as the yybb handlers do.
    ''' </summary>
    Public Sub lin1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lin1.Click
        lin1.Checked = True
        lin2.Checked = False
        Label6.Item(1).Visible = True
        t1(12).Visible = True
        Check2.Enabled = True
        m_trenie.Enabled = True
    End Sub

    Public Sub lin2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lin2.Click
        lin2.Checked = True
        lin1.Checked = False
        If Not (m_yc4.Checked Or m_yc5.Checked Or m_yc6.Checked) Then
            Label6.Item(1).Visible = False
            t1(12).Visible = False
            m_trenie.Enabled = False
        End If
    End Sub

    ''' <summary>γn, one of three: m_yn12, m_yn115, m_yn11 stand for m_geotegh3, m_geotegh2,
    ''' m_geotegh1, as o_Click maps them.</summary>
    Public Sub m_yn12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yn12.Click
        m_yn12.Checked = True
        m_yn115.Checked = False
        m_yn11.Checked = False
        m_geotegh3_Click(eventSender, eventArgs)
    End Sub

    Public Sub m_yn115_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yn115.Click
        m_yn115.Checked = True
        m_yn12.Checked = False
        m_yn11.Checked = False
        m_geotegh2_Click(eventSender, eventArgs)
    End Sub

    Public Sub m_yn11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yn11.Click
        m_yn11.Checked = True
        m_yn12.Checked = False
        m_yn115.Checked = False
        m_geotegh1_Click(eventSender, eventArgs)
    End Sub

    Public Sub m_q_opt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_q_opt.Click
        m_q_opt.Checked = Not m_q_opt.Checked
    End Sub

    Public Sub m_otpor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_otpor.Click
        m_otpor.Checked = Not m_otpor.Checked
    End Sub

    Public Sub kprklkf1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles kprklkf1.Click
        kprklkf1.Checked = Not kprklkf1.Checked
    End Sub

    ''' <summary>
    ''' Friction presets of the base: the value follows "=" in the item's caption (m_f03: "f = 0.3");
    ''' like m_f03_Click the value goes into t1(12) first (its handler clears the group), then the
    ''' item is checked.
    ''' </summary>
    Public Sub m_f025_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_f025.Click, m_f04.Click, m_f035.Click, m_f05.Click, m_f045.Click, m_f06.Click, m_f055.Click, m_f075.Click, m_f065.Click, m_f07.Click, m_fi1.Click
        Dim m As System.Windows.Forms.ToolStripMenuItem
        ' m_fi1 ("f - другое значение") leaves the value to be typed into t1(12).
        If eventSender Is m_fi1 Then t1(12).Focus() Else t1(12).Text = Replace(CStr(Val(Mid(eventSender.Text, InStr(eventSender.Text, "=") + 1))), ",", ".")
        For Each m In New System.Windows.Forms.ToolStripMenuItem() {m_f03, m_f025, m_f04, m_f035, m_f05, m_f045, m_f06, m_f055, m_f075, m_f065, m_f07, m_fi1}
            m.Checked = m Is eventSender
        Next m
        sys9 = sys8
    End Sub

    ''' <summary>Value items (twins in grunt.ResultsAndCatalogue.vb): an input box, the number
    ''' leading the caption, where raschet and the 1.rms file read it with Val.</summary>
    Private Sub m_shirina_nepr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_shirina_nepr.Click
        Dim s As String, k As Short
        s = InputBox("Введите значение МАХ допустимой ширины непродолжительного раскрытия трещины, мм", "Трещины", "")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        s = Format(Val(s), "0.0#")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        If s = "" Or Val(s) = 0 Then Exit Sub
        Me.m_shirina_nepr.Text = s & " (мм) - Допустимая ширина непродолжительного раскрытия"
    End Sub

    Private Sub m_shirina_prod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_shirina_prod.Click
        Dim s As String, k As Short
        s = InputBox("Введите значение МАХ допустимой ширины продолжительного раскрытия трещины, мм", "Трещины", "")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        s = Format(Val(s), "0.0#")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        If s = "" Or Val(s) = 0 Then Exit Sub
        Me.m_shirina_prod.Text = s & " (мм) - Допустимая ширина продолжительного раскрытия"
    End Sub

    Private Sub m_kf_nagr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_kf_nagr.Click
        Dim s As String, k As Short
        s = InputBox("Введите значение коэффициента привидения расчетных нагрузок к нормативным (>=1)", "Трещины", "")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        s = Format(Val(s), "0.0######")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        If s = "" Or Val(s) < 1 Then Exit Sub
        Me.m_kf_nagr.Text = s & " - Коэффициент привидения расчетных нагрузок к нормативным"
        If Val(Me.m_kf_nagr.Text) > 1.4 Then MsgBox("Внимание! Вы задали очень большой коэффициент! Обычно он имеет значение от 1 до 1.4", MsgBoxStyle.Exclamation, "Коэффициент")
    End Sub

    Private Sub m_ves_betona_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_ves_betona.Click
        Dim s As String, k As Short
        s = InputBox("Введите значение объемного веса бетона, т/м3", "Бетон", "")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        s = Format(Val(s), "0.0##")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        If s = "" Or Val(s) = 0 Then Exit Sub
        Me.m_ves_betona.Text = s & " - Удельный вес бетона, т/м3"
    End Sub

    ''' <summary>Design code of the reinforcement: only СП63 can be calculated now (o_Click
    ''' switches СП52 files to it with the same message).</summary>
    Public Sub m_sp1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_sp1.Click
        m_sp1.Checked = True
        m_sp2.Checked = False
    End Sub

    Public Sub m_sp2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_sp2.Click
        MsgBox("В текущей версии возможен расчет только по СП63.")
        m_sp1_Click(eventSender, eventArgs)
    End Sub

    Public Sub m_spravka_ml_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_spravka_ml.Click
        MsgBox("Проверка устойчивости против опрокидывания выполняется дважды: с полезной нагрузкой Q2 и без нее. При включенной настройке вторая проверка выполняется также без внешних нагрузок Мл, Мп, Qл и Qп, приложенных к верху стены.", MsgBoxStyle.Information, "Справка")
    End Sub
End Class
