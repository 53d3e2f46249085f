Imports wall

''' <summary>
''' The wall calculation (Command3) as a user runs it: the wall entered in Form1's boxes, grid and
''' menus, then "Расчет".
''' </summary>
Public Class CalcTests
    ''' <summary>
    ''' Opens Form1 as the program does and waits for the countdown to unlock it and for the licence
    ''' check to end (dsys77) with its demo message (Timer3) shown and answered, so that the message
    ''' does not pop up over a box of the test.
    ''' </summary>
    Friend Shared Function Ready() As Form1
        Dim f = wall.My.MyProject.Forms.Form1
        f.Show()
        Assert.True(UI.PumpUntil(Function() f.Frame1.Enabled AndAlso f.m_raschet.Visible AndAlso Module1.dsys77 = 4 AndAlso Not f.Timer3.Enabled, 15))
        Return f
    End Function

    ''' <summary>The test wall: a 0.3 m stem 2.5 m high, base 2.1 m (the demo limit) 0.4 m thick,
    ''' heel 1.3 m, backfill h2 = 2.5 m (φI' 28°) with Q2 = 1 т/м2 from 0.5 m over 3 m, loam under
    ''' the base (φI 28°, cI 1.5); no water, no tooth; Кн 1.2 entered in its input box.</summary>
    Friend Shared Sub EnterWall(ByVal f As Form1)
        Dim v() As String = {"0.3", "2.5", "0.6", "2.5", "0.4", "0", "", "1.3", "2.1", "1.8", "1", "28", "0.4", "0", "0", "0", "0", "0", "0", "0", "0", "0.9", "10", "1", "1", "1.9", "30", "0", "0", "0"}
        Dim i As Integer
        f.Check2.Checked = True
        f.Check3.Checked = False
        f.Combo3.SelectedIndex = 4
        For i = 0 To 29
            f.t1(i).Text = v(i)
        Next
        f.t1(6).Text = "1"
        f.Text20.Text = "0.5"
        f.Text21.Text = "3"
        f.Text2(0).Text = "0"
        For i = 6 To 10
            f.Text2(i).Text = "1"
        Next
        f.Text2(24).Text = "1478"
        f.Text2(25).Text = "107"
        f.Text1(20).Text = "4"
        f.Text3.Text = "0" : f.Text4.Text = "0" : f.Text5.Text = "0" : f.Text6.Text = "0"
        f.tb1.Text = "10" : f.tb2.Text = "1" : f.tb3.Text = "1"
        Dim row() As String = {"1", "Суглинок", "5", "25", "1.8", "1.9", "28", "1.5"}
        f.ms1.Row = 1
        For i = 0 To 7
            f.ms1.Col = i
            f.ms1.Text = row(i)
        Next
        f.Check1.Checked = True
        f.stgl1.PerformClick()
        f.m_e1.PerformClick()
        f.m_yc1.PerformClick()
        f.m_geotegh2.PerformClick()
        f.sem(1).PerformClick()
        f.lin2.PerformClick()
        If Not f.m_bok_pos.Checked Then f.m_bok_pos.PerformClick()
        If Not f.m_otpor.Checked Then f.m_otpor.PerformClick()
        If Not f.m_oprokid.Checked Then f.m_oprokid.PerformClick()
        If f.m_bez_ml.Checked Then f.m_bez_ml.PerformClick()
        If f.m_q_opt.Checked Then f.m_q_opt.PerformClick()
        f.m_sdvig_ydk.Checked = False
        UI.Answers.Enqueue("2.5")
        f.m_ves_betona.PerformClick()
        UI.Answers.Enqueue("1,2")
        f.m_kf_nagr.PerformClick()
        Assert.Equal("1.2 - Коэффициент привидения расчетных нагрузок к нормативным", f.m_kf_nagr.Text)
    End Sub

    ''' <summary>The number that follows the marker in the report (the report writes "," or ".").</summary>
    Friend Shared Function Num(ByVal report As String, ByVal marker As String) As Double
        Dim i = report.IndexOf(marker)
        Assert.True(i >= 0, marker)
        Return Val(report.Substring(i + marker.Length).Replace(",", "."))
    End Function

    ''' <summary>
    ''' The job: the wall passes every check and the report holds every section with section 1-1.
    ''' Expected values worked out independently: θ0 by a search over the Coulomb wedge (the angle
    ''' of the largest thrust), sliding, overturning and M1-1 by hand from the same wall.
    ''' </summary>
    <Fact>
    Public Sub CalculatesTheWallAndReportsEverySection()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.Command3.PerformClick()
                   Dim t = f.t2.Text
                   Assert.False(f.t2.BackColor.Equals(System.Drawing.Color.Red))
                   Assert.True(f.Frame2.Visible AndAlso f.Command14.Enabled AndAlso f.Command1.Enabled)
                   For Each part In {"Исходные данные", "*** Расчет устойчивости положения стены против сдвига ***", "*** Проверка прочности основания ***", "<<< Сечение 1-1 >>>", "<<< Сечение 2-2 >>>", "<<< Сечение 3-3 >>>", "Объем бетона"}
                       Assert.Contains(part, t)
                   Next
                   Assert.Equal(24.212, Module1.deegs1 * 180 / Math.PI, 2)
                   Assert.Equal(23.07, Module1.deegs2 * 180 / Math.PI, 2)
                   ' Overturning with Q2: Mu = P4·0.25+P2·0.65+P1·1.05+P3·1.45+Pq2·1.45 = 13.597,
                   ' Mo = Pb4·2.9/3+Pb3·(2.9-Ya1-Yb1/2) = 5.140.
                   Assert.Equal(2.645, Num(t, "Опрокидывания нет. Му/Мо = "), 3)
                   ' Stem moment: the backfill triangle cut at h2 (X4·h2/(h2+h)·h2²/6) and the Q2 band.
                   Assert.Equal(3.354, Num(t, "(М1-1 справа) = Мп+Qп*H+M(Pb3(I)+Pb4(I)+Pbw) = "), 3)
                   ' Section 3-3 of group II under the whole backfill γII'·(h2+h); with every long-term
                   ' share 1 the crack check repeats group II.
                   Assert.Equal(5.22, Num(t, "Pvy'(II) = YII'*(h2+h) = "), 3)
                   Assert.Equal(Module1.dm3_3_, Module1.dm3_3tr, 6)
                   ' fki: sliding 5.090/5.943 at β = 0, overturning 1.15/2.645.
                   Assert.Equal(0.856, Val(f.Text22(0).Text.Replace(",", ".")), 3)
                   Assert.Equal(0.435, Val(f.Text22(2).Text.Replace(",", ".")), 3)
                   Assert.Equal(System.Drawing.Color.Lime, f.Text22(0).BackColor)
                   ' Sliding by СП43 with cI > 0: Ydk = 0.67 unless m_sdvig_ydk is ticked.
                   Assert.Contains("Fsr = Fu*tg(Ydk*ФI-Бета)+B*CI+Er", t)
                   f.m_sdvig_ydk.PerformClick()
                   Assert.True(f.m_sdvig_ydk.Checked)
                   f.Command3.PerformClick()
                   Assert.Contains("Fsr = Fu*tg(ФI-Бета)+B*CI+Er", f.t2.Text)
                   ' By Velichkin and Kozlov, with the friction preset "f = 0.45".
                   f.lin1.PerformClick()
                   f.m_f045.PerformClick()
                   Assert.Equal("0.45", f.t1(12).Text)
                   f.Command3.PerformClick()
                   Assert.Equal(0.45, Num(f.t2.Text, "Коэффициент трения подошвы по грунту = "), 3)
                   Assert.Contains("Fsr = P(I)*Коэф.тр.+Pb2(I) = ", f.t2.Text)
                   ' A value typed over a preset takes its tick away.
                   f.m_f075.PerformClick()
                   f.t1(12).Text = "0.4"
                   Assert.False(f.m_f075.Checked)
               End Sub)
    End Sub

    ''' <summary>A cohesion over 7 т/м2 is refused by proverka: its message, and nothing is computed.</summary>
    <Fact>
    Public Sub RefusesTooHighCohesion()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.t1(28).Text = "8"
                   f.t2.Text = ""
                   f.Command3.PerformClick()
                   Assert.True(UI.PumpUntil(Function() UI.Dialogs.Contains("Ошибка: Задано завышенное значение удельного сцепления!"), 3))
                   Assert.Equal("", f.t2.Text)
                   Assert.Equal(0, Val(f.Text22(0).Text.Replace(",", ".")))
                   f.t1(28).Text = "0"
               End Sub)
    End Sub

    ''' <summary>
    ''' The groundwater case by the level Hw (tb1) against h2 - h1 = 1.9, h2 = 2.5 and h2 + h = 2.9.
    ''' At Hw = 1.5 the stem's backfill diagram turns at the water level (submerged weight 1 below it)
    ''' and the water adds (2.9-1.5-1.0)²/2 = 0.08 т at 0.733 m: M1-1 on the right = 3.335 тм.
    ''' At Hw = 2.2 the water table cuts the front soil 0.3 m below its top.
    ''' </summary>
    <Fact>
    Public Sub GroundwaterCaseFollowsTheLevel()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.Check1.Checked = False
                   f.t1(5).Text = "1"
                   For Each c In {New Object() {"1.5", 1S}, New Object() {"2.2", 2S}, New Object() {"2.7", 3S}, New Object() {"2.9", 0S}}
                       f.tb1.Text = CStr(c(0))
                       f.Check1.Checked = CShort(c(1)) = 3
                       f.Command3.PerformClick()
                       Assert.Equal(CShort(c(1)), Module1.ib_ugv)
                       If CShort(c(1)) = 1 Then Assert.Equal(3.335, Module1.dm1r, 3)
                       ' The crack check (every long-term share 1) repeats group II under water too.
                       If CShort(c(1)) = 1 Then Assert.Equal(Module1.dm3_3_, Module1.dm3_3tr, 6)
                       ' Water within the slab (case 3) leaves the backfill dry: Pvy(I) by formula (53).
                       If CShort(c(1)) = 3 Then Assert.Equal(Module1.dx4s * Math.Tan(Math.Atan(1.6 / 2.9) + 28 * 3.1415 / 180) / (1.6 / 2.9), Num(f.t2.Text, "Pvy(I) = X4(I)*h2/(h2+h)*tg(E+фI')+/tg(E) = "), 2)
                       ' With the water table in the front soil (case 2) the front diagram of each group
                       ' carries on at the water level from its dry triangle: YI'·V(I)·1.15, YII'·V(II).
                       If CShort(c(1)) = 2 Then Assert.Equal(Module1.dx12s, Module1.dx12s_w, 6)
                       If CShort(c(1)) = 2 Then Assert.Equal(Module1.dx12s_, Module1.dx12s_w_, 6)
                       ' Section 2-2 from above: the toe soil (0.7 m submerged, 0.3 m dry, ×1.2) and
                       ' Q1 = 1 over 0.5 m once: 0.42 + 0.342 + 0.5.
                       If CShort(c(1)) = 2 Then Assert.Equal(1.262, Module1.dq2r, 3)
                   Next
                   f.tb1.Text = "10"
                   f.t1(5).Text = "0"
               End Sub)
    End Sub

    ''' <summary>
    ''' Branches under the sections and the sliding check. Мл = 3 тм turns the larger moment to the
    ''' left: section 2-2 of group II takes the soil reaction from Gmin' over B-B1-b = 0.5 m. By
    ''' СП 101 with water at 2.2 m, CII' = 0.5 lowers the backfill ordinate at the water level by
    ''' CII'/tg(фII')·(1-Vahc(II)) over the part above it. ФI = 0 under the base leaves only
    ''' B·CI+Er = 2.1·0.5+0.95 to hold the wall. Repeated runs give the same group II shear of 3-3.
    ''' </summary>
    <Fact>
    Public Sub SectionAndSlidingBranches()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.Text3.Text = "3"
                   f.Command3.PerformClick()
                   Dim gmax = Num(f.t2.Text, "Gmax' = Fu'*(1+6*e'/B)/B = "), gmin = Num(f.t2.Text, "Gmin' = Fu'*(1-6*e'/B)/B = ")
                   Dim s = gmin + (gmax - gmin) * 0.5 / 2.1
                   Assert.Equal(gmin * 0.5 ^ 2 / 2 + (s - gmin) * 0.5 ^ 2 / 6, Module1.dm2l_, 3)
                   Assert.Equal((gmin + s) / 2 * 0.5, Module1.dq2l_, 3)
                   f.Text3.Text = "0"
                   f.m_bok_sp.PerformClick()
                   f.t1(11).Text = "20"
                   f.tb1.Text = "2.2"
                   f.Command3.PerformClick()
                   Dim dry = Module1.dx34s_w_
                   f.t1(27).Text = "0.5"
                   f.Command3.PerformClick()
                   Dim vahc = Num(f.t2.Text, "Vahc(II) = K3*[cos(фII'-E+p)/cos(E)*(1+корень(k2)]^2 = ")
                   Assert.Equal(0.5 / Math.Tan(Math.PI / 6) * (1 - vahc) * 2.2 / 2.9, dry - Module1.dx34s_w_, 2)
                   f.m_bok_pos.PerformClick()
                   f.t1(11).Text = "28" : f.t1(27).Text = "0" : f.tb1.Text = "10"
                   f.ms1.Row = 1 : f.ms1.Col = 6 : f.ms1.Text = "0"
                   f.Command3.PerformClick()
                   Assert.Equal(2.0, Num(f.t2.Text, "Fsr = Fu*tg(Ydk*ФI-Бета)+B*CI+Er = "), 3)
                   Assert.True(f.t2.BackColor.Equals(System.Drawing.Color.Red))
                   f.ms1.Row = 1 : f.ms1.Col = 6 : f.ms1.Text = "28"
                   f.Check1.Checked = False
                   f.m_e2.PerformClick()
                   f.Command3.PerformClick()
                   Dim q = Module1.dq3_3_
                   f.Command3.PerformClick()
                   Assert.Equal(q, Module1.dq3_3_, 6)
                   f.m_e1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' The wall's roughness (stgl: δ = 0, stgl2: δ = φ) moves the slip plane θ0 of both groups;
    ''' expected angles from the search over the Coulomb wedge (E = arctg(1.6/2.9)).
    ''' </summary>
    <Fact>
    Public Sub RoughnessMovesTheSlipPlane()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.Check1.Checked = False
                   f.stgl.PerformClick()
                   f.Command3.PerformClick()
                   Assert.Equal(16.557, Module1.deegs1 * 180 / Math.PI, 2)
                   Assert.Equal(15.557, Module1.deegs2 * 180 / Math.PI, 2)
                   f.stgl2.PerformClick()
                   f.Command3.PerformClick()
                   Assert.Equal(31.042, Module1.deegs1 * 180 / Math.PI, 2)
                   Assert.Equal(30.012, Module1.deegs2 * 180 / Math.PI, 2)
                   f.stgl1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' The load НК-80 (Combo3): b0 3.5 m, and its 80 т spread with depth at θ0 along and across the
    ''' wall: at Ya1 = 0.499 m, 80/((3.8+2·Ya1·tgθ0')·(3.5+2·Ya1·tgθ0')) = 4.768 т/м2.
    ''' </summary>
    <Fact>
    Public Sub VehicleLoadSpreadsWithDepth()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.Combo3.SelectedIndex = 2
                   Assert.Equal("НК-80", f.t1(6).Text)
                   Assert.Equal("3.5", f.Text21.Text)
                   f.Command3.PerformClick()
                   Assert.Equal(4.768, Num(f.t2.Text, "Q2(ya1) = "), 3)
                   ' АК with its K, then the user's own load again.
                   UI.Answers.Enqueue("11")
                   f.Combo3.SelectedIndex = 1
                   Assert.Equal("АК K=11.0", f.t1(6).Text)
                   f.Combo3.SelectedIndex = 4
                   Assert.Equal("", f.t1(6).Text)
                   Assert.False(f.t1(6).ReadOnly)
               End Sub)
    End Sub

    ''' <summary>
    ''' Подбор (Command5): with Q2 = 2 т/м2 the wall slides at B = 1.6 and 1.7 m; the selection
    ''' up to Bmax = 2.1 m keeps the least concrete that passes, B = 1.8 m, and reports it.
    ''' </summary>
    <Fact>
    Public Sub SelectionWidensTheBaseUntilTheWallPasses()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.t1(6).Text = "2"
                   f.t1(8).Text = "1.6"
                   f.t1(16).Text = "2.1"
                   f.Check1.Checked = False
                   f.Command3.PerformClick()
                   Assert.True(f.t2.BackColor.Equals(System.Drawing.Color.Red))
                   f.Check1.Checked = True
                   UI.Dialogs.Clear()
                   f.Command5.PerformClick()
                   Assert.Equal("1.8", f.t1(8).Text)
                   Assert.Equal({"0.3", "0.4", "1.3"}, {f.t1(0).Text, f.t1(4).Text, f.t1(7).Text})
                   Assert.False(f.t2.BackColor.Equals(System.Drawing.Color.Red))
                   Assert.Contains("Объем бетона", f.t2.Text)
                   Assert.Empty(UI.Dialogs)
               End Sub)
    End Sub

    ''' <summary>
    ''' With Rbt = 10 т/м2 every variant fails the shear check, which counts with m_q_opt ticked: no
    ''' variant passes, the message says so and the typed B comes back.
    ''' </summary>
    <Fact>
    Public Sub SelectionWithoutAPassingVariantKeepsTheTypedValues()
        UI.Run(Sub()
                   Dim f = Ready()
                   EnterWall(f)
                   f.Check1.Checked = False
                   f.t1(6).Text = "2"
                   f.t1(8).Text = "1.6"
                   f.t1(16).Text = "2.1"
                   f.Text2(25).Text = "10"
                   f.m_q_opt.PerformClick()
                   UI.Dialogs.Clear()
                   f.Command5.PerformClick()
                   Assert.Equal({"Подбор: Ни один вариант в заданных пределах не проходит проверки !"}, UI.Dialogs.ToArray())
                   Assert.Equal("1.6", f.t1(8).Text)
                   f.m_q_opt.PerformClick()
               End Sub)
    End Sub
End Class
