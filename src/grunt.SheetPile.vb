Partial Class grunt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sheet-pile (cantilever) calculation. Form1's raschet, run in its supports mode
    ''' (i_krepy = 3), gives for each layer below the excavation the passive ordinate derr_grunt and
    ''' the surcharge band (Ya, Yb, its pressure); Form1's own inputs are saved before and restored
    ''' after (i_krepy = 1 and 2). The statics are then done here by the method of the codes cited in
    ''' the report: the active pressure of the layers (formula 4 with E = 0), the wall turns about a
    ''' point O below the excavation where the bending moment from the top returns to zero (the
    ''' equilibrium of active and passive pressure), and the embedment is that depth plus 20 % for the
    ''' counter-pressure below O. b_kr is cleared first and set on failure.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        Dim n, j As Integer
        Dim hk, ztot, z, zt As Double
        s13 = vbCrLf
        b_kr = False

        n = dgv1.RowCount
        hk = Val(TextBox1.Text) / 1000
        If n < 1 Then
            MsgBox("Не заданы слои грунта.", MsgBoxStyle.Exclamation, "Расчет заделки") : b_kr = True : Exit Sub
        End If
        If hk <= 0 Then
            MsgBox("Не задана глубина котлована H.", MsgBoxStyle.Exclamation, "Расчет заделки") : b_kr = True : Exit Sub
        End If
        If CheckBox4.Checked And Val(TextBox2.Text) <= 0 Then
            MsgBox("Не задан уровень грунтовых вод Hw.", MsgBoxStyle.Exclamation, "Расчет заделки") : b_kr = True : Exit Sub
        End If
        If CheckBox1.Checked And Val(TextBox3.Text) <= 0 Then
            MsgBox("Не задана глубина заделки.", MsgBoxStyle.Exclamation, "Расчет заделки") : b_kr = True : Exit Sub
        End If

        ' Columns: 1 thickness (mm), 2/3 unit weight I/II (т/м3), 4/5 cohesion I/II (т/м2), 6/7 ФI/ФII.
        Dim th(n - 1), gi(n - 1), gii(n - 1), ci(n - 1), cii(n - 1), fi(n - 1), fii(n - 1), zb(n - 1), pp(n - 1) As Double
        For j = 0 To n - 1
            th(j) = Val(cell(1, j)) / 1000
            gi(j) = Val(cell(2, j)) : gii(j) = Val(cell(3, j))
            ci(j) = Val(cell(4, j)) : cii(j) = Val(cell(5, j))
            fi(j) = Val(cell(6, j)) : fii(j) = Val(cell(7, j))
            If th(j) <= 0 Or gi(j) <= 0 Or gii(j) <= 0 Or ci(j) < 0 Or cii(j) < 0 Or fi(j) <= 0 Or fii(j) <= 0 Or fi(j) >= 90 Or fii(j) >= 90 Then
                MsgBox("Проверьте характеристики грунта в строке " & (j + 1) & " таблицы.", MsgBoxStyle.Exclamation, "Расчет заделки") : b_kr = True : Exit Sub
            End If
            ztot = ztot + th(j)
            zb(j) = ztot
        Next j
        If ztot <= hk Then
            MsgBox("Суммарная мощность слоев должна быть больше глубины котлована.", MsgBoxStyle.Exclamation, "Расчет заделки") : b_kr = True : Exit Sub
        End If

        ' Form1's inputs are kept in kr$$$.temp while Form1 is used for the passive pressure.
        krepy(1)
        ' Form1's detailed report (Check1, not in the file) is not wanted in these passes; Form1's
        ' result pane t2, which raschet rewrites, is put back after.
        Dim ch1 As Boolean = Form1.Check1.Checked
        Dim st2 As String = Form1.t2.Text, ct2 As System.Drawing.Color = Form1.t2.BackColor
        With Form1
            .Check1.Checked = False
            .stgl.Checked = stgl_.Checked : .stgl1.Checked = stgl1_.Checked : .stgl2.Checked = False
            ' Seismicity (dak) reduces the passive pressure by (1 − dak).
            .sem(1).Checked = _sem1.Checked : .sem(2).Checked = _sem2.Checked : .sem(3).Checked = _sem3.Checked : .sem(4).Checked = _sem4.Checked
            ' Passive resistance by the Руководство method on a flat base (Check2 with no angle):
            ' only then does raschet give derr_grunt.
            .lin1.Checked = False : .lin2.Checked = True : .m_otpor.Checked = True
            .Check2.Checked = True : .t1(20).Text = "0"
            ' The backfill is the top layer; its slope and the surcharge Q2 are grunt's (mm to m).
            .Check3.Checked = Check3.Checked
            ' Form1's Combo3 handler is inert while a file is open (as when a project is read), so
            ' the load type is copied without asking K again; K itself is grunt's fkk_.
            FileOpen(1, stempdir_ & "kr$$$.temp", OpenMode.Input)
            .Combo3.SelectedIndex = Combo3.SelectedIndex
            FileClose(1)
            fkk = fkk_
            .t1(29).Text = _t1_29.Text
            .t1(6).Text = _t1_6.Text
            .t1(24).Text = _t1_24.Text
            .Text20.Text = Str(Val(Text20.Text) / 1000)
            .Text21.Text = Str(Val(Text21.Text) / 1000)
            .t1(25).Text = Str(gi(0)) : .t1(9).Text = Str(gii(0))
            .t1(11).Text = Str(fi(0)) : .t1(26).Text = Str(fii(0))
            .t1(28).Text = Str(ci(0)) : .t1(27).Text = Str(cii(0))
            ' The retained height h2 is H; the front soil h1 is 0, so the passive height hr = h1 + h
            ' is the slab thickness h, set per layer below. Water is taken here, not in Form1.
            .t1(3).Text = Str(hk) : .t1(2).Text = "0" : .t1(1).Text = Str(hk)
            ' A plain wall that passes proverka: b = 0.5, B1 = 1, B = 2 м, a = 5 см, f = 0.5.
            .t1(0).Text = "0.5" : .t1(7).Text = "1" : .t1(8).Text = "2" : .Text1(20).Text = "5" : .t1(12).Text = "0.5"
            .tb1.Text = "1000"
            ' One soil under the base: the layer whose passive pressure is wanted (row 1 of ms1).
            .t1(10).Text = "1" : .ms1.Rows = 2
        End With
        ' For each layer reaching below the excavation, raschet gives derr_grunt = 2·Er/hr: the
        ' ordinate at the layer's bottom of a passive triangle from the excavation bottom.
        For j = 0 To n - 1
            If zb(j) > hk And Not b_kr Then
                With Form1
                    .ms1.Row = 1
                    ' R is not used for the passive pressure, but checkis asks for it.
                    .ms1.Col = 3 : If Trim(.ms1.Text) = "" Then .ms1.Text = "100"
                    .ms1.Col = 4 : .ms1.Text = Str(gii(j))
                    .ms1.Col = 5 : .ms1.Text = Str(gi(j))
                    .ms1.Col = 6 : .ms1.Text = Str(fi(j))
                    .ms1.Col = 7 : .ms1.Text = Str(ci(j))
                    .t1(4).Text = Str(zb(j) - hk)
                End With
                b_err = False
                derr_grunt = 0
                krepy(3)
                pp(j) = derr_grunt
                ' A refused input (proverka, checkis) leaves no positive ordinate.
                If b_err Or Not (pp(j) > 0) Or Double.IsInfinity(pp(j)) Then b_kr = True
            End If
        Next j
        dyas_kr = dyas : dyas_kr_ = dyas_ : dybs_kr = dybs : dybs_kr_ = dybs_
        Dim q1 As Double = dx3s, q2 As Double = dx3s_
        krepy(2)
        Form1.Check1.Checked = ch1 : Form1.t2.Text = st2 : Form1.t2.BackColor = ct2
        If b_kr Then
            MsgBox("Не выполнен расчет пассивного давления грунта.", MsgBoxStyle.Exclamation, "Расчет заделки") : Exit Sub
        End If

        ' Active pressure of each layer (formula 4 with E = 0): λ = [cos φ/(1 + √(sin(φ+δ)·sin(φ−p)/
        ' (cos δ·cos p)))]², σa = σz·λ − c·2√λ, not below 0.
        Dim la(n - 1), la_(n - 1), s1, s2, k As Double
        Dim pa1(n - 1), pa2(n - 1), pz1(n - 1), pz2(n - 1) As Double
        Dim po As Double = 0
        If Check3.Checked Then po = Val(_t1_29.Text) * Math.PI / 180
        For j = 0 To n - 1
            la(j) = lambda(fi(j), po) : la_(j) = lambda(fii(j), po)
            pa1(j) = Math.Max(0, s1 * la(j) - 2 * ci(j) * Math.Sqrt(la(j)))
            pa2(j) = Math.Max(0, s2 * la_(j) - 2 * cii(j) * Math.Sqrt(la_(j)))
            s1 = s1 + gi(j) * th(j) : s2 = s2 + gii(j) * th(j)
            pz1(j) = Math.Max(0, s1 * la(j) - 2 * ci(j) * Math.Sqrt(la(j)))
            pz2(j) = Math.Max(0, s2 * la_(j) - 2 * cii(j) * Math.Sqrt(la_(j)))
        Next j
        k = Val(m_kf_nagr.Text)

        ' Shear and moment from the top down in 1 mm steps (pressure at mid-step, moment by the
        ' trapezoid rule); O is where the moment returns to 0, found between two steps.
        Dim dz As Double = 0.001
        Dim q, m, m0, q0, mmax, qmax, z0 As Double
        Dim qq, mm, mmax_ As Double
        z0 = -1
        For z = dz To ztot Step dz
            j = 0
            Do While zb(j) < z - dz / 2 And j < n - 1
                j = j + 1
            Loop
            zt = zb(j) - th(j)
            q0 = q : m0 = m
            q = q + (davl(z - dz / 2, zt, th(j), pa1(j), pz1(j), q1, dyas_kr, dybs_kr, hk) - ppas(z - dz / 2, hk, zb(j), pp(j))) * dz
            m = m + (q0 + q) / 2 * dz
            If Math.Abs(q) > qmax Then qmax = Math.Abs(q)
            If m > mmax Then mmax = m
            q0 = qq
            qq = qq + (davl(z - dz / 2, zt, th(j), pa2(j), pz2(j), q2, dyas_kr_, dybs_kr_, hk) - ppas(z - dz / 2, hk, zb(j), pp(j)) / k) * dz
            mm = mm + (q0 + qq) / 2 * dz
            If mm > mmax_ Then mmax_ = mm
            If z > hk And m <= 0 And m0 > 0 Then z0 = z - dz * m / (m - m0) - hk : Exit For
        Next z
        If z0 < 0 Then
            MsgBox("Недостаточная мощность слоев: точка поворота крепи ниже подошвы нижнего слоя. Увеличьте мощность нижнего слоя.", MsgBoxStyle.Exclamation, "Расчет заделки")
            b_kr = True : Exit Sub
        End If

        ihz_public = CInt(z0 * 1000)
        ihz_public_ = CInt(z0 * 200)
        tok = ihz_public
        nmspr = mmax : nmspr_ = mmax_ : nqspr = qmax
        For j = 0 To n - 1
            If zb(j) > hk Then dgv1.Item(8, j).Value = fm(pp(j)) Else dgv1.Item(8, j).Value = "0"
            dgv1.Item(9, j).Value = fm(pa1(j)) & "/" & fm(pz1(j))
            dgv1.Item(10, j).Value = fm(pa2(j)) & "/" & fm(pz2(j))
        Next j
        ib_ugv = 0
        If CheckBox4.Checked Then ib_ugv = 2
        If CheckBox4.Checked And Val(TextBox2.Text) < Val(TextBox1.Text) Then ib_ugv = 1

        TextBox5.Text = Format(ihz_public + ihz_public_, "0")
        If CheckBox1.Checked Then
            If Val(TextBox3.Text) >= ihz_public + ihz_public_ Then
                TextBox4.Text = "Обеспечена"
                TextBox4.BackColor = System.Drawing.Color.LightGreen
            Else
                TextBox4.Text = "Не обеспечена"
                TextBox4.BackColor = System.Drawing.Color.Red
            End If
        End If
        Label11.Text = "f0 = " & Format(tok, "0") & " мм,  hz = " & TextBox5.Text & " мм"
        Label12.Text = "M1 = " & Format(nmspr, "0.0##") & " тм,  M2 = " & Format(nmspr_, "0.0##") & " тм,  Q1 = " & Format(nqspr, "0.0##") & " т"
        Label15.Text = "M1 = " & Format(nmspr, "0.0##") & " тм на 1 м.п."
        Label16.Text = "Q1 = " & Format(nqspr, "0.0##") & " т на 1 м.п."

        If CheckBox2.Checked And Not b_st Then txtx()
    End Sub

    ''' <summary>Runs one of Form1's deferred actions (1 save, 2 restore, 3 raschet) and waits for it.</summary>
    Private Sub krepy(ByVal i As Short)
        ' Form1 is disabled while grunt shows (m_krep_Click), and through a disabled form every
        ' control reads as disabled: the action runs with Form1 enabled, so the save keeps the
        ' controls' own Enabled.
        Dim en As Boolean = Form1.Enabled
        Form1.Enabled = True
        i_krepy = i
        Form1.Timer14.Enabled = True
        Do While i_krepy <> 0
            Application.DoEvents()
        Loop
        Form1.Enabled = en
    End Sub

    Private Function cell(ByVal c As Integer, ByVal r As Integer) As String
        If dgv1.Item(c, r).Value Is Nothing Then Return ""
        Return Replace(dgv1.Item(c, r).Value.ToString, ",", ".")
    End Function

    Private Function fm(ByVal x As Double) As String
        Return Replace(Format(x, "0.0#"), ",", ".")
    End Function

    ''' <summary>Active pressure coefficient, formula 4 with E = 0; δ is 0 or φ/2 by the wall menu.</summary>
    Private Function lambda(ByVal f As Double, ByVal po As Double) As Double
        Dim d As Double = 0
        f = f * Math.PI / 180
        If stgl1_.Checked Then d = f / 2
        Return (Math.Cos(f) / (1 + Math.Sqrt(Math.Max(0, Math.Sin(f + d) * Math.Sin(f - po) / Math.Cos(d) / Math.Cos(po))))) ^ 2
    End Function

    ''' <summary>Active load at depth z (m): the layer's soil pressure, the Q2 band Ya..Ya+Yb (mm)
    ''' and the water (1 т/м3) from Hw down, constant below the excavation.</summary>
    Private Function davl(ByVal z As Double, ByVal zt As Double, ByVal t As Double, ByVal pa As Double, ByVal pb As Double,
                          ByVal q As Double, ByVal ya As Double, ByVal yb As Double, ByVal hk As Double) As Double
        Dim p As Double = pa + (pb - pa) * (z - zt) / t
        If z >= ya / 1000 And z <= (ya + yb) / 1000 Then p = p + q
        If CheckBox4.Checked Then p = p + Math.Max(0, Math.Min(z, hk) - Val(TextBox2.Text) / 1000)
        Return p
    End Function

    ''' <summary>Passive pressure at depth z (m): the layer's triangle from the excavation bottom.</summary>
    Private Function ppas(ByVal z As Double, ByVal hk As Double, ByVal zb As Double, ByVal pp As Double) As Double
        If z <= hk Then Return 0
        Return pp * (z - hk) / (zb - hk)
    End Function
End Class
