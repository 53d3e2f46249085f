' Runs the complete retaining-wall calculation behind this form. It validates the inputs and
' derives lateral earth-pressure coefficients. It then sums vertical loads and moments for group
' I, group II and a crack case, and checks tearing and pressure under the base, underlying layers,
' sliding, overturning, base strength and section forces. Inputs come from the t1, tb and Text
' boxes and from the ms1 soil grid, and nearly every result is written to class fields rather than
' locals, so the order of helper calls (ras1, gmaxmin, sech_1, dmm3, proverka_naQ and others)
' relative to these assignments matters. When itr is 0 and Check1 is checked, each step is also
' written as a report into t2. A failed check paints t2 red and stores a ratio in fki, and returns
' at once unless i_krepy is 3.
Option Strict Off
Option Explicit On

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps run in a fixed order: reset accumulators, validate, classify the level tb1, compute
    ''' coefficients and loads, then the checks. Each ikrr flag that is −1 on entry becomes 0 when
    ''' its check is reached, and becomes 1 only on a pass. The fki entries hold the matching
    ''' utilization ratios, where a value above 1 goes with a failed check, apart from the negative
    ''' markers −1 and −2.
    ''' </summary>
    Private Sub raschet()
        ' DoEvents lets queued window messages run before the long calculation, so pending edits
        ' and repaints of the form are handled first.
        Application.DoEvents()
        ' В расчете элементы формы ввода t1(Index).Text могут изменяться, а глобальные переменные присваиванием не меняются.
        ' Элементы действительны - соответствуют глобальным переменным. Также MSFlexGrid ms1, ms2.

        On Error GoTo L3
        Dim q3II, m3II, q2SoilII, q3h0Soil, qh0Soil As Double
        Dim section4Text As String
        Dim q2TopII, nu, angleFrac As Double
        Dim angleLow, phiLow As Short
        Dim hr, beta, pb2Part As Double
        Dim pb2Minus, pb2Plus As String
        Dim colIndex, rowIndex, k2II, k2I, k1II, k1I As Double
        Dim starMark As String
        Dim deltaII, deltaI As Double ' Угол трения грунта с расчетной плоскостью в I и II группе

        ' iresch is zeroed before checkis. A value of 1 after that call ends the run before the
        ' report buffer t2 is reset.
        iresch = 0 ' общий счетчик проверок
        ' All section shears and moments are zeroed up front. A run that returns early at a failed
        ' check therefore leaves zeros rather than the figures of a previous run.
        dq1sl = 0
        dq1sp = 0
        dm1sl = 0
        dm1sp = 0
        dq2sv = 0
        dq2sn = 0
        dm2sv = 0
        dm2sn = 0
        dq3sv = 0
        dq3sn = 0
        dm3sv = 0
        dm3sn = 0
        dq4 = 0
        dm4 = 0
        dq1sltr = 0 ' трещина
        dq1sptr = 0
        dm1sltr = 0
        dm1sptr = 0
        dq2svtr = 0
        dq2sntr = 0
        dm2svtr = 0
        dm2sntr = 0
        dq3svtr = 0
        dq3sntr = 0
        dm3svtr = 0
        dm3sntr = 0
        dq4tr = 0
        dm4tr = 0
        ' The background is reset here because each failed check below paints t2 red, and a test
        ' after proverka_naQ reads that colour.
        t2.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

        sys9 = sys8

        ikontr = 1 ' контролировать правильность заполнения исходных данных
        ' ierr is cleared before proverka, so a leftover 1 from an earlier run cannot stop this
        ' one. A 1 after the call aborts with b_err set.
        ierr = 0
        proverka() ' контроль правильности заполнения входных данных
        If ierr = 1 Then
            b_err = True
            Exit Sub
        End If

        checkis() ' проверка наличия исходных данных в гридах
        If iresch = 1 Then
            Exit Sub ' без заполнения исходных данных расчет не производим
        End If

        ' ikontr goes back to 0 once both input checks have passed; it was 1 only while proverka
        ' ran.
        ikontr = 0 ' не контролировать

        ' The report buffer t2 is restarted with s13, and every later line is appended with s13 as
        ' its separator.
        t2.Text = s13
        Frame11.Visible = False
        Frame2.Visible = True

        ' ib_ugv places tb1 against t1(3), t1(2) and t1(4): 1 below t1(3)−t1(2), 2 from there up
        ' to t1(3), 3 from t1(3) up to t1(3)+t1(4), and 0 otherwise, including at or above that
        ' top. The three bands do not overlap. Example: t1(3)=3, t1(2)=1, t1(4)=0.5 gives 1 for
        ' tb1=1.5, 2 for 2.5, 3 for 3.2 and 0 for 4.
        ib_ugv = 0
        If Val(tb1.Text) < Val(_t1_3.Text) - Val(_t1_2.Text) Then ib_ugv = 1
        If Val(tb1.Text) < Val(_t1_3.Text) And Val(tb1.Text) >= Val(_t1_3.Text) - Val(_t1_2.Text) Then ib_ugv = 2
        If Val(tb1.Text) >= Val(_t1_3.Text) And Val(tb1.Text) < Val(_t1_3.Text) + Val(_t1_4.Text) Then ib_ugv = 3
1:
        ' dyn and dyc, used later as Yn and Yc in the sliding and strength checks, are read only
        ' after this call.
        dyndyc()
        ' itrxxx is updated just after this test, so here it still holds the state left by the
        ' previous call. Once a call has run with itr nonzero, the next call skips xxx at this
        ' point.
        If dsys6 <> 1 And itrxxx = 0 Then xxx()
        If itr <> 0 Then
            itrxxx = 1
        Else
            itrxxx = 0
        End If

        ' Определяем значение Е (угол контрфорса)
        raschet_E()
        ' This test sees the itrxxx just updated, so on a call with itr nonzero xxx is skipped
        ' here even if it ran above.
        If dsys66 <> 1 And itrxxx = 0 Then xxx()

        ' Numeric locals start at 0 and strings at Nothing, which the + concatenation into t2
        ' treats as an empty string. A local that no branch assigns keeps that default.
        Dim answer As Short
        Dim sigmaAt22LeftTr As Double
        Dim note As String
        Dim sigmaAt22Tr, sigmaAt22LeftII, sigmaAt22II, sigmaAt22Left As Double
        Dim minLabel, formulaRef, coefText As String
        Dim sigmaAtC2, sigmaAtH0, part, sigmaAt22, h0, q4II, shearII, shearTr, shearI, q3h0Top, qh0Top As Double
        Dim ncHigh, ncLow, nqHigh, nqLow, nyHigh, nyLow, nc, nq, ny As Single
        Dim angleHigh As Short
        Dim phiFrac As Double
        Dim phiHigh, angleCol, phiRow As Short
        Dim phiDeg, bReduced, muSaved, moSaved, moTr, muTr, pb2Tr, pb2II, pb2I As Double
        Dim ratio As Single
        Dim er, yr, cohesion, phi, gammaI As Double
        Dim pass As Short
        Dim fuMin As Double
        Dim pwMark As String
        Dim fsr As Double
        Dim qlCos, pb2Cos As String
        Dim pb2Total As Double
        Dim qrMinus, qrPlus, qlMinus, qlPlus, closeBracket As String
        Dim alphaHigh, alphaLow, colFrac, lb, alpha, rowFrac As Double
        Dim idx As Short
        Dim zRatio As Double
        Dim stripMode As Short
        Dim footWidth, depth As Double
        Dim layerWeight As Single
        Dim layerName As String
        Dim layer As Short
        Dim p0, sigmaZg, zTotal, layerThick As Single
        Dim sigmaMean, arm, halfBase, maxHeight, toothOffset, toothWidth, toothHeight, slopeAngle As Double
        Dim pb4Tr, pq1Tr, p44Tr, p2Tr, p1Tr, k2spII, k2spI, k3, zII, zI, omega As Double
        ' eAngle and deeg copy the angle E, which is in radians since Math.Cos is applied to dee
        ' directly. Ya and Yb below use eAngle.
        Dim eAngle As Double = dee
        deeg = dee
        dfi2 = Val(t1(11).Text) * 3.141592654 / 180
        dfi22 = Val(t1(26).Text) * 3.141592654 / 180
        ' stgl, stgl1 and stgl2 set the wall friction angle to 0, half the friction angle or the
        ' full friction angle. If none is checked, deltaI and deltaII keep the 0 they were
        ' declared with.
        If stgl.Checked = True Then
            deltaI = 0
            deltaII = 0
            ' Report lines are appended only on the main pass (itr = 0) with Check1 checked.
            ' Passes with itr of 1 or more run the same arithmetic without writing text.
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Угол трения грунта на контакте с расчетной плоскостью принимаем б=0 (гладкая стена)" + s13
        End If
        If stgl1.Checked = True Then
            deltaI = dfi2 / 2
            deltaII = dfi22 / 2
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Угол трения грунта на контакте с расчетной плоскостью принимаем б=Ф/2 (шероховатая стена)" + s13
        End If
        If stgl2.Checked = True Then
            deltaI = dfi2
            deltaII = dfi22
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Угол трения грунта на контакте с расчетной плоскостью принимаем б=Ф (ступенчатая стена)" + s13
        End If
        ' The surface slope p comes from t1(29) in degrees only when Check3 is checked. Otherwise
        ' it is 0, which drops it out of every coefficient below.
        If Check3.CheckState = 1 Then dpo = (Val(t1(29).Text) * 3.141592654) / 180 Else dpo = 0

        ' formulaRef and coefText only label the report; the choice of formulas is made again
        ' below by testing m_bok_pos.
        If m_bok_pos.Checked = True Then formulaRef = "(формула 4)" Else formulaRef = "(формула П.4 СП101.13330.2023)"
        If m_bok_pos.Checked = True Then coefText = "Коэффициент горизионтального давления грунта" Else coefText = "Коэффициент горизонтальной составляющей активного давления грунта"

        If dak = 0 Then
            ' Closed-form V(I). Example with ф = 30°, E = 0, wall friction 0 and slope 0:
            ' sin30·sin30 = 0.25 and its root is 0.5, so V = (0.866/1.5)² = 0.333. If the slope
            ' exceeds ф, the product under the root is negative and Math.Sqrt returns NaN rather
            ' than raising an error.
            dyy = ((Math.Cos(dfi2 - dee)) / (Math.Cos(dee) * (1 + Math.Sqrt(Math.Sin(dfi2 + deltaI) * Math.Sin(dfi2 - dpo) / Math.Cos(dee + deltaI) / Math.Cos(dee - dpo))))) ^ 2
            ' Group II repeats the same formula with dfi22 and deltaII.
            dyyr = ((Math.Cos(dfi22 - dee)) / (Math.Cos(dee) * (1 + Math.Sqrt(Math.Sin(dfi22 + deltaII) * Math.Sin(dfi22 - dpo) / Math.Cos(dee + deltaII) / Math.Cos(dee - dpo))))) ^ 2
            If itr = 0 Then
                If Check1.CheckState = 1 Then t2.Text = t2.Text + coefText + " по I группе ПС " + formulaRef + " :" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "V(I) = [cos(фI'-E)/cos(E)*(1+" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "+корень(sin(фI'+б)*sin(фI'-р)/cos(E+б)/cos(E-p))]^2 = " + Format(dyy, "0.0##") + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + coefText + " по II группе ПС " + formulaRef + " :" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "V(II) = [cos(фII'-E)/cos(E)*(1+" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "+корень(sin(фII'+б)*sin(фII'-р)/cos(E+б)/cos(E-p))]^2 = " + Format(dyyr, "0.0##") + s13
                starMark = ""
            End If
        Else
            omega = System.Math.Atan(dak)
            zI = Math.Sin(dfi2 - omega - dpo) * Math.Sin(dfi2 + deltaI) / Math.Cos(dee + deltaI + omega) / Math.Cos(dee - dpo)
            dyy = Math.Cos(dfi2 - dee - omega) ^ 2 * Math.Cos(dee + deltaI) / Math.Cos(omega) / Math.Cos(dee) / Math.Cos(dee) / Math.Cos(dee + deltaI + omega) / (1 + Math.Sqrt(zI)) / (1 + Math.Sqrt(zI))
            zII = Math.Sin(dfi22 - omega - dpo) * Math.Sin(dfi22 + deltaII) / Math.Cos(dee + deltaII + omega) / Math.Cos(dee - dpo)
            dyyr = ((Math.Cos(dfi22 - dee)) / (Math.Cos(dee) * (1 + Math.Sqrt(Math.Sin(dfi22 + deltaII) * Math.Sin(dfi22 - dpo) / Math.Cos(dee + deltaII) / Math.Cos(dee - dpo))))) ^ 2
            If itr = 0 Then
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "Угол отклонения от вертикали (формула 100) :" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "w = arctg(" + Format(dak, "0.00") + ") = " + Format((omega * 180) / 3.141592654, "0.0##") + "градусы" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "Расчет значения АК1 = " + Format(dak, "0.00") + " выполнен с учетом требований СП14.13330.2018 п.5.17: К1 = 0.5" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "Параметр z по I группе ПС (формула 99) :" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "zI = sin(фI'-p-w)*sin(фI'+б/cos(E+б+w)/cos(E-p) = " + Format(zI, "0.0##") + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент горизонтального давления грунта по II группе ПС (формула 98) :" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "zII = sin(фII'-p-w)*sin(фII'+б/cos(E+б+w)/cos(E-p) = " + Format(zII, "0.0##") + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент горизионтального давления грунта по I группе ПС (формула 98) :" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "V(I)* = cos^2(фI'-E-w)*cos(E+б)/cos(w)/cos^2(E)/cos(E+б+w)/(1+корень(zI))^2 = " + Format(dyy, "0.0##") + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + coefText + " по II группе ПС (формула 4) :" + s13
                If Check1.CheckState = 1 Then t2.Text = t2.Text + "V(II) = [cos(фII'-E)/cos(E)*(1+корень(sin(фII'+б)*sin(фII'-р)/cos(E+p)/cos(E-p))]^2 = " + Format(dyyr, "0.0##") + s13
                ' starMark tags V in the K1 and K2 report lines. It is set only on the main pass
                ' and stays empty otherwise.
                starMark = "(*)"
            End If
        End If

        ' raschet_ugol_naklona is called before the first use of dti2 and dti22, the angles
        ' printed as Э0' and Э0''. K1, K2, Ya and Yb all depend on them.
        raschet_ugol_naklona()

        If m_bok_pos.Checked = True Then
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент, учитывающий сцепление грунта по плоскости скольжения призмы обрушения (для угла Э0') по I группе ПС (формула 2):" + s13
            ' Example: V(I) = 0.333, Э0' = 60° and E = 0 give K1 = 2·0.333·0.5·1/0.866 = 0.385.
            k1I = 2 * dyy * Math.Cos(dti2) * Math.Cos(dee) / Math.Sin(dee + dti2)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "K1 = 2*V(I)" + starMark + "*cos(Э0')*cos(E)/sin(E+Э0') = " + Format(k1I, "0.0##") + s13
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент, учитывающий сцепление грунта по плоскости скольжения призмы обрушения (для угла Э0'') по II группе ПС (формула 2):" + s13
            k1II = 2 * dyyr * Math.Cos(dti22) * Math.Cos(dee) / Math.Sin(dee + dti22)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "K1 = 2*V(II)" + starMark + "*cos(Э0'')*cos(E)/sin(E+Э0'') = " + Format(k1II, "0.0##") + s13
            ' Only deltaI decides whether K2 is computed for both groups. The smooth-wall option
            ' sets both angles to 0, giving K2 = 0 for each.
            If deltaI <> 0 Then
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент, учитывающий сцепление грунта по плоскости скольжения призмы обрушения (для угла Е) по I группе ПС (формула 3):" + s13
                k2I = dyy * (Math.Sin(dti2 - dee) * Math.Cos(dti2 + dpo) / Math.Sin(dti2) / Math.Cos(dpo - dee) / Math.Sin(dti2 + dee)) + Math.Tan(dee)
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "K2 = V(I)" + starMark + "*[sin(Э0'-E)*cos(Э0'+p)/sin(Э0')/cos(p-E)/sin(Э0'+E)]+tg(E) = " + Format(k2I, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент, учитывающий сцепление грунта по плоскости скольжения призмы обрушения (для угла Е) по II группе ПС (формула 3):" + s13
                k2II = dyyr * (Math.Sin(dti22 - dee) * Math.Cos(dti22 + dpo) / Math.Sin(dti22) / Math.Cos(dpo - dee) / Math.Sin(dti22 + dee)) + Math.Tan(dee)
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "K2 = V(II)" + starMark + "*[sin(Э0''-E)*cos(Э0''+p)/sin(Э0'')/cos(p-E)/sin(Э0''+E)]+tg(E) = " + Format(k2II, "0.0##") + s13
            Else
                k2I = 0
                k2II = 0
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При б=0 принимаем K2 = 0 " + s13
            End If
        Else
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент К2 по I группе ПС (формула П.7 СП101.13330.2023):" + s13
            ' In the SP101 branch, K2 and K3 feed Vahc. Example with ф = 30°, E = 0, wall friction
            ' 0 and slope 0: K2 = sin30·sin30 = 0.25 and K3 = 1, so Vahc = (0.866/1.5)² = 0.333,
            ' matching the closed form for these inputs.
            k2spI = Math.Sin(dfi2 + deltaI) * Math.Sin(dfi2) / Math.Cos(dee + deltaI - dpo) / Math.Cos(dee - dpo)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "K2 = (sin(фI'+б)*sin(фI')/cos(E+б-р)/cos(E-p)) = " + Format(k2spI, "0.0##") + s13
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент К2 по II группе ПС (формула П.7 СП101.13330.2023):" + s13
            k2spII = Math.Sin(dfi22 + deltaII) * Math.Sin(dfi22) / Math.Cos(dee + deltaII - dpo) / Math.Cos(dee - dpo)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "K2 = (sin(фII'+б)*sin(фII')/cos(E+б-p)/cos(E-p)) = " + Format(k2spII, "0.0##") + s13
            ' определяем К3
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициент К3 (формула П.8 СП101.13330.2023):" + s13
            ' K3 is built with deltaI only and serves both groups: dyyr_ahc below multiplies by
            ' the same k3.
            k3 = Math.Cos(dee) * Math.Cos(dee + deltaI) / Math.Cos(dee - dpo) / Math.Cos(dee + deltaI - dpo)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "K3 = cos(E)*cos(E+б)/cos(E-p)/cos(E+б-р) = " + Format(k3, "0.0##") + s13
            ' dyy_ahc and dyyr_ahc are assigned only when dak is 0. With dak nonzero they keep
            ' whatever value they already held when the backfill cohesion term reads them.
            If dak = 0 Then
                dyy_ahc = k3 * ((Math.Cos(dfi2 - dee + dpo)) / (Math.Cos(dee) * (1 + Math.Sqrt(k2spI)))) ^ 2
                dyyr_ahc = k3 * ((Math.Cos(dfi22 - dee + dpo)) / (Math.Cos(dee) * (1 + Math.Sqrt(k2spII)))) ^ 2
                If itr = 0 Then
                    formulaRef = "(формула П.5 СП101.13330.2023)"
                    If Check1.CheckState = 1 Then t2.Text = t2.Text + coefText + " по I группе ПС " + formulaRef + " :" + s13
                    If Check1.CheckState = 1 Then t2.Text = t2.Text + "Vahc(I) = K3*[cos(фI'-E+p)/cos(E)*(1+корень(k2)]^2 = " + Format(dyy_ahc, "0.0##") + s13
                    If Check1.CheckState = 1 Then t2.Text = t2.Text + coefText + " по II группе ПС " + formulaRef + " :" + s13
                    If Check1.CheckState = 1 Then t2.Text = t2.Text + "Vahc(II) = K3*[cos(фII'-E+p)/cos(E)*(1+корень(k2)]^2 = " + Format(dyyr_ahc, "0.0##") + s13
                    starMark = ""
                End If
            End If
        End If

        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Расстояние от поверхности до начала эпюры давления от полезной нагрузки для расчета по I группе ПС:" + s13
        ' Ya1 = a/(tg Э0' + tg E), with a taken from Text20. Example: a = 1, Э0' = 60° and E = 0
        ' give 1/1.732 = 0.577 m.
        dya1 = Val(Text20.Text) / (Math.Tan(dti2) + Math.Tan(eAngle))
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Ya1 = a/(tg(Э0')+tg(E)) = " + Format(dya1, "0.0##") + "м" + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Расстояние от поверхности до начала эпюры давления от полезной нагрузки для расчета по II группе ПС:" + s13
        dya2 = Val(Text20.Text) / (Math.Tan(dti22) + Math.Tan(eAngle))
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Ya2 = a/(tg(Э0'')+tg(E)) = " + Format(dya2, "0.0##") + "м" + s13
        ' dyas and dyas_ hold the same two distances multiplied by 1000.
        dyas = dya1 * 1000
        dyas_ = dya2 * 1000

        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Протяженность боковой эпюры полезной нагрузки для расчета по I группе ПС:" + s13
        ' Example continued with b0 = 2 from Text21: (2 + 2·1.732·0.577)/1.732 = 4.0/1.732 = 2.309
        ' m.
        dyb1 = (Val(Text21.Text) + 2 * Math.Tan(dti2) * dya1) / (Math.Tan(dti2) + Math.Tan(eAngle))
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Yb1 = (b0+2*tg(Э0')*Ya1)/(tg(Э0')+tg(E)) = " + Format(dyb1, "0.0##") + "м" + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Протяженность боковой эпюры полезной нагрузки для расчета по II группе ПС:" + s13
        dyb2 = (Val(Text21.Text) + 2 * Math.Tan(dti22) * dya2) / (Math.Tan(dti22) + Math.Tan(eAngle))
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Yb2 = (b0+2*tg(Э0'')*Ya2)/(tg(Э0'')+tg(E)) = " + Format(dyb2, "0.0##") + "м" + s13

        ' Yb is first capped so that Ya + Yb does not pass t1(3)+t1(4), then floored at 0. The cap
        ' runs first, so a Ya above that height gives a negative cap, which the floor then turns
        ' into 0. Example: height 3.5 with Ya1 = 0.577 leaves Yb1 = 2.309 as it is; Ya1 = 4 ends
        ' with Yb1 = 0.
        If dyb1 > (Val(t1(3).Text) + Val(t1(4).Text) - dya1) Then
            dyb1 = (Val(t1(3).Text) + Val(t1(4).Text) - dya1)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При Yb1 > h+h2-Ya1 принимаем значение Yb1 = h+h2-Ya1 = " + Format(dyb1, "0.0##") + "м" + s13
        End If
        If dyb2 > (Val(t1(3).Text) + Val(t1(4).Text) - dya2) Then
            dyb2 = (Val(t1(3).Text) + Val(t1(4).Text) - dya2)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При Yb2 > h+h2-Ya2 принимаем значение Yb2 = h+h2-Ya2 = " + Format(dyb2, "0.0##") + "м" + s13
        End If
        If dyb1 < 0 Then
            dyb1 = 0
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При Yb1 <0 принимаем значение Yb1 = 0 " + s13
        End If
        If dyb2 < 0 Then
            dyb2 = 0
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При Yb2 <0 принимаем значение Yb2 = 0 " + s13
        End If

        dybs = dyb1 * 1000
        dybs_ = dyb2 * 1000

        ' расчет q2
        pereschet_q2()
        ' dvb is set only at label 467 near the end, so every early return leaves it at 0.
        dvb = 0

        ' нагрузки Р1, Р3 - удерживающие, Р2, Р4 - сдвигающие
        If ib_ugv = 0 Then dp1 = Val(t1(8).Text) * Val(t1(4).Text) * Val(m_ves_betona.Text)
        ' dp1 is t1(8)·t1(4) times m_ves_betona, with 1 subtracted from m_ves_betona for the part
        ' below tb1. For ib_ugv = 3 the height splits into t1(4)+t1(3)−tb1 below and tb1−t1(3)
        ' above. Example: t1(8)=3, t1(4)=0.5, t1(3)=3, tb1=3.2 and m_ves_betona=2.5 give 3·0.3·1.5
        ' + 3·0.2·2.5 = 2.85.
        If ib_ugv = 1 Or ib_ugv = 2 Then dp1 = Val(t1(8).Text) * Val(t1(4).Text) * (Val(m_ves_betona.Text) - 1)
        If ib_ugv = 3 Then dp1 = Val(t1(8).Text) * (Val(t1(4).Text) + Val(t1(3).Text) - Val(tb1.Text)) * (Val(m_ves_betona.Text) - 1)
        If ib_ugv = 3 Then dp1 = dp1 + Val(t1(8).Text) * (Val(tb1.Text) - Val(t1(3).Text)) * Val(m_ves_betona.Text)

        ' Group II and the crack case use the same dp1 with no further factor.
        dp1r = (dp1) ' для расчета по II группе ПС
        p1Tr = (dp1) ' трещина

        ' вода вне засыпки или в пределах НСЖ
        If ib_ugv = 0 Or ib_ugv = 3 Then dp2 = Val(t1(0).Text) * Val(t1(1).Text) * Val(m_ves_betona.Text)
        ' вода в пределах засыпки
        If ib_ugv = 1 Or ib_ugv = 2 Then dp2 = Val(t1(0).Text) * (Val(t1(1).Text) - Val(t1(3).Text) + Val(tb1.Text)) * Val(m_ves_betona.Text)
        ' The part of t1(1) below tb1, of height t1(3) − tb1, takes m_ves_betona − 1. Example: t1(0) =
        ' 0.4, t1(1) = 3, t1(3) = 3, tb1 = 2, m_ves_betona = 2.5 gives 0.4·2·2.5 + 0.4·1·1.5 = 2.6 т.
        If ib_ugv = 1 Or ib_ugv = 2 Then dp2 = dp2 + Val(t1(0).Text) * (Val(t1(3).Text) - Val(tb1.Text)) * (Val(m_ves_betona.Text) - 1)
        dp2r = (dp2) ' для расчета по II группе ПС
        p2Tr = (dp2)
        dp2 = dp2 + Val(Text2(0).Text)
        dp2r = dp2r + Val(Text2(0).Text) / Val(m_kf_nagr.Text)
        p2Tr = p2Tr + Val(Text2(0).Text) * Val(Text2(6).Text) / Val(m_kf_nagr.Text)

        ' надводная часть зуба и засыпка
        If ib_ugv = 0 Or ib_ugv = 3 Then
            dp3 = Val(t1(7).Text) * Val(t1(3).Text) * Val(t1(25).Text)
            dp3r = Val(t1(7).Text) * Val(t1(3).Text) * Val(t1(9).Text)
        End If
        If ib_ugv = 1 Or ib_ugv = 2 Then
            ' For ib_ugv 1 and 2, the lower t1(3)−tb1 of the height takes tb2 (group I) or tb3
            ' (group II), and the upper tb1 takes t1(25) or t1(9).
            dp3 = Val(t1(7).Text) * (Val(t1(3).Text) - Val(tb1.Text)) * Val(tb2.Text)
            dp3 = dp3 + Val(t1(7).Text) * Val(tb1.Text) * Val(t1(25).Text)
            dp3r = Val(t1(7).Text) * (Val(t1(3).Text) - Val(tb1.Text)) * Val(tb3.Text)
            dp3r = dp3r + Val(t1(7).Text) * Val(tb1.Text) * Val(t1(9).Text)
        End If

        vespolsprava()
        ' трещина
        If ib_ugv = 0 Or ib_ugv = 3 Then
            ' dp4 covers the strip of width t1(8)−t1(7)−t1(0) and height t1(2). The crack case has
            ' no term of its own here and reuses dp4r in dptr.
            dp4 = Val(t1(2).Text) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(t1(25).Text)
            dp4r = Val(t1(2).Text) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(t1(9).Text)
        End If

        If ib_ugv = 1 Then
            dp4 = Val(t1(2).Text) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(tb2.Text)
            dp4r = Val(t1(2).Text) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(tb3.Text)
        End If

        If ib_ugv = 2 Then
            ' For ib_ugv = 2 the height t1(2) splits at t1(3)−tb1: that part takes tb2 or tb3, the
            ' rest t1(25) or t1(9). Example: t1(2)=1, t1(3)=3, tb1=2.5, width 1.7, tb2=1 and
            ' t1(25)=1.8 give 0.5·1.7·1 + 0.5·1.7·1.8 = 2.38.
            dp4 = (Val(t1(3).Text) - Val(tb1.Text)) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(tb2.Text)
            dp4r = (Val(t1(3).Text) - Val(tb1.Text)) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(tb3.Text)
            dp4 = dp4 + (Val(t1(2).Text) - (Val(t1(3).Text) - Val(tb1.Text))) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(t1(25).Text)
            dp4r = dp4r + (Val(t1(2).Text) - (Val(t1(3).Text) - Val(tb1.Text))) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)) * Val(t1(9).Text)
        End If

        ' Surcharge t1(5) over the same width. The II group is divided by m_kf_nagr; the crack
        ' case is also multiplied by t1(23).
        dp44 = Val(t1(5).Text) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text))
        dp44r = (Val(t1(5).Text) / Val(m_kf_nagr.Text) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)))
        p44Tr = (Val(t1(5).Text) / Val(m_kf_nagr.Text) * Val(t1(23).Text) * (Val(t1(8).Text) - Val(t1(7).Text) - Val(t1(0).Text)))

        dp = (dp1 + dp2 + dp3 + dp33 + dp4 + dp44)
        dpr = (dp1r + dp2r + dp3r + dp33r + dp4r + dp44r)
        dptr = (dp1 + p2Tr + dp3r + dp33tr + dp4r + p44Tr)

        If itr = 0 And Check1.CheckState = 1 Then polnaya()

5588:
        ' Label 5588 above is a re-entry point. The split heights and split ordinates are zeroed
        ' here because ib_ugv 0 and 1 never assign them, so they read 0 in those cases.
        nsverhu1 = 0
        nsnizu1 = 0
        dx12s = 0
        dx12s_w = 0
        dx12s_ = 0
        dx12s_w_ = 0

        If ib_ugv = 0 Then
            ' The Pb2 pressure (db1 and its pieces, summed as Pb2(I) in the sliding report) for
            ' ib_ugv 0 starts as the ordinate at depth t1(2)+t1(4): that height·t1(25)·V(I)·1.15,
            ' stored in dx2. db1 then becomes the triangle's resultant, with arm height/3.
            ' Example: height 1.5, t1(25)=1.8 and V=0.333 give ordinate 1.035, resultant 0.776 and
            ' arm 0.5.
            db1 = (Val(t1(2).Text) + Val(t1(4).Text)) * Val(t1(25).Text) * dyy * 1.15
            dx2 = (db1)
            db1 = ((Val(t1(2).Text) + Val(t1(4).Text)) * db1) / 2
            db1r = (Val(t1(2).Text) + Val(t1(4).Text)) * Val(t1(9).Text) * dyyr
            dx2r = (db1r)
            db1r = ((Val(t1(2).Text) + Val(t1(4).Text)) * db1r) / 2
            db1_plecho = (Val(t1(2).Text) + Val(t1(4).Text)) / 3
            ' With no split, the water pieces and their arm are zeroed, so the moment sums, which
            ' always add them, get nothing from them.
            db1_w1 = 0
            db1r_w1 = 0
            db1_w2 = 0
            db1r_w2 = 0
            db1_plecho_w = 0
        End If

        If ib_ugv = 1 Then
            ' ib_ugv = 1 uses the same single triangle over the full height, but with tb2 and tb3
            ' in place of t1(25) and t1(9).
            db1 = (Val(t1(2).Text) + Val(t1(4).Text)) * Val(tb2.Text) * dyy * 1.15
            dx2 = (db1)
            db1 = ((Val(t1(2).Text) + Val(t1(4).Text)) * db1) / 2
            db1r = (Val(t1(2).Text) + Val(t1(4).Text)) * Val(tb3.Text) * dyyr
            dx2r = (db1r)
            db1r = ((Val(t1(2).Text) + Val(t1(4).Text)) * db1r) / 2
            db1_plecho = ((Val(t1(2).Text) + Val(t1(4).Text)) / 3)
            db1_w1 = 0
            db1r_w1 = 0
            db1_w2 = 0
            db1r_w2 = 0
            db1_plecho_w = 0
        End If

        If ib_ugv = 2 Or ib_ugv = 3 Then
            ' nsverhu is the upper part of the height t1(2)+t1(4), taken with t1(25); nsnizu is
            ' the lower part, taken with tb2. Example for ib_ugv 2: t1(2)=1, t1(4)=0.5, t1(3)=3
            ' and tb1=2.5 give 0.5 and 1.0. For ib_ugv 3 with tb1=3.2 they are 1.2 and 0.3.
            If ib_ugv = 2 Then nsverhu = Val(t1(2).Text) - (Val(t1(3).Text) - Val(tb1.Text))
            If ib_ugv = 3 Then nsverhu = Val(t1(2).Text) + (Val(tb1.Text) - Val(t1(3).Text))
            nsnizu = Val(t1(2).Text) + Val(t1(4).Text) - nsverhu
            ' The diagram has three pieces. The top triangle db1 has arm nsnizu + nsverhu/3. A
            ' rectangle db1_w1 spans nsnizu at the split ordinate, with arm nsnizu/2. A triangle
            ' db1_w2 covers the growth below the split, with arm nsnizu/3; the halving and
            ' thirding of these arms happen in the moment sums.
            db1 = (nsverhu) * Val(t1(25).Text) * dyy * 1.15
            dx12s = db1
            db1 = (nsverhu * db1) / 2
            db1r = (nsverhu) * Val(t1(9).Text) * dyyr
            dx12s_ = db1r
            db1r = (nsverhu * db1r) / 2
            db1_plecho = nsnizu + nsverhu / 3
            db1_w = (nsverhu) * Val(t1(25).Text) * dyy * 1.15
            dx12s_w = db1_w
            ' db1_w2 first holds the bottom ordinate, which is copied into dx2. It is replaced by
            ' the lower triangle's resultant only after db1_w1 has used db1_w. Example with tb2 =
            ' 1: ordinates 0.345 at the split and 0.728 at the bottom give db1 = 0.086, db1_w1 =
            ' 0.345 and db1_w2 = 0.192.
            db1_w2 = (nsverhu * Val(t1(25).Text) + nsnizu * Val(tb2.Text)) * dyy * 1.15
            dx2 = db1_w2

            db1_w1 = nsnizu * db1_w
            db1_w2 = nsnizu * (db1_w2 - db1_w) / 2
            db1r_w = (nsverhu) * Val(t1(9).Text) * dyyr
            dx12s_w_ = db1r_w
            db1r_w2 = (nsverhu * Val(t1(9).Text) + nsnizu * Val(tb3.Text)) * dyyr
            dx2r = db1r_w2
            db1r_w1 = nsnizu * db1r_w
            db1r_w2 = nsnizu * (db1r_w2 - db1r_w) / 2

            ' The split heights are also kept in nsverhu1 and nsnizu1, because nsverhu and nsnizu
            ' are overwritten for the backfill just below.
            db1_plecho_w = nsnizu
            nsverhu1 = nsverhu
            nsnizu1 = nsnizu
        End If

        ' The surcharge t1(5) gives a uniform pressure t1(5)·V over the height t1(2)+t1(4). db11
        ' is that rectangle's resultant, and the moment sums place it at half the height. Example:
        ' t1(5)=1, V=0.333 and height 1.5 give 0.5. Group II divides by m_kf_nagr (1.2 gives
        ' 0.417), and the crack case also multiplies by t1(23).
        db11 = Val(t1(5).Text) * dyy
        db11 = (Val(t1(2).Text) + Val(t1(4).Text)) * db11
        db11r = Val(t1(5).Text) * dyyr / Val(m_kf_nagr.Text)
        db11r = (Val(t1(2).Text) + Val(t1(4).Text)) * db11r
        pq1Tr = (Val(t1(5).Text) * Val(t1(23).Text) * dyyr / Val(m_kf_nagr.Text))
        pq1Tr = (Val(t1(2).Text) + Val(t1(4).Text)) * pq1Tr

        ' засыпка
        If ib_ugv = 0 Then
            ' For ib_ugv 0 the backfill ordinate at the base is (t1(3)+t1(4))·t1(25)·V(I)·1.15
            ' less a cohesion term: (K1+K2)·t1(28) under m_bok_pos. If neither option is checked,
            ' db2 keeps its previous value. Example: height 3.5, t1(25)=1.8, V=0.333, K1+K2=0.385
            ' and t1(28)=1 give 2.415 − 0.385 = 2.03, with resultant 3.5·2.03/2 = 3.55.
            If m_bok_pos.Checked = True Then
                db2 = (Val(t1(3).Text) + Val(t1(4).Text)) * Val(t1(25).Text) * dyy * 1.15 - (k1I + k2I) * Val(t1(28).Text)
            End If
            If m_bok_sp.Checked = True Then
                ' Under m_bok_sp the cohesion term is t1(28)/tg ф·(1−Vahc). Example: t1(28)=1, ф =
                ' 30° and Vahc = 0.333 give 1.732·0.667 = 1.155 to subtract.
                db2 = (Val(t1(3).Text) + Val(t1(4).Text)) * Val(t1(25).Text) * dyy * 1.15 - Val(t1(28).Text) / Math.Tan(dfi2) * (1 - dyy_ahc)
            End If
            dx4 = (db2)
            b_dx4 = False
            ' A negative ordinate caused by cohesion is cut to 0, and b_dx4 records that. With
            ' t1(28) equal to 0, a negative value is left as it is.
            If (dx4 < 0) And (Val(t1(28).Text) > 0) Then
                dx4 = 0
                db2 = 0
                b_dx4 = True
            End If
            ' Only now does db2 become the resultant of a triangle with that ordinate; its arm
            ' (t1(3)+t1(4))/3 is set below.
            db2 = (((Val(t1(3).Text) + Val(t1(4).Text)) * db2) / 2)
            If m_bok_pos.Checked = True Then
                db2r = (Val(t1(3).Text) + Val(t1(4).Text)) * Val(t1(9).Text) * dyyr - (k1II + k2II) * Val(t1(27).Text)
            End If
            If m_bok_sp.Checked = True Then
                db2r = (Val(t1(3).Text) + Val(t1(4).Text)) * Val(t1(9).Text) * dyyr - Val(t1(27).Text) / Math.Tan(dfi22) * (1 - dyyr_ahc)
            End If
            dx4r = (db2r)
            b_dx4r = False
            If (dx4r < 0) And (Val(t1(27).Text) > 0) Then
                dx4r = 0
                db2r = 0
                b_dx4r = True
            End If
            db2r = (((Val(t1(3).Text) + Val(t1(4).Text)) * db2r) / 2)
            db2_w1 = 0
            db2r_w1 = 0
            db2_w2 = 0
            db2r_w2 = 0
            db2_plecho_w = 0
            dbw = 0
            dbw_plecho = 0

            db2_plecho = (Val(t1(3).Text) + Val(t1(4).Text)) / 3
        Else
            ' With water, the height t1(3)+t1(4) splits at tb1: nsverhu = tb1 on top with t1(25),
            ' and nsnizu below with tb2. The same three-piece diagram as for Pb2 follows. Each
            ' ordinate is reduced by the cohesion term and cut at 0 when cohesion makes it
            ' negative.
            nsverhu = Val(tb1.Text)
            nsnizu = Val(t1(3).Text) + Val(t1(4).Text) - nsverhu

            If m_bok_pos.Checked = True Then
                db2 = (nsverhu * Val(t1(25).Text) * dyy * 1.15) - (k1I + k2I) * Val(t1(28).Text)
            End If
            If m_bok_sp.Checked = True Then
                db2 = (nsverhu * Val(t1(25).Text) * dyy * 1.15) - Val(t1(28).Text) / Math.Tan(dfi2) * (1 - dyy_ahc)
            End If
            ' dx34s and the split ordinates are cut without setting a flag; only the bottom
            ' ordinate dx4 sets b_dx4.
            dx34s = db2
            If (dx34s < 0) And (Val(t1(28).Text) > 0) Then
                dx34s = 0
                db2 = 0
            End If
            db2 = (nsverhu * db2) / 2

            If m_bok_pos.Checked = True Then
                db2r = (nsverhu * Val(t1(9).Text) * dyyr) - ((k1II + k2II) * Val(t1(27).Text))
            End If
            If m_bok_sp.Checked = True Then
                db2r = (nsverhu * Val(t1(9).Text) * dyyr) - Val(t1(27).Text) / Math.Tan(dfi22) * (1 - dyyr_ahc)
            End If
            dx34s_ = db2r
            If (dx34s_ < 0) And (Val(t1(27).Text) > 0) Then
                dx34s_ = 0
                db2r = 0
            End If
            db2r = (nsverhu * db2r) / 2
            db2_plecho = nsnizu + nsverhu / 3
            If m_bok_pos.Checked = True Then
                db2_w = nsverhu * Val(t1(25).Text) * dyy * 1.15 - (k1I + k2I) * Val(t1(28).Text)
            End If

            If m_bok_pos.Checked = True Then
                db2_w2 = (nsverhu * Val(t1(25).Text) + nsnizu * Val(tb2.Text)) * dyy * 1.15 - (k1I + k2I) * Val(t1(28).Text)
            End If

            If m_bok_sp.Checked = True Then
                db2_w = nsverhu * Val(t1(25).Text) * dyy * 1.15 - Val(t1(28).Text) / Math.Tan(dfi2) * (1 - dyy_ahc)
            End If

            If m_bok_sp.Checked = True Then
                db2_w2 = (nsverhu * Val(t1(25).Text) + nsnizu * Val(tb2.Text)) * dyy * 1.15 - Val(t1(28).Text) / Math.Tan(dfi2) * (1 - dyy_ahc)
            End If
            dx34s_w = db2_w
            If (dx34s_w < 0) And (Val(t1(28).Text) > 0) Then
                dx34s_w = 0
                db2_w = 0
            End If
            dx4 = (db2_w2)
            b_dx4 = False
            If (dx4 < 0) And (Val(t1(28).Text) > 0) Then
                dx4 = 0
                db2_w2 = 0
                b_dx4 = True
            End If

            ' db2_w1 and db2_w2 become resultants: a rectangle over nsnizu at the split ordinate,
            ' and a triangle for the growth from the split to the bottom.
            db2_w1 = (nsnizu * db2_w)
            db2_w2 = (nsnizu * (db2_w2 - db2_w)) / 2

            If m_bok_pos.Checked = True Then
                db2r_w = nsverhu * Val(t1(9).Text) * dyyr - ((k1II + k2II) * Val(t1(27).Text) * nsverhu / (nsverhu + nsnizu))
            End If

            If m_bok_pos.Checked = True Then
                db2r_w2 = (nsverhu * Val(t1(9).Text) + nsnizu * Val(tb3.Text)) * dyyr - ((k1II + k2II) * Val(t1(27).Text))
            End If

            If m_bok_sp.Checked = True Then
                db2r_w = nsverhu * Val(t1(9).Text) * dyyr - Val(t1(27).Text) / Math.Tan(dfi22) * (1 - dyyr_ahc) * nsverhu / (nsverhu + nsnizu)
            End If

            If m_bok_sp.Checked = True Then
                db2r_w2 = (nsverhu * Val(t1(9).Text) + nsnizu * Val(tb3.Text)) * dyyr - Val(t1(27).Text) / Math.Tan(dfi22) * (1 - dyyr_ahc)
            End If
            dx34s_w_ = db2r_w
            If (dx34s_w_ < 0) And (Val(t1(27).Text) > 0) Then
                dx34s_w_ = 0
                db2r_w = 0
            End If
            dx4r = (db2r_w2)
            b_dx4r = False
            If (dx4r < 0) And (Val(t1(27).Text) > 0) Then
                dx4r = 0
                db2r_w2 = 0
                b_dx4r = True
            End If
            db2r_w1 = (nsnizu * db2r_w)
            db2r_w2 = (nsnizu * (db2r_w2 - db2r_w)) / 2

            db2_plecho_w = nsnizu
            nsverhu2 = nsverhu
            nsnizu2 = nsnizu
            ' dbw is a triangle over the part of nsnizu that lies below t1(2)+t1(4), taken as that
            ' height squared over 2 with no weight factor. Its arm is t1(2)+t1(4) plus a third of
            ' that part. Example: nsnizu 2 and t1(2)+t1(4) 1.5 give 0.125 and arm 1.667. The same
            ' dbw enters group I, group II and the crack case.
            If nsnizu > (Val(t1(2).Text) + Val(t1(4).Text)) Then
                dbw = ((nsnizu - (Val(t1(2).Text) + Val(t1(4).Text))) ^ 2) / 2
                dbw_plecho = Val(t1(2).Text) + Val(t1(4).Text) + (nsnizu - (Val(t1(2).Text) + Val(t1(4).Text))) / 3
            Else
                dbw = 0
                dbw_plecho = 0
            End If
        End If

        ' полезная нагрузка на засыпке
        db22 = dp33q * dyy
        ' The surcharge band on the backfill is dp33q·V over the length Yb, a rectangle, so its
        ' resultant is Yb·dp33q·V. Group II uses dp33qtr and Yb2 divided by m_kf_nagr, and the
        ' crack case also multiplies by t1(24).
        db22 = dyb1 * db22
        db22r = dp33qtr * dyyr / Val(m_kf_nagr.Text)
        db22r = dyb2 * db22r
        pb4Tr = dp33qtr * Val(t1(24).Text) * dyyr / Val(m_kf_nagr.Text) ' трещина
        pb4Tr = dyb2 * pb4Tr

        ' The main dimensions are read into d0..d8 once. Later lines mix these with fresh
        ' Val(t1(..)) reads, which agree because this routine writes back only t1(17), t1(19) and
        ' t1(20).
        d4 = Val(t1(4).Text)
        d0 = Val(t1(0).Text)
        d8 = Val(t1(8).Text)
        d7 = Val(t1(7).Text)
        d2 = Val(t1(2).Text)
        d3 = Val(t1(3).Text)
        d1 = Val(t1(1).Text)
        dml = 0
        dmr = 0
        dmrtr = 0
        dmltr = 0

        ' dx1, dx3 and their group II and crack forms turn resultants back into ordinates by
        ' dividing by the length they act over. For the band, a zero Yb gives 0 instead of a
        ' division.
        dx1 = db11 / (d2 + d4)
        dx1r = db11r / (d2 + d4)
        dx1tr = pq1Tr / (d2 + d4)
        If dyb1 = 0 Then
            dx3 = 0
        Else
            dx3 = db22 / dyb1
        End If
        If dyb2 = 0 Then
            dx3r = 0
        Else
            dx3r = db22r / dyb2
        End If
        If dyb2 = 0 Then
            dx3tr = 0
        Else
            dx3tr = pb4Tr / dyb2
        End If
        ' dml and dmr start from the external loads: the moment Text3 or Text4 plus the force
        ' Text5 or Text6 times t1(4)+t1(1). Example: Text3 = 1, Text5 = 0.5 and t1(4)+t1(1) = 3.5
        ' give 2.75. Group II divides by m_kf_nagr. The crack case also applies Text2(9) and
        ' Text2(10) on the left and Text2(7) and Text2(8) on the right.
        dml = Val(Text3.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text5.Text)
        dmlr = Val(Text3.Text) / Val(m_kf_nagr.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text5.Text) / Val(m_kf_nagr.Text)
        dmltr = Val(Text3.Text) * Val(Text2(9).Text) / Val(m_kf_nagr.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text5.Text) * Val(Text2(10).Text) / Val(m_kf_nagr.Text)
        dmr = Val(Text4.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text6.Text)
        dmrr = Val(Text4.Text) / Val(m_kf_nagr.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text6.Text) / Val(m_kf_nagr.Text)
        dmrtr = Val(Text4.Text) / Val(m_kf_nagr.Text) * Val(Text2(7).Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text6.Text) / Val(m_kf_nagr.Text) * Val(Text2(8).Text)
L0:
        ' L0 is a re-entry point. The tooth values are cleared here so that each pass through L0
        ' derives them again from the boxes.
        slopeAngle = 0
        toothHeight = 0
        toothWidth = 0
        toothOffset = 0

        If Check2.CheckState = 1 And Val(t1(20).Text) > 0 Then
            toothHeight = Val(t1(19).Text)
            ' With an angle given in t1(20), the tooth offset starts at height/tg ф, with ф from
            ' t1(11). It is rounded down to 0.1 and then raised by 0.1. Example: height 0.5 and ф
            ' = 30° give 0.866, Fix(8.66) = 8, so 0.8 + 0.1 = 0.9.
            toothOffset = toothHeight / Math.Tan((Val(t1(11).Text) * 3.141592654) / 180)

            toothOffset = Fix(toothOffset * 10)
            toothOffset = (toothOffset / 10) + 0.1
            toothWidth = Val(t1(18).Text)
            slopeAngle = Val(t1(20).Text) * 3.141592654 / 180
            ' maxHeight is the rise of the sloped base over d8 − offset − width. Either the height
            ' is cut to it, or the offset moves right until the two match, so afterwards height =
            ' tg(slope)·(d8 − offset − width). Example with d8 = 3, width 0.4 and offset 0.9: at
            ' 10° the height becomes 0.300; at 20°, maxHeight 0.619 exceeds 0.5, so the offset
            ' grows by 0.119/0.364 to 1.226.
            maxHeight = Math.Tan(slopeAngle) * (d8 - toothOffset - toothWidth)

            If toothHeight > maxHeight Then
                toothHeight = maxHeight
            Else
                toothOffset = toothOffset + (maxHeight - toothHeight) / Math.Tan(slopeAngle)
            End If
            ' On the main pass the adjusted offset and height are written back into t1(17) and
            ' t1(19), so later reads of t1(19) see the adjusted height.
            If itr = 0 Then
                t1(17).Text = Format(toothOffset, "0.0##")
                t1(19).Text = Format(toothHeight, "0.0##")
            End If

        ElseIf Check2.CheckState = 1 Then
            ' If Check2 is checked but t1(20) is not positive, control skips to L1 with no tooth:
            ' slope, height, width and offset all stay 0.
            GoTo L1
        Else
            toothHeight = Val(t1(19).Text)
            toothOffset = Val(t1(17).Text)
            toothWidth = Val(t1(18).Text)
            ' Without Check2, the slope follows from the entered tooth as atan(height/(d8 − offset
            ' − width)), written to t1(20) in degrees on the main pass. Example: 0.5/(3 − 0.9 −
            ' 0.4) = 0.294 gives 16.39°. A zero length divides to Infinity, and Atan then returns
            ' π/2 instead of raising.
            slopeAngle = (toothHeight / (d8 - toothOffset - toothWidth))
            slopeAngle = Math.Atan(slopeAngle)
            If itr = 0 Then
                t1(20).Text = Format(slopeAngle / 3.141592654 * 180, "0.0##")
            End If
        End If
L1:
        halfBase = d8 / 2 ' расстояние от переднего угла подошвы до центра тяжести подошвы

        ' Moments are collected as dml and dmr, printed as Мl and Мr. The Pb2 pieces use arms
        ' nsnizu + nsverhu/3 (or height/3), nsnizu/2 and nsnizu/3. The surcharge db11 acts at
        ' (d4+d2)/2. The crack sum reuses the group II Pb2 pieces together with pq1Tr.
        dml = db1_plecho * db1 + db1_plecho_w / 2 * db1_w1 + db1_plecho_w / 3 * db1_w2 + ((d4 + d2) / 2 * db11) + dml
        dmlr = db1_plecho * db1r + db1_plecho_w / 2 * db1r_w1 + db1_plecho_w / 3 * db1r_w2 + ((d4 + d2) / 2 * db11r) + dmlr
        dmltr = db1_plecho * db1r + db1_plecho_w / 2 * db1r_w1 + db1_plecho_w / 3 * db1r_w2 + ((d4 + d2) / 2 * pq1Tr) + dmltr

        ' Arms here are measured from halfBase = d8/2. dp3 sits at halfBase − d7/2, and dp33 at
        ' halfBase + drb3_ + drb3/2 − d7; groups II and crack use drb33 instead.
        arm = halfBase - d7 / 2 ' расстояние от переднего угла подошвы до ц.т. зуба
        dml = dml + (arm * dp3) + ((halfBase + drb3_ + drb3 / 2 - d7) * dp33)
        dmlr = dmlr + (arm * dp3r) + ((halfBase + drb33_ + drb33 / 2 - d7) * dp33r)
        dmltr = dmltr + (arm * dp3r) + ((halfBase + drb33_ + drb33 / 2 - d7) * dp33tr)

        ' The sign of the arm decides the side. A positive arm adds to the left sums; a negative
        ' one adds its absolute value to the right. Example: d8 = 3, d7 = 0.9 and d0 = 0.4 give
        ' 1.5 − 0.9 − 0.2 = 0.4, so dp2 goes left.
        arm = (halfBase) - d7 - d0 / 2
        If arm >= 0 Then
            dml = dml + (arm * dp2)
            dmlr = dmlr + (arm * dp2r)
            dmltr = dmltr + (arm * p2Tr)
        Else
            dmr = dmr + (Math.Abs(arm) * dp2)
            dmrr = dmrr + (Math.Abs(arm) * dp2r)
            dmrtr = dmrtr + (Math.Abs(arm) * p2Tr)
        End If

        ' halfBase equals d8/2, so this arm is exactly 0 and dp1 adds nothing to either sum,
        ' whichever branch runs.
        arm = halfBase - d8 / 2 ' расстояние от переднего угла подошвы до ц.т. основания
        If arm >= 0 Then
            dml = dml + (arm * dp1)
            dmlr = dmlr + (arm * dp1r)
            dmltr = dmltr + (arm * p1Tr)
        Else
            dmr = dmr + (Math.Abs(arm) * dp1)
            dmrr = dmrr + (Math.Abs(arm) * dp1r)
            dmrtr = dmrtr + (Math.Abs(arm) * p1Tr)
        End If

        ' The right-side moments are the water dbw, the backfill triangle and its two water pieces
        ' (with the same arm rules as Pb2), and the band at the middle of its length, d4 + d3 − Ya
        ' − Yb/2. dmr_w keeps the water part alone.
        dmr = dmr + dbw * dbw_plecho + db2_plecho * db2 + db2_plecho_w / 2 * db2_w1 + db2_plecho_w / 3 * db2_w2 + (d4 + d3 - dya1 - dyb1 / 2) * db22
        dmrr = dmrr + dbw * dbw_plecho + db2_plecho * db2r + db2_plecho_w / 2 * db2r_w1 + db2_plecho_w / 3 * db2r_w2 + (d4 + d3 - dya2 - dyb2 / 2) * db22r
        dmrtr = dmrtr + dbw * dbw_plecho + db2_plecho * db2r + db2_plecho_w / 2 * db2r_w1 + db2_plecho_w / 3 * db2r_w2 + (d4 + d3 - dya2 - dyb2 / 2) * pb4Tr
        dmr_w = dbw * dbw_plecho

        ' The strip of soil and surcharge over d8 − d7 − d0 acts at its middle, d8 − halfBase −
        ' (d8 − d7 − d0)/2 from the centre. Example: 1.5 − 1.7/2 = 0.65.
        arm = (d8 - halfBase)
        arm = arm - ((d8 - d7 - d0) / 2)

        dmr = dmr + arm * (dp4 + dp44)
        dmrr = dmrr + arm * (dp4r + dp44r)
        dmrtr = dmrtr + arm * (dp4r + p44Tr)

        If sys1 = "" And sys2 = "" And sys3 = "" And sys4 = "" Then GoTo L0

        dmlr = dmlr
        dmrr = dmrr
        If itr = 0 And Check1.CheckState = 1 Then dmldmr()

        If sys11 = "" And sys22 = "" And sys33 = "" And sys44 = "" Then GoTo 5588

        ' These are the horizontal totals: der for group I, derr for group II and dertr for the
        ' crack case. dbw is the same in all three, and dertr uses the group II backfill pieces
        ' with the crack band pb4Tr.
        der = db2 + db22 + db2_w1 + db2_w2 + dbw
        derr = db2r + db22r + db2r_w1 + db2r_w2 + dbw
        dertr = db2r + pb4Tr + db2r_w1 + db2r_w2 + dbw

        ' Расчет по I группе предельных состояний
        ras1()
        ' The tearing, pressure and layer checks below read dgmax, dgmin, dgmaxr, dgminr, dec1 and
        ' dec2 after ras1 and gmaxmin. When dec1 or dec2 is negative, the tearing check is skipped
        ' and the next block reports the failure.
        gmaxmin()
        If dec1 < 0 Or dec2 < 0 Then
        Else
            ' проверяем отрыв
            dgma1 = dgmax
            dgma1_ = dgmaxr
            dgma2 = dgmin
            dgma2_ = dgminr
            If ikrr12 = -1 Then ikrr12 = 0
            If itr = 0 And (dgminr < 0) Then t2.Text = t2.Text + "Отрыв = |Yz'|/(Gmax'+|Yz'|)*100% = " + Format(Math.Abs((dgminr) / (dgmaxr + System.Math.Abs(dgminr)) * 100), "0.0#") + "%" + s13
            ' Tearing uses the group II pressures. With a negative minimum, the share
            ' |min|/(max+|min|)·100 is compared with 25%, and fki(1) = share/25. Example: 20 and
            ' −5 give 20%, so fki(1) = 0.8, a pass. A non-negative minimum also counts as a pass
            ' and sets ikrr12 to 1.
            If dgminr < 0 Then fki(1) = Math.Abs(dgminr / (dgmaxr + System.Math.Abs(dgminr)) * 100) / 25
            If (dgminr < 0) And (Math.Abs(dgminr / (dgmaxr + System.Math.Abs(dgminr)) * 100) > 25) Then
                t2.BackColor = System.Drawing.Color.Red
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Отрыв больше 25% " + s13
                If i_krepy <> 3 Then Exit Sub
            Else
                ikrr12 = 1
                If itr = 0 And Check1.CheckState = 1 And dgminr < 0 Then t2.Text = t2.Text + "Отрыв не превышает 25% " + s13
            End If
        End If
3322:
        If dgmaxr <= 0 Or dec1 < 0 Or dec2 < 0 Then
            ' This line is written regardless of itr and Check1, and fki(3) is marked −1. With
            ' i_krepy = 3 the run continues, and fki(3) is recomputed just below.
            t2.Text = t2.Text + "Gmax' и Gmin' < 0" + s13 + s13 + s13
            t2.BackColor = System.Drawing.Color.Red
            fki(3) = -1
            If ikrr12 = -1 Then ikrr12 = 0
            If i_krepy <> 3 Then Exit Sub
        End If
        If ikrr1 = -1 Then ikrr1 = 0
        ms1.Row = 1
        ms1.Col = 3
        st10 = ms1.Text
        ' In the base pressure check, R is read from ms1 row 1, column 3, and Gmax' must not
        ' exceed 1.2·R; fki(3) is that ratio. Example: R = 30 and Gmax' = 33 give 33/36 = 0.917, a
        ' pass.
        fki(3) = dgmaxr / (1.2 * Val(st10))
        If dgmaxr > (1.2 * Val(st10)) Then
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gmax' > 1.2 R (под подошвой)" + s13 + s13 + s13
            t2.BackColor = System.Drawing.Color.Red
            If i_krepy <> 3 Then Exit Sub
        Else
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gmax' <= 1.2 R  (под подошвой)" + s13
            ikrr1 = 1
        End If

        ' With a negative minimum only Gmax'/2 is taken as the mean; otherwise the mean of both
        ' edges is used. Example: 20 and −5 give 10. fki(7) is the mean divided by R.
        If dgminr < 0 Then
            sigmaMean = dgmaxr / 2
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "По II группе ПС Gсреднее = Gmax'/2 = " + Format(sigmaMean, "0.0##") + "т/м2" + s13
        Else
            sigmaMean = (dgminr + dgmaxr) / 2
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "По II группе ПС Gсреднее = (Gmax'+Gmin')/2 = " + Format(sigmaMean, "0.0##") + "т/м2" + s13
        End If
        If ikrr2 = -1 Then ikrr2 = 0
        fki(7) = sigmaMean / Val(st10)
        If sigmaMean > Val(st10) Then
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gсреднее > R (под подошвой)" + s13 + s13 + s13
            t2.BackColor = System.Drawing.Color.Red
            If i_krepy <> 3 Then Exit Sub
        Else
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gсреднее <= R (под подошвой)" + s13 + s13
            ikrr2 = 1
        End If

        ' проверка подстилающих слоев
        If ms1.Rows > 2 Then
            ' Layers below the base are checked when ms1 has rows beyond row 1. p0 is the mean
            ' pressure minus t1(21), and t1(21) also seeds the accumulated stress sigmaZg.
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "*** Проверка подстилающих слоев ***" + s13 + s13
            layerThick = 0
            zTotal = 0
            sigmaZg = Val(t1(21).Text)
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Дополнительное напряжение на отметке подошвы :" + s13
            p0 = (dgminr + dgmaxr) / 2 - sigmaZg
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "p0 = " + Format(p0, "0.0##") + " т/м2" + s13 + s13
            ' For each checked layer (grid row layer+1), the name and the resistance (column 3)
            ' come from that row. The thickness and weight added to z and sigmaZg come from the
            ' row above, layer.
            For layer = 1 To ms1.Rows - 2
                ms1.Row = layer + 1
                ms1.Col = 0
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Проверяем слой №" + ms1.Text + " "
                layerName = "№" + ms1.Text + " "
                ms1.Col = 1
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + ms1.Text + s13
                layerName = layerName + ms1.Text
                ms1.Row = layer
                ms1.Col = 2
                layerThick = Val(ms1.Text)
                zTotal = zTotal + layerThick
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Высота вышележащих слоев z = " + Format(zTotal, "0.0##") + " м" + s13
                ms1.Row = layer
                ms1.Col = 4
                layerWeight = Val(ms1.Text)
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Вес вышележащего слоя Y = " + Format(layerWeight, "0.0##") + " т/м3" + s13
                sigmaZg = sigmaZg + layerWeight * layerThick
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Напряжение на поверхности слоя:" + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gzg = " + Format(sigmaZg, "0.0##") + " т/м2" + s13
                depth = zTotal
                footWidth = d8
                stripMode = 0
                ' zRatio is 2z/b, with z the summed thickness and b = d8. Example: z = 2 and b = 3
                ' give 1.333. Exactly 12 is nudged to 11.999 so the row and its idx+1 neighbour
                ' stay inside the table. Above 12, the loop over layers ends with a message.
                zRatio = 2 * depth / footWidth
                If zRatio = 12 Then zRatio = 11.999
                ' The search takes the first idx where zRatio equals fs(idx) or lies below
                ' fs(idx+1), so it reads fs up to index 31.
                For idx = 1 To 30
                    If (zRatio = fs(idx)) Or (zRatio < fs(idx + 1)) Then
                        rowIndex = idx
                        Exit For
                    End If
                Next

                If zRatio > 12 Then
                    If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Значение Кси больше 12 !" + s13 + s13
                    Exit For
                End If

                ' rowFrac divides by 0.4, so neighbouring fs entries are treated as 0.4 apart.
                ' Example: zRatio 0.1 above fs(rowIndex) gives rowFrac 0.25.
                rowFrac = (zRatio - fs(CInt(rowIndex))) / 0.4
                ' stripMode is set to 0 for every layer above, so alpha always comes from the
                ' two-way fa table in the Else branch.
                If stripMode = 1 Then
                    alpha = (fkr(CInt(rowIndex)) - rowFrac * (fkr(CInt(rowIndex)) - fkr(CInt(rowIndex + 1))))
                Else
                    ' l/b uses the length in t1(22) over d8 and is capped at 10. At exactly 10 the
                    ' column is forced to 6, so colIndex+1 still names a column of fa and fn.
                    lb = Val(t1(22).Text) / footWidth
                    If lb > 10 Then lb = 10
                    For idx = 1 To 6
                        If (lb = fn(idx) Or (lb < fn(idx + 1))) Then
                            colIndex = idx
                            Exit For
                        End If
                    Next
                    If (lb = 10) Then colIndex = 6
                    colFrac = ((lb - fn(CInt(colIndex))) / (fn(CInt(colIndex + 1)) - fn(CInt(colIndex))))
                    ' alpha is bilinear. alphaLow interpolates along depth in column colIndex,
                    ' alphaHigh does the same in colIndex+1, and colFrac blends the two. Example:
                    ' 0.8 and 0.9 with colFrac 0.25 give 0.825.
                    alphaLow = (fa(CInt(rowIndex), CInt(colIndex)) - rowFrac * (fa(CInt(rowIndex), CInt(colIndex)) - fa(CInt(rowIndex + 1), CInt(colIndex))))
                    alphaHigh = fa(CInt(rowIndex), CInt(colIndex + 1)) - rowFrac * (fa(CInt(rowIndex), CInt(colIndex + 1)) - fa(CInt(rowIndex + 1), CInt(colIndex + 1)))
                    alpha = alphaLow + colFrac * (alphaHigh - alphaLow)
                End If

                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Значения по таблице 5.8 СП 22.13330.2016" + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Значение 2z/b = " + Format((2 * depth) / footWidth, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Значение l/b = " + Format(Val(t1(22).Text) / footWidth, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Значение Альфа = " + Format(alpha, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Напряжение на поверхности слоя:" + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gzp = p0*Альфа = " + Format(p0 * alpha, "0.0##") + " т/м2" + s13
                ms1.Row = layer + 1
                ms1.Col = 3
                ' The layer fails when p0·alpha + sigmaZg exceeds its resistance. Its name then
                ' goes to sikrr10, and the run stops unless i_krepy is 3.
                If (p0 * alpha) + sigmaZg > Val(ms1.Text) Then
                    If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gzp+Gzg > Rслоя = " + Format(Val(ms1.Text), "0.0##") + " т/м2" + s13 + s13 + s13
                    t2.BackColor = System.Drawing.Color.Red
                    sikrr10 = layerName
                    If ikrr10 = -1 Then ikrr10 = 0
                    If i_krepy <> 3 Then Exit Sub
                Else
                    If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Gzp+Gzg <= Rслоя =" + Format(Val(ms1.Text), "0.0##") + " т/м2" + s13 + s13
                    ikrr10 = 1
                End If
            Next layer
        End If

        ' расчет на сопротивление сдвигу
677:
        If ikrr3 = -1 Then ikrr3 = 0
        If dsys6 <> 1 Then GoTo L0
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Рис.3 Схема нагрузок на стену по I группе ПС" + s13 + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Рис.4 Схема нагрузок на стену по II группе ПС" + s13 + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "*** Расчет устойчивости положения стены против сдвига ***" + s13 + s13
        If dsys66 <> 1 Then GoTo 5588

        ' lin1 selects a single check against the fixed ratio 1.25. Otherwise, three trial angles
        ' β are each checked against Yc·Fsr/Yn. Both paths need der > 0; with der not positive no
        ' sliding check runs, and ikrr3 keeps the value set above.
        If lin1.Checked = True Then
            If der > 0 Then
                closeBracket = ")"
                If Val(Text5.Text) > 0 Then qlPlus = "+Qл" : qlMinus = "-Qл" Else qlPlus = "" : qlMinus = ""
                If Val(Text6.Text) > 0 Then qrPlus = "+Qп" : qrMinus = "-Qп" Else qrPlus = "" : qrMinus = ""
                ' Under m_otpor the Pb2 pieces count as a resisting force pb2Part, scaled by (1 −
                ' dak) when dak is nonzero. Example: 0.776 with dak = 0.5 gives 0.388. Without
                ' m_otpor both the force and its report text are empty.
                If m_otpor.Checked Then
                    pb2Plus = "+Pb2(I)"
                    pb2Minus = "-Pb2(I)"
                    pb2Total = db1 + db1_w1 + db1_w2
                    pb2Part = db1 + db1_w1 + db1_w2
                End If
                If Not m_otpor.Checked Then
                    pb2Minus = ""
                    pb2Plus = ""
                    pb2Total = 0
                    pb2Part = 0
                End If
                If dak <> 0 And m_otpor.Checked Then
                    pb2Plus = "+Pb2(I)*(1-" + Format(dak, "0.00") + ")"
                    pb2Minus = "-Pb2(I)*(1-" + Format(dak, "0.00") + ")"
                    pb2Part = (db1 + db1_w1 + db1_w2) * (1 - dak)
                End If
                If pb2Plus <> "" Then pb2Cos = "*cos(a)" Else pb2Cos = ""
                If qlPlus <> "" Then qlCos = "*cos(a)" Else qlCos = ""

                If slopeAngle = 0 Then
                    dfsa = der + Val(Text6.Text)
                    ' For a flat base, Fsa = der + Text6 and Fsr = dp·t1(12) + pb2Part + Text5,
                    ' and dfu keeps dp. Example: dp = 20, t1(12) = 0.5, pb2Part = 0.388 and Text5
                    ' = 0 give 10.388 against Fsa = 6. The ratio 1.731 ≥ 1.25 passes, with fki(0)
                    ' = 0.722.
                    fsr = dp * Val(t1(12).Text) + pb2Part + Val(Text5.Text)
                    dfu = dp
                    If itr = 0 And Check1.CheckState = 1 Then
                        t2.Text = t2.Text + "Сдвигающая сила по I группе ПС Fsa = Pb3(I)+Pb4(I)" + qrPlus + " = " + Format(dfsa, "0.0##") + "т" + s13
                        If ib_ugv = 1 Then
                            t2.Text = t2.Text + "Сдвигающая сила с учетом давления воды по I группе ПС Fsa(w)=Pb3(I)+Pb4(I)+Pbw" + qrPlus + " = " + Format(dfsa, "0.0##") + "т" + s13
                        End If
                    End If
                    If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Удерживающая сила по I группе ПС Fsr = P(I)*Коэф.тр." + qlPlus + pb2Plus + " = " + Format(fsr, "0.0##") + "т" + s13
                    fki(0) = 1.25 / (fsr / dfsa)
                    If fsr / dfsa < 1.25 Then
                        If itr = 0 And Check1.CheckState = 1 Then
                            If ib_ugv <> 1 Then
                                t2.Text = t2.Text + "Сдвиг влево! Fsr/Fsa = " + Format(fsr / dfsa, "0.0##") + " < 1.25" + s13
                            End If
                            If ib_ugv = 1 Then
                                t2.Text = t2.Text + "Сдвиг влево! Fsr/Fsa(w) = " + s13 + Format(fsr / dfsa, "0.0##") + " < 1.25" + s13
                            End If
                        End If
                        t2.BackColor = System.Drawing.Color.Red
                        If i_krepy <> 3 Then Exit Sub
                    Else
                        If itr = 0 And Check1.CheckState = 1 Then
                            If ib_ugv <> 1 Then
                                t2.Text = t2.Text + "Сдвига нет. Fsr/Fsa = " + Format(fsr / dfsa, "0.0##") + " >= 1.25" + s13
                            End If
                            If ib_ugv = 1 Then
                                t2.Text = t2.Text + "Сдвига нет. Fsr/Fsa(w) = " + s13 + Format(fsr / dfsa, "0.0##") + " >= 1.25" + s13
                            End If
                        End If
                        ikrr3 = 1
                    End If
                Else
                    ' сдвигающая и удерживающая силы при наклонной подошве
                    dfsa = (der + Val(Text6.Text)) * Math.Cos(slopeAngle) - dp * Math.Sin(slopeAngle)
                    ' For a sloped base, forces are projected on the base plane with H = der +
                    ' Text6: Fsa = H·cos a − P·sin a and Fu = P·cos a + (H − Text5 − pb2Part)·sin
                    ' a. Hence Fsr = Fu·t1(12) + (pb2Part + Text5)·cos a. Example at a = 10° with
                    ' the numbers above: Fsa = 2.436, Fu = 20.67 and Fsr = 10.72, ratio 4.40.
                    fsr = (dp * Math.Cos(slopeAngle) + (der + Val(Text6.Text) - Val(Text5.Text) - pb2Part) * Math.Sin(slopeAngle)) * Val(t1(12).Text) + pb2Part * Math.Cos(slopeAngle) + Val(Text5.Text) * Math.Cos(slopeAngle)
                    dfu = dp * Math.Cos(slopeAngle) + (der + Val(Text6.Text) - Val(Text5.Text) - pb2Part) * Math.Sin(slopeAngle)
                    If itr = 0 And Check1.CheckState = 1 Then
                        If ib_ugv <> 1 Then
                            t2.Text = t2.Text + "Сдвигающая сила по I группе ПС Fsa =" + s13 + "(Pb3(I)+Pb4(I)" + qrPlus + closeBracket + "*cos(a) - P(I)*sin(a) = " + Format(dfsa, "0.0##") + "т" + s13
                        End If
                        If ib_ugv = 1 Then
                            t2.Text = t2.Text + "Сдвигающая сила по I группе ПС Fsa(w) =" + s13 + "(Pb3(I)+Pb4(I)+Pbw" + qrPlus + closeBracket + "*cos(a) - P(I)*sin(a) = " + Format(dfsa, "0.0##") + "т" + s13
                        End If
                    End If
                    If itr = 0 And Check1.CheckState = 1 Then
                        t2.Text = t2.Text + "Удерживающая сила по I группе ПС Fsr = " + s13 + "Кф.тр*((P(I)*cos(a)+(Pb3(I)+Pb4(I)" + qrPlus + qlMinus + pb2Minus + closeBracket + "*sin(a))" + pb2Plus + pb2Cos + qlPlus + qlCos + " = " + Format(fsr, "0.0##") + "т" + s13
                    End If
                    fki(0) = 1.25 / (fsr / dfsa)
                    If fsr / dfsa < 1.25 Then
                        If itr = 0 And Check1.CheckState = 1 Then
                            If ib_ugv <> 1 Then
                                t2.Text = t2.Text + "Сдвиг влево! Fsr/Fsa = " + Format(fsr / dfsa, "0.0##") + " < 1.25" + s13 + s13
                            End If
                            If ib_ugv = 1 Then
                                t2.Text = t2.Text + "Сдвиг влево! Fsr/Fsa(w) = " + Format(fsr / dfsa, "0.0##") + " < 1.25" + s13 + s13
                            End If
                        End If
                        t2.BackColor = System.Drawing.Color.Red
                        If i_krepy <> 3 Then Exit Sub
                    Else
                        ikrr3 = 1
                        If itr = 0 And Check1.CheckState = 1 Then
                            If ib_ugv <> 1 Then
                                t2.Text = t2.Text + "Сдвига нет. Fsr/Fsa = " + Format(fsr / dfsa, "0.0##") + " >= 1.25" + s13 + s13
                            End If
                            If ib_ugv = 1 Then
                                t2.Text = t2.Text + "Сдвига нет. Fsr/Fsa(w) = " + Format(fsr / dfsa, "0.0##") + " >= 1.25" + s13 + s13
                            End If
                        End If
                    End If
                End If
            End If
        Else
            If der > 0 Then
                closeBracket = ")"
                If Val(Text2(0).Text) > 0 Then
                    pwMark = "+Pв"
                Else
                    pwMark = ""
                End If
                If Val(Text5.Text) > 0 Then qlPlus = "+Qл" : qlMinus = "-Qл" Else qlPlus = "" : qlMinus = ""
                If Val(Text6.Text) > 0 Then qrPlus = "+Qп" : qrMinus = "-Qп" Else qrPlus = "" : qrMinus = ""
                ' In this branch pb2Part is a factor, 1 − dak or 1, that later scales Er; it is
                ' not a force as in the lin1 branch.
                If dak <> 0 And m_otpor.Checked Then pb2Plus = "*(1-" + Format(dak, "0.00") + ")" : pb2Part = 1 - dak Else pb2Plus = "" : pb2Part = 1

                ' Only a flat base is handled here. With a nonzero slopeAngle this block computes
                ' no sliding result and leaves dfu unchanged.
                If slopeAngle = 0 Then
                    dfsa = der + Val(Text6.Text)
                    If itr = 0 And Check1.CheckState = 1 Then
                        ' The first report line prints Fsa without the water part dbw; dfsa itself
                        ' includes it.
                        t2.Text = t2.Text + "Сдвигающая сила по I группе ПС Fsa=Pb3(I)+Pb4(I)" + qrPlus + " = " + Format(dfsa - dbw, "0.0##") + "т" + s13
                        If ib_ugv = 1 Then
                            t2.Text = t2.Text + "Сдвигающая сила с учетом давления воды по I группе ПС Fsa(w)=Pb3(I)+Pb4(I)+Pbw" + qrPlus + " = " + Format(dfsa, "0.0##") + "т" + s13
                        End If
                    End If
                    dfi2 = Val(t1(11).Text) * 3.141592654 / 180

                    ' расчет при Бета=0, Бета=ФI/2 и Бета=ФI
                    fuMin = 0
                    For pass = 1 To 3
                        ' Each pass rereads the weight, ф and c from ms1 row 1, columns 5, 6 and
                        ' 7. The pass 1 caps on ф, c and Yr therefore do not carry into passes 2
                        ' and 3.
                        ms1.Row = 1
                        ms1.Col = 5
                        gammaI = Val(ms1.Text)
                        ms1.Col = 6
                        phi = Val(ms1.Text)
                        ms1.Col = 7
                        cohesion = Val(ms1.Text)

                        If pass = 1 Then
                            beta = 0
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + s13 + "Расчет удерживающей силы Fsr при Бета=0 :" + s13
                            ' The caps apply only for β = 0, and only when i_krepy is not 3: ф at
                            ' most 30 and c at most 0.5.
                            If phi > 30 And i_krepy <> 3 Then
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При Бета=0 и ФI>30 градусов принимаем ФI=30" + s13
                                phi = 30
                            End If
                            If cohesion > 0.5 And i_krepy <> 3 Then
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При Бета=0 и CI>0.5т/м2 принимаем CI=0.5т/м2" + s13
                                cohesion = 0.5
                            End If
                        End If

                        If pass = 2 Then
                            ' β is taken from ф in degrees before the conversion to radians below,
                            ' so that conversion has to stay after these assignments.
                            beta = (phi / 2) * 3.141592654 / 180
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + s13 + "Расчет удерживающей силы Fsr при Бета=ФI/2 :" + s13
                        End If

                        If pass = 3 Then
                            beta = (phi) * 3.141592654 / 180
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + s13 + "Расчет удерживающей силы Fsr при Бета=ФI :" + s13
                        End If

                        phi = phi * 3.141592654 / 180

                        If m_otpor.Checked Then
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Высота призмы выпора грунта по формуле 24:" + s13
                            ' Example: t1(2)+t1(4) = 1.5 gives hr = 1.5 at β = 0. With β = 15° and
                            ' t1(8) = 3 it becomes 1.5 + 0.804 = 2.304.
                            hr = Val(t1(2).Text) + Val(t1(4).Text) + Val(t1(8).Text) * Math.Tan(beta)
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "hr = h+h1+B*tg(Бета) = " + Format(hr, "0.0##") + "м" + s13
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэфф. пассивного сопротивления грунта по формуле 23:" + s13
                            ' Yr = tg²(45° + ф/2), where 0.7853981635 is 45° in radians. Example:
                            ' ф = 30° gives tg²60° = 3.0, which pass 1 then cuts to 1 unless
                            ' i_krepy is 3.
                            yr = Math.Tan(0.7853981635 + phi / 2) ^ 2
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Yr = (tg(45+ФI/2))^2 = " + Format(yr, "0.0##") + s13
                            If pass = 1 And yr > 1 And i_krepy <> 3 Then
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "При Бета=0 и Yr>1 принимаем Yr=1" + s13
                                yr = 1
                            End If
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Пассивное сопротивление грунта по формуле 22:" + s13
                            ' Passive resistance. Example at β = 0 with Yr capped to 1:
                            ' 1.8·1.5²/2 = 2.03 т. The cohesion term is 0 because Yr − 1 = 0.
                            ' At ФI = 0 the cohesion term tends to 2·CI·hr, and is 0 once Yr is capped at 1.
                            er = (gammaI * hr ^ 2 * yr / 2 + If(phi > 0, cohesion * hr * (yr - 1) / Math.Tan(phi), If(yr > 1, 2 * cohesion * hr, 0))) * pb2Part
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Er = (YI*hr*hr*Yr/2+CI*hr*(Yr-1)/tg(фI))" + pb2Plus + qlPlus + " = " + Format(er, "0.0##") + "т" + s13
                        Else
                            er = 0
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Пассивное сопротивление не учитываем: Er=0" + s13
                        End If

                        ' With i_krepy = 3, the first pass stores derr_grunt = 2·Er/hr, the base
                        ' ordinate of a triangle over hr whose resultant is Er.
                        If i_krepy = 3 And pass = 1 Then derr_grunt = er * 2 / hr
                        note = ""
                        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Сумма проекции сил на вертикальную плоскость по формуле 21:" + s13
                        ' Fu, the vertical sum, adds Text2(0), Fsa·tg(ф' + E), the soil above the
                        ' base times 1.2, and γ·tg β·B²/2. Example of the last term: γ = 1.8, β =
                        ' 15° and B = 3 give 1.8·0.268·9/2 = 2.17.
                        If ib_ugv = 0 Then
                            dfu = Val(Text2(0).Text) + dfsa * Math.Tan(dfi2 + dee) + Val(t1(25).Text) * 1.2 * ((d3 + d4) * (d3 + d4) * Math.Tan(dee) / 2 + (d8 - d7 - d0) * (d2 + d4))
                            dfu = dfu + gammaI * Math.Tan(beta) * Val(t1(8).Text) ^ 2 / 2
                            ' When (d3+d4)·tg E is less than d7 + d0, that difference times d3 +
                            ' d4 is also added, with t1(25)·1.2.
                            If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
                                dfu = dfu + (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4) * Val(t1(25).Text) * 1.2
                            End If
                        End If
                        If ib_ugv = 1 Then
                            ' With water, the friction term uses Fsa − dbw, and each soil piece
                            ' takes tb2 below tb1 and t1(25) above, times 1.2. For ib_ugv = 1 the
                            ' strip over d8 − d7 − d0 takes tb2 over d4 + d2 and then subtracts
                            ' (d3 − tb1 − d2) with no factor.
                            dfu = Val(Text2(0).Text) + (dfsa - dbw) * Math.Tan(dfi2 + dee)
                            dfu = dfu + (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb2.Text) / 2 * 1.2
                            dfu = dfu + ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
                            dfu = dfu + Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(25).Text) / 2 * 1.2
                            dfu = dfu + (d8 - d7 - d0) * (d4 + d2) * Val(tb2.Text) * 1.2
                            dfu = dfu - (d8 - d7 - d0) * (d3 - Val(tb1.Text) - d2) * 1
                            If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
                                dfu = dfu + (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(25).Text) * 1.2
                                dfu = dfu + (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
                            End If
                            dfu = dfu + gammaI * Math.Tan(beta) * Val(t1(8).Text) ^ 2 / 2
                        End If
                        If ib_ugv > 1 Then
                            dfu = Val(Text2(0).Text) + (dfsa - dbw) * Math.Tan(dfi2 + dee)
                            dfu = dfu + (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb2.Text) / 2 * 1.2
                            dfu = dfu + ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
                            dfu = dfu + Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(25).Text) / 2 * 1.2
                            dfu = dfu + (d8 - d7 - d0) * (d4 + d3 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
                            dfu = dfu + (d8 - d7 - d0) * (d2 - (d3 - Val(tb1.Text))) * Val(t1(25).Text) * 1.2
                            If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
                                dfu = dfu + (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(25).Text) * 1.2
                                dfu = dfu + (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
                            End If
                            dfu = dfu + gammaI * Math.Tan(beta) * Val(t1(8).Text) ^ 2 / 2
                        End If

                        ' fuMin keeps the smallest Fu of the passes, with 0 read as not yet set.
                        ' After the loop, dfu takes it for the base strength check. Example: 25,
                        ' 24 and 26 leave 24.
                        If fuMin > dfu Or fuMin = 0 Then
                            fuMin = dfu
                        End If

                        If itr = 0 And Check1.CheckState = 1 And ib_ugv = 0 Then
                            If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
                                t2.Text = t2.Text + "Fu = Fsa*tg(ФI'+E)+YI'*1.2*[(h2+h)*(B-(B-B1-b))/2+(B-B1-b)*(h+h1)+(B1+b-tg(E)*(h+h2))*(h+h1)]+" + s13
                            Else
                                t2.Text = t2.Text + "Fu = Fsa*tg(ФI'+E)+YI'*1.2*[(h2+h)*(B-(B-B1-b))/2+(B-B1-b)*(h+h1)]+" + s13
                            End If
                            t2.Text = t2.Text + "+(B-B1-b)*(h+h1)]+YI*tg(бета)*B*B/2" + pwMark + " = " + Format(dfu, "0.0##") + "т" + s13
                        End If
                        If itr = 0 And Check1.CheckState = 1 And ib_ugv > 0 Then
                            t2.Text = t2.Text + "Fu = " + Format(dfu, "0.0##") + "т" + s13 + s13
                        End If

                        ' While m_trenie is disabled, Fsr = Fu·tg(ф − β) + B·c + Er + Text5 when
                        ' m_sdvig_ydk is checked and c is not 0; otherwise 0.67·ф replaces ф.
                        ' Example: ф = 30° and β = 15° give tg(20.1° − 15°) = 0.089. At β = ф the
                        ' first form's friction part is 0.
                        If m_trenie.Enabled = False Then
                            If m_sdvig_ydk.Checked = True And cohesion <> 0 Then
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Удерживающая сила по формуле 3 [СП43]:" + s13
                                fsr = dfu * Math.Tan(phi - beta) + Val(t1(8).Text) * cohesion + er + Val(Text5.Text)
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Fsr = Fu*tg(ФI-Бета)+B*CI+Er" + qlPlus + " = " + Format(fsr, "0.0##") + "т" + s13
                            Else
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Удерживающая сила по формуле 3 [СП43]:" + s13
                                fsr = dfu * Math.Tan(0.67 * phi - beta) + Val(t1(8).Text) * cohesion + er + Val(Text5.Text)
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Fsr = Fu*tg(Ydk*ФI-Бета)+B*CI+Er" + qlPlus + " = " + Format(fsr, "0.0##") + "т" + s13
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Значение Ydk = 0.67 (Таблица Д.1 СП381.1325800.2018)" + s13
                            End If
                        Else
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Удерживающая сила по формуле 25:" + s13
                            ' Otherwise Fsr = Fu·f + Er, with f from t1(12) capped at 0.65; Text5
                            ' is not added in this form.
                            If Val(t1(12).Text) > 0.65 Then
                                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Принимаем коэф.трения = 0.65" + s13
                                fsr = dfu * 0.65 + er
                            Else
                                fsr = dfu * Val(t1(12).Text) + er
                            End If
                            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Fsr = Fu*Коэф.трения+Er = " + Format(fsr, "0.0##") + "т" + s13
                        End If

                        ' ratio compares Fsa with Yc·Fsr/Yn, and fki(0) keeps the largest ratio of
                        ' the passes. Each pass can paint t2 red or set ikrr3 to 1 on its own.
                        ratio = dfsa / (dyc * fsr / dyn)
                        If ratio > fki(0) Then fki(0) = ratio
                        If dfsa > dyc * fsr / dyn Then
                            If itr = 0 And Check1.CheckState = 1 Then
                                If ib_ugv <> 1 Then
                                    t2.Text = t2.Text + "Сдвиг влево! Fsa > Yc*Fsr/Yn = " + Format(dyc * fsr / dyn, "0.0##") + "т" + s13
                                End If
                                If ib_ugv = 1 Then
                                    t2.Text = t2.Text + "Сдвиг влево! Fsa(w) > Yc*Fsr/Yn = " + Format(dyc * fsr / dyn, "0.0##") + "т" + s13
                                End If
                            End If
                            t2.BackColor = System.Drawing.Color.Red
                            If i_krepy <> 3 Then Exit Sub
                        Else
                            If itr = 0 And Check1.CheckState = 1 Then
                                If ib_ugv <> 1 Then
                                    t2.Text = t2.Text + "Сдвига нет. Fsa <= Yc*Fsr/Yn = " + Format(dyc * fsr / dyn, "0.0##") + "т" + s13
                                End If
                                If ib_ugv = 1 Then
                                    t2.Text = t2.Text + "Сдвига нет. Fsa(w) <= Yc*Fsr/Yn = " + Format(dyc * fsr / dyn, "0.0##") + "т" + s13
                                End If
                            End If
                            ikrr3 = 1
                        End If

                        ' With i_krepy = 3 the loop counter is pushed to 3, so only the β = 0 pass
                        ' runs.
                        If i_krepy = 3 Then pass = 3
                    Next
                    dfu = fuMin
                End If
            End If
        End If

        pb2I = db1 + db11 + db1_w1 + db1_w2
        pb2II = db1r + db11r + db1r_w1 + db1r_w2
        pb2Tr = db1r + pq1Tr + db1r_w1 + db1r_w2
        If dsys5 <> 5 Then GoTo L0
        If dsys55 <> 5 Then GoTo 5588

        ' расчет устойчивости против опрокидывания
        dmu = dp4 * (d8 - d7 - d0) / 2 + dp2 * (d8 - d7 - d0 / 2) + dp1 * d8 / 2 + dp3 * (d8 - d7 / 2) + dp33 * (d8 + drb3_ + drb3 / 2 - d7)
        ' This is the first overturning case. The retaining moments measure every weight arm from
        ' the same base end: dp4 at half of d8 − d7 − d0, dp2 at d8 − d7 − d0/2, dp1 at d8/2 and
        ' dp3 at d8 − d7/2. The overturning moments reuse the backfill, water and band arms from
        ' above, and Text3 to Text6 go on both sides.
        muTr = dp4r * (d8 - d7 - d0) / 2 + p2Tr * (d8 - d7 - d0 / 2) + dp1 * d8 / 2 + dp3r * (d8 - d7 / 2) + dp33tr * (d8 + drb3_ + drb33 / 2 - d7)
        dmo = dbw * dbw_plecho + db2_plecho * db2 + db2_w1 * db2_plecho_w / 2 + db2_w2 * db2_plecho_w / 3 + (d4 + d3 - dya1 - dyb1 / 2) * db22
        moTr = dbw * dbw_plecho + db2_plecho * db2r + db2r_w1 * db2_plecho_w / 2 + db2r_w2 * db2_plecho_w / 3 + (d4 + d3 - dya2 - dyb2 / 2) * pb4Tr
        dmu = dmu + Val(Text3.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text5.Text)
        muTr = muTr + Val(Text3.Text) * Val(Text2(9).Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text5.Text) * Val(Text2(10).Text)
        dmo = dmo + Val(Text4.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text6.Text)
        moTr = moTr + Val(Text4.Text) * Val(Text2(7).Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text6.Text) * Val(Text2(8).Text)
        If itr = 0 And m_oprokid.Checked And Check1.CheckState = 1 Then dmodmu()
        ' moSaved and muSaved keep the first case's moments, because dmo and dmu are overwritten
        ' by the second case.
        moSaved = dmo
        muSaved = dmu
        If ikrr4 = -1 Then ikrr4 = 0
        ' The check is made only when m_oprokid is checked and Mo > 0; otherwise it counts as
        ' passed.
        If m_oprokid.Checked And dmo > 0 Then
            ' fki(2) is Yn divided by Mu/Mo. Example: Mu = 60, Mo = 20 and Yn = 1.1 give 3 ≥ 1.1,
            ' a pass, with fki(2) = 0.367.
            fki(2) = dyn / (dmu / dmo)
            If dmu / dmo < dyn Then
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Опрокидывание влево ! Му/Мо = " + Format(dmu / dmo, "0.0##") + " < " + Format(dyn, "0.00") + s13 + s13
                t2.BackColor = System.Drawing.Color.Red
                If i_krepy <> 3 Then Exit Sub
            Else
                ikrr4 = 1
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Опрокидывания нет. Му/Мо = " + Format(dmu / dmo, "0.0##") + " >= " + Format(dyn, "0.00") + s13 + s13
            End If
        Else
            ikrr4 = 1
        End If

        ' Second case: dp33 and the surcharge band are left out, and the external loads are
        ' added only when m_bez_ml is not checked. fki(2) keeps the larger of the two ratios.
        dmu = dp4 * (d8 - d7 - d0) / 2 + dp2 * (d8 - d7 - d0 / 2) + dp1 * d8 / 2 + dp3 * (d8 - d7 / 2)
        muTr = dp4r * (d8 - d7 - d0) / 2 + p2Tr * (d8 - d7 - d0 / 2) + dp1 * d8 / 2 + dp3r * (d8 - d7 / 2)
        dmo = db2_plecho * db2 + db2_w1 * db2_plecho_w / 2 + db2_w2 * db2_plecho_w / 3 + dbw * dbw_plecho
        moTr = db2_plecho * db2r + db2r_w1 * db2_plecho_w / 2 + db2r_w2 * db2_plecho_w / 3 + dbw * dbw_plecho
        If Not m_bez_ml.Checked Then
            dmu = dmu + Val(Text3.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text5.Text)
            muTr = muTr + Val(Text3.Text) * Val(Text2(9).Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text5.Text) * Val(Text2(10).Text)
            dmo = dmo + Val(Text4.Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text6.Text)
            moTr = moTr + Val(Text4.Text) * Val(Text2(7).Text) + (Val(t1(4).Text) + Val(t1(1).Text)) * Val(Text6.Text) * Val(Text2(8).Text)
        End If
        If ikrr5 = -1 Then ikrr5 = 0
        If itr = 0 And m_oprokid.Checked And Check1.CheckState = 1 Then dmodmu1()
        If m_oprokid.Checked And dmo > 0 Then
            ratio = dyn / (dmu / dmo)
            If fki(2) < ratio Then fki(2) = ratio
            If dmu / dmo < dyn Then
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Опрокидывание влево ! Му/Мо = " + Format(dmu / dmo, "0.0##") + " < " + Format(dyn, "0.00") + s13 + s13
                t2.BackColor = System.Drawing.Color.Red
                If i_krepy <> 3 Then Exit Sub
            Else
                ikrr5 = 1
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Опрокидывания нет. Му/Мо = " + Format(dmu / dmo, "0.0##") + " >= " + Format(dyn, "0.00") + s13 + s13
            End If
        Else
            ikrr5 = 1
        End If

        ' проверка прочности основания
        If ikrr11 = -1 Then ikrr11 = 0
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "*** Проверка прочности основания ***" + s13 + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Cумма проекции всех сил на вертикальную плоскость:" + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Fu = " + Format(dfu, "0.0##") + "т" + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Суммарный момент М0 = Мr(I)-Мl(I) = " + Format(dmr - dml, "0.0##") + "тм" + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Эксцентриситет e = М0/Fu = " + Format((dmr - dml) / dfu, "0.0##") + "м" + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Проверяем условие:" + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "e <= B/3 = " + Format(Val(t1(8).Text) / 3, "0.0##") + "м" + s13
        If (dmr - dml) / dfu <= Val(t1(8).Text) / 3 Then
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Условие выполняется" + s13
        Else
            If dfu <> 0 Then
                fki(8) = (dmr - dml) / dfu / (Val(t1(8).Text) / 3)
            Else
                fki(8) = 2
            End If
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Условие e <= B/3 не выполняется !" + s13 + s13 + s13
            t2.BackColor = System.Drawing.Color.Red
            fki(8) = -2
            If i_krepy <> 3 Then Exit Sub
        End If
        ' b' = B − 2e; the example above gives 3 − 0.833 = 2.167.
        bReduced = Val(t1(8).Text) - 2 * (dmr - dml) / dfu
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Приведенная ширина подошвы по формуле (29) b' = b-2*e = " + Format(bReduced, "0.0##") + "м" + s13 + s13
        ' m_yc4, m_yc5 and m_yc6 switch to the rock check Fu ≤ Yc·Rc·b'/Yn, with Rc from ms1 row
        ' 1, column 3. Example: Rc = 100, b' = 2.167, Yc = 1 and Yn = 1.1 give 197.
        If m_yc4.Checked Or m_yc5.Checked Or m_yc6.Checked Then
            ms1.Row = 1
            ms1.Col = 3
            st10 = ms1.Text
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Предел прочности скалы Rc = " + Format(Val(st10), "0.0##") + "т/м2" + s13
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Предельное сопротивление по формуле (34) Nu = Rc*b' = " + Format(Val(st10) * bReduced, "0.0##") + "т/м2" + s13
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Проверяем условие (26):" + s13
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Fu <= Yc*Nu/Yn = " + Format(dyc * Val(st10) * bReduced / dyn, "0.0##") + "т" + s13 + s13
            ' A zero limit sets fki(8) to 2 instead of dividing.
            If dyc * Val(st10) * bReduced / dyn <> 0 Then
                fki(8) = dfu / (dyc * Val(st10) * bReduced / dyn)
            Else
                fki(8) = 2
            End If
            If dfu <= dyc * Val(st10) * bReduced / dyn Then
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Условие Fu <= Yc*Nu/Yn выполняется" + s13
                ikrr11 = 1
            Else
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Условие Fu <= Yc*Nu/Yn не выполняется !" + s13 + s13 + s13
                t2.BackColor = System.Drawing.Color.Red
                If i_krepy <> 3 Then Exit Sub
            End If
        Else
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Угол наклона к вертикали равнодействующей внешней нагрузки по формуле (27):" + s13
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "б1 = arctg(Fsa/Fu) = " + Format(57.29577950560105 * Math.Atan(dfsa / dfu), "0.0##") + "градусы" + s13
            ' δ1 = atan(Fsa/Fu) must lie between 0 and 30 degrees; 57.2957... converts radians to
            ' degrees. Example: 6/24 gives 14.04°.
            If 57.29577950560105 * Math.Atan(dfsa / dfu) < 0 Or 57.29577950560105 * Math.Atan(dfsa / dfu) > 30 Then
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Недопустимый угол !" + s13 + s13 + s13
                t2.BackColor = System.Drawing.Color.Red
                fki(8) = -1
                If i_krepy <> 3 Then Exit Sub
            End If
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Tg(б1) = Fsa/Fu = " + Format(dfsa / dfu, "0.0##") + s13
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Проверяем условие:" + s13
            ms1.Row = 1
            ms1.Col = 6
            phiDeg = Val(ms1.Text)
            phiRow = 1
            angleCol = 1
            If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "tg(б1) < Sin(фI) = " + Format(Math.Sin(phiDeg * 3.141592654 / 180), "0.0##") + s13 + s13
            ' The soil strength check runs only when tg δ1 < sin ф and i_krepy is not 3. Otherwise
            ' the Else branch counts the check as passed.
            If dfsa / dfu < Math.Sin(phiDeg * 3.141592654 / 180) And i_krepy <> 3 Then
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Выполняем расчет прочности грунтового основания" + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Коэффициенты несущей способности по таблице (5):" + s13
                ' The ф loop builds the intervals 0–5, 5–10 and 10–15, then steps of 1 from 15–16
                ' up to 29–30, by rewriting its own counter; phiRow counts the intervals. phiFrac
                ' places ф in the first interval whose top reaches it. Example: ф = 12 gives row 3
                ' and 0.4; ф = 23.5 gives row 12 (23–24) and 0.5.
                For phiHigh = 0 To 30
                    If phiHigh = 11 Then
                        phiLow = 10
                        phiHigh = 15
                    End If
                    If phiHigh = 6 Then
                        phiLow = 5
                        phiHigh = 10
                    End If
                    If phiHigh = 0 Then
                        phiLow = 0
                        phiHigh = 5
                    End If
                    If Not (phiHigh < 16) Then phiLow = phiHigh - 1
                    If phiDeg <= phiHigh Then
                        phiFrac = (phiDeg - phiLow) / (phiHigh - phiLow)
                        GoTo L2
                    End If
                    phiRow = phiRow + 1
                Next
                ' Above 30, the loop runs out, phiFrac becomes 1 and phiHigh ends at 31. The step
                ' after the angle loop then moves phiRow back one, so the values at the top of the
                ' last interval are used.
                phiFrac = 1
L2:
                ' The angle loop builds 0–5, 5–10 and so on up to 25–30 in the same way. Example:
                ' δ1 = 14.04° falls in column 3 (10–15) with angleFrac 0.808.
                For angleHigh = 0 To 30 Step 5
                    If angleHigh = 0 Then
                        angleLow = 0
                        angleHigh = 5
                    End If
                    If angleHigh > 5 Then angleLow = angleHigh - 5
                    If 57.29577950560105 * Math.Atan(dfsa / dfu) <= angleHigh Then
                        angleFrac = (57.29577950560105 * Math.Atan(dfsa / dfu) - angleLow) / (angleHigh - angleLow)
                        Exit For
                    End If
                    angleCol = angleCol + 1
                Next
7277:
                ny = -1
                nq = -1
                nc = -1
                If phiHigh = 31 Then phiRow = phiRow - 1
                ' An fny entry of −1 at any of the four corners sets all three factors to 0.
                If fny(phiRow, angleCol) = -1 Then
                    ny = 0
                    nq = 0
                    nc = 0
                End If
                If fny(phiRow, angleCol + 1) = -1 Then
                    ny = 0
                    nq = 0
                    nc = 0
                End If
                If fny(phiRow + 1, angleCol) = -1 Then
                    ny = 0
                    nq = 0
                    nc = 0
                End If
                If fny(phiRow + 1, angleCol + 1) = -1 Then
                    ny = 0
                    nq = 0
                    nc = 0
                End If
                ' For these ф values phiFrac is 1, so only row phiRow+1 enters the result. If its
                ' right-hand corner is not −1, nq is set to 1, so the interpolation still runs
                ' even when a lower-row entry was −1.
                If (phiDeg = 5 Or phiDeg = 10 Or phiDeg = 15 Or phiDeg = 16 Or phiDeg = 21 Or phiDeg = 26) And fny(phiRow + 1, angleCol + 1) <> -1 Then
                    nq = 1
                End If
                ' nq = 0 marks the skip. Otherwise, Ny, Nq and Nc are each interpolated along ф in
                ' two angle columns, then across by angleFrac.
                If nq = 0 Then
                Else
                    nyLow = fny(phiRow, angleCol) + (fny(phiRow + 1, angleCol) - fny(phiRow, angleCol)) * phiFrac
                    nyHigh = fny(phiRow, angleCol + 1) + (fny(phiRow + 1, angleCol + 1) - fny(phiRow, angleCol + 1)) * phiFrac
                    ny = nyLow + (nyHigh - nyLow) * angleFrac
                    nqLow = fnq(phiRow, angleCol) + (fnq(phiRow + 1, angleCol) - fnq(phiRow, angleCol)) * phiFrac
                    nqHigh = fnq(phiRow, angleCol + 1) + (fnq(phiRow + 1, angleCol + 1) - fnq(phiRow, angleCol + 1)) * phiFrac
                    nq = nqLow + (nqHigh - nqLow) * angleFrac
                    ncLow = fnc(phiRow, angleCol) + (fnc(phiRow + 1, angleCol) - fnc(phiRow, angleCol)) * phiFrac
                    ncHigh = fnc(phiRow, angleCol + 1) + (fnc(phiRow + 1, angleCol + 1) - fnc(phiRow, angleCol + 1)) * phiFrac
                    nc = ncLow + (ncHigh - ncLow) * angleFrac
                End If
2348:
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Ny = " + Format(ny, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Nq = " + Format(nq, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Nc = " + Format(nc, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Предельное сопротивление по формуле (28):" + s13
                ms1.Row = 1
                ms1.Col = 5
                If ib_ugv = 0 Then
                    ' This is Nu by formula 28, with b' and the weight from ms1 row 1, column 5.
                    ' For ib_ugv 0 the Nq term uses t1(25) times t1(4)+t1(2).
                    nu = ny * bReduced * Val(ms1.Text) + nq * Val(t1(25).Text) * (Val(t1(4).Text) + Val(t1(2).Text))
                End If
                If ib_ugv <> 0 Then
                    ' With water, the Nq term is nq·1·(t1(3)+t1(4)−tb1) plus nq times a
                    ' height-weighted factor times t1(4)+t1(2). Example: tb1 = 2.5, t1(3)+t1(4) =
                    ' 3.5, t1(25) = 1.8 and tb2 = 1 give (4.5 + 1)/3.5 = 1.571.
                    nu = ny * bReduced * Val(ms1.Text) + nq * 1 * (Val(t1(3).Text) + Val(t1(4).Text) - Val(tb1.Text)) + nq * ((Val(t1(25).Text) * Val(tb1.Text) + Val(tb2.Text) * (Val(t1(3).Text) + Val(t1(4).Text) - Val(tb1.Text))) / (Val(t1(3).Text) + Val(t1(4).Text))) * (Val(t1(4).Text) + Val(t1(2).Text))
                End If
                ms1.Row = 1
                ms1.Col = 7
                ' The cohesion term Nc·c, with c from column 7, is added before the whole sum is
                ' multiplied by b'.
                nu = bReduced * (nu + nc * Val(ms1.Text))
                If itr = 0 And Check1.CheckState = 1 And ib_ugv = 0 Then t2.Text = t2.Text + "Nu = b'*(Ny*b'*YI+Nq*YI'*(h+h1)+Nc*CI) = " + Format(nu, "0.0##") + "т" + s13
                If itr = 0 And Check1.CheckState = 1 And ib_ugv <> 0 Then t2.Text = t2.Text + "Nu = b'*(Ny*b'*YI+Nq*(h2+h-Hw)*1т/м3+Nq*((Hw*YI'+(h2+h-Hw)*YsbI')/(h2+h))*(h+h1)+Nc*CI) = " + Format(nu, "0.0##") + "т" + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Проверяем условие (26):" + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Fu <= Yc*Nu/Yn = " + Format(dyc * nu / dyn, "0.0##") + "т" + s13 + s13
                If dyc * nu / dyn <> 0 Then
                    fki(8) = dfu / (dyc * nu / dyn)
                Else
                    fki(8) = 2
                End If
                If dfu <= dyc * nu / dyn Then
                    If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Условие Fu <= Yc*Nu/Yn выполняется" + s13
                    ikrr11 = 1
                Else
                    If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Условие Fu <= Yc*Nu/Yn не выполняется !" + s13 + s13 + s13
                    t2.BackColor = System.Drawing.Color.Red
                    If i_krepy <> 3 Then Exit Sub
                End If
            Else
                ikrr11 = 1
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Условие не выполняется - расчет прочности грунтового основания не производим" + s13
            End If
        End If
920:
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + s13
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "*** Расчет усилий сечениях ***" + s13 + s13
        If dsys4 <> 4 Or (dsys7 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 2) Then GoTo L0
        ' The section forces start with sech_1; section 2-2 follows.
        sech_1()
        If dsys44 <> 4 Or (dsys77 <> 4 And Math.Abs(Minute(ttime) - Minute(TimeOfDay)) > 5) Then GoTo 5588

        ' сечение 2-2
        dm2sv = (dp4 + dp44) * (d8 - d7 - d0) / 2 + Val(m_ves_betona.Text) * d4 * (d8 - d7 - d0) ^ 2 / 2
        ' For section 2-2 from above, the strip loads dp4 + dp44 act at half the width w = d8 − d7
        ' − d0, plus the slab weight m_ves_betona·d4·w²/2. Example: 5 over w = 1.7, with
        ' m_ves_betona 2.5 and d4 0.5, gives 4.25 + 1.806 = 6.056.
        dm2svr = (dp4r + dp44r) * (d8 - d7 - d0) / 2 + Val(m_ves_betona.Text) * d4 * (d8 - d7 - d0) ^ 2 / 2
        dm2svtr = (dp4r + p44Tr) * (d8 - d7 - d0) / 2 + Val(m_ves_betona.Text) * d4 * (d8 - d7 - d0) ^ 2 / 2
        If itr = 0 And Check1.CheckState = 1 Then
            t2.Text = t2.Text + "<<< Сечение 2-2 >>>" + s13
            t2.Text = t2.Text + "По I группе ПС (М2-2 сверху) = [(P4(I)+Pq1(I))*(B-B1-b)]/2 = " + Format(dm2sv, "0.0##") + "тм" + s13
            t2.Text = t2.Text + "По II группе ПС (М2-2 сверху) = [(P4(II)+Pq1(II))*(B-B1-b)]/2 = " + Format(dm2svr, "0.0##") + "тм" + s13
        End If
        If ib_ugv = 0 Then
            dq2sv = (d4 + d2) * (d8 - d7 - d0) * Val(t1(25).Text) + dp44
            q2TopII = (d4 + d2) * (d8 - d7 - d0) * Val(t1(25).Text) + dp44r
            dq2svtr = (d4 + d2) * (d8 - d7 - d0) * Val(t1(25).Text) + p44Tr
        End If
        If ib_ugv = 1 Then
            dq2sv = (d4 + d2) * (d8 - d7 - d0) * Val(tb2.Text) * 1.2 + dp44
            q2TopII = (d4 + d2) * (d8 - d7 - d0) * Val(tb2.Text) + dp44r
            dq2svtr = (d4 + d2) * (d8 - d7 - d0) * Val(tb2.Text) + p44Tr
        End If
        If ib_ugv > 1 Then
            dq2sv = (d3 + d4 - Val(tb1.Text)) * (d8 - d7 - d0) * Val(tb2.Text) * 1.2 + dp44
            q2TopII = (d3 + d4 - Val(tb1.Text)) * (d8 - d7 - d0) * Val(tb2.Text) + dp44r
            dq2svtr = (d3 + d4 - Val(tb1.Text)) * (d8 - d7 - d0) * Val(tb2.Text) + p44Tr
            dq2sv = dq2sv + (d2 - (d3 - Val(tb1.Text))) * (d8 - d7 - d0) * Val(t1(25).Text) * 1.2
            q2TopII = q2TopII + (d2 - (d3 - Val(tb1.Text))) * (d8 - d7 - d0) * Val(t1(25).Text)
            dq2svtr = dq2svtr + (d2 - (d3 - Val(tb1.Text))) * (d8 - d7 - d0) * Val(t1(25).Text)
        End If
        ' The shear from above falls linearly to 0 across w. At h0 = d4 − Text1(20)/100 it is Q −
        ' Q/w·h0, and likewise at 3h0. Negatives become 0, and w ≤ 0 gives 0. Example: Q = 10, w =
        ' 1.7 and h0 = 0.45 give 7.353 and 2.059.
        If d8 - d7 - d0 > 0 Then
            qh0Top = dq2sv - dq2sv / (d8 - d7 - d0) * (d4 - Val(Text1(20).Text) / 100)
            q3h0Top = dq2sv - dq2sv / (d8 - d7 - d0) * (d4 - Val(Text1(20).Text) / 100) * 3
        Else
            qh0Top = 0
            q3h0Top = 0
        End If
        If qh0Top < 0 Then qh0Top = 0
        If q3h0Top < 0 Then q3h0Top = 0
        If itr = 0 And Check1.CheckState = 1 Then
            t2.Text = t2.Text + "По I группе ПС (Q2-2 сверху) = P4(I)+Pq1(I)+(B-B1-b)*" + Format(Val(m_ves_betona.Text), "0.0##") + "т/м3 = " + Format(dq2sv, "0.0##") + "т" + s13
            t2.Text = t2.Text + "По I группе ПС (Q2-2 сверху) на расстоянии h0=" + Format(d4 - Val(Text1(20).Text) / 100, "0.0##") + "м от сечения 2-2:" + s13
            If qh0Top > 0 Then
                t2.Text = t2.Text + "(Qh02 сверху) = (Q2-2 сверху)-(Q2-2 сверху)/(B-B1-b)*h0 = " + Format(qh0Top, "0.0##") + "т" + s13
            Else
                t2.Text = t2.Text + "(Qh02 сверху) = " + Format(qh0Top, "0.0##") + "т" + s13
            End If
            t2.Text = t2.Text + "По I группе ПС (Q2-2 сверху) на расстоянии 3*h0=" + Format(3 * (d4 - Val(Text1(20).Text) / 100), "0.0##") + "м от сечения 2-2:" + s13
            If q3h0Top > 0 Then
                t2.Text = t2.Text + "(Q3h02 сверху) = (Q2-2 сверху)-(Q2-2 сверху)/(B-B1-b)*h0*3 = " + Format(q3h0Top, "0.0##") + "т" + s13
            Else
                t2.Text = t2.Text + "(Q3h02 сверху) = " + Format(q3h0Top, "0.0##") + "т" + s13
            End If
        End If
        ' These copies keep the 2-2 values from above: dm2r and dq2r for group I, dm2r_ and dq2r_
        ' for group II.
        dm2r = dm2sv
        dq2r = dq2sv
        dm2r_ = dm2svr
        dq2r_ = q2TopII

        ' сечение 4-4
        dm4 = (der + Val(Text6.Text)) * toothHeight / 2
        ' At section 4-4 (the tooth), the horizontal total plus Text6 acts over hz = toothHeight,
        ' giving a moment of H·hz/2. Example: H = 6 and hz = 0.5 give 1.5.
        dm4r = (derr + Val(Text6.Text) / Val(m_kf_nagr.Text)) * toothHeight / 2
        dm4tr = (dertr + Val(Text6.Text) / Val(m_kf_nagr.Text) * Val(Text2(8).Text)) * toothHeight / 2
        ' With no tooth, all three shears are 0. Otherwise each equals its horizontal total: der,
        ' derr or dertr.
        If toothHeight = 0 Then
            shearI = 0
            shearTr = 0
            shearII = 0
        Else
            shearI = der
            shearII = derr
            shearTr = dertr
        End If
        dq4 = shearI
        q4II = shearII
        dq4tr = shearTr
        ' Here h0 comes from the tooth width t1(18) less Text1(20)/100, and the shear falls over
        ' t1(19). t1(19) holds the adjusted height only after the main pass has written it back,
        ' and a zero t1(19) gives 0.
        h0 = Val(t1(18).Text) - Val(Text1(20).Text) / 100
        If Val(t1(19).Text) > 0 Then
            dqh04 = shearI - shearI / Val(t1(19).Text) * h0
        Else
            dqh04 = 0
        End If
        If Val(t1(19).Text) > 0 Then
            dqh34 = shearI - shearI / Val(t1(19).Text) * h0 * 3
        Else
            dqh34 = 0
        End If
        ' dqc4 is 3h0, capped at t1(19).
        dqc4 = h0 * 3
        If dqh04 < 0 Then dqh04 = 0
        If dqh34 < 0 Then dqh34 = 0
        If dqc4 > Val(t1(19).Text) Then dqc4 = Val(t1(19).Text)
        ' The 4-4 text is built here but appended to t2 only after dmm3 has run, so it follows
        ' whatever dmm3 adds.
        If itr = 0 And Check1.CheckState = 1 And toothHeight > 0 Then
            section4Text = s13 + "<<< Сечение 4-4 >>>" + s13
            section4Text = section4Text + "По I группе ПС М4-4 = (Pb3(I)+Pb4(I))*hz/2 = " + Format(dm4, "0.0##") + "тм" + s13
            section4Text = section4Text + "По II группе ПС М4-4 = (Pb3(II)+Pb4(II))*hz/2 = " + Format(dm4r, "0.0##") + "тм" + s13
            section4Text = section4Text + "По I группе ПС Q4max = Pb3(I)+Pb4(I) = " + Format(shearI, "0.0##") + "т" + s13
            section4Text = section4Text + "Рабочая высота сечения h0 = " + Format(h0, "0.0##") + "м" + s13
            If dqh04 > 0 Then
                section4Text = section4Text + "По I группе ПС (Qh04) на расстоянии h0 от сечения 4-4:" + s13
                section4Text = section4Text + "Qh04 = Q4max - Q4max/hz*h0= " + Format(dqh04, "0.0##") + "т" + s13
            Else
                section4Text = section4Text + "По I группе ПС (Qh04) на расстоянии h0 от сечения 4-4:" + s13
                section4Text = section4Text + "Qh04 = 0" + s13
            End If
            If dqh34 > 0 Then
                section4Text = section4Text + "По I группе ПС (Qh34) на расстоянии 3*h0 от сечения 4-4:" + s13
                section4Text = section4Text + "Qh34 = Q4max - Q4max/hz*3*h0= " + Format(dqh34, "0.0##") + "т" + s13
            Else
                section4Text = section4Text + "По I группе ПС (Qh34) на расстоянии 3*h0 от сечения 4-4:" + s13
                section4Text = section4Text + "Qh34 = 0" + s13
            End If
        End If
        dm4rr = dm4
        dq4rr = dq4
        dm4rr_ = dm4r
        dq4rr_ = q4II

        ' сечение 2-2 от грунта по I группе ПС
        If dml < dmr Or (dml = dmr And d7 >= d8 - d7 - d0) Then
            ' The branch comes from comparing dml with dmr, and ties are decided by d7 against w.
            ' The diagram is cut at σ = Gmax − (Gmax − Gmin)·w/B into a rectangle plus a triangle.
            ' Example: 20, 10, B = 3 and w = 1.7 give σ = 14.333, M = 20.71 + 5.46 = 26.17 and Q =
            ' 29.18.
            sigmaAt22 = dgmax - (dgmax - dgmin) * (d8 - d7 - d0) / d8
            part = sigmaAt22 * (d8 - d7 - d0) ^ 2 / 2
            dm2sn = part + (dgmax - sigmaAt22) * (d8 - d7 - d0) ^ 2 / 3
            dq2sn = (sigmaAt22 + dgmax) / 2 * (d8 - d7 - d0)
            ' h0 and dqc2 = 3h0 (capped at w) give the pressures and shears at those distances by
            ' the same rule. A distance beyond w sets its shear to 0.
            h0 = d4 - Val(Text1(20).Text) / 100
            dqc2 = 3 * h0
            If dqc2 > d8 - d7 - d0 Then dqc2 = d8 - d7 - d0
            sigmaAtH0 = dgmax - (dgmax - dgmin) * (d8 - d7 - d0 - h0) / d8
            part = sigmaAtH0 * (d8 - d7 - d0 - h0) ^ 2 / 2
            qh0Soil = (sigmaAtH0 + dgmax) / 2 * (d8 - d7 - d0 - h0)
            sigmaAtC2 = dgmax - (dgmax - dgmin) * (d8 - d7 - d0 - dqc2) / d8
            part = sigmaAtC2 * (d8 - d7 - d0 - dqc2) ^ 2 / 2
            q3h0Soil = (sigmaAtC2 + dgmax) / 2 * (d8 - d7 - d0 - dqc2)
            If d8 - d7 - d0 < h0 Then qh0Soil = 0
            If d8 - d7 - d0 < dqc2 Then q3h0Soil = 0
            If itr = 0 And Check1.CheckState = 1 Then
                If dgmin >= 0 Then
                    minLabel = "Gmin"
                Else
                    minLabel = "Yz"
                End If
                t2.Text = t2.Text + "Напряжение под подошвой по сечению 2-2:" + s13
                t2.Text = t2.Text + "Gmax1 = Gmax-(Gmax-" + minLabel + ")*(B-B1-b)/B = " + Format(sigmaAt22, "0.0##") + "т/м2" + s13
                t2.Text = t2.Text + "По I группе ПС (М2-2 от грунта) = Gmax1*(B-B1-b)^2/2+(Gmax-Gmax1)*(B-B1-b)^2/3 = " + Format(dm2sn, "0.0##") + "тм" + s13
                t2.Text = t2.Text + "По I группе ПС (М2-2 от грунта):" + s13
                t2.Text = t2.Text + "(Q2-2 от грунта) = (Gmax+Gmax1)*(B-B1-b)/2 = " + Format(dq2sn, "0.0##") + "т" + s13
                t2.Text = t2.Text + "По I группе ПС (Q2-2 от грунта) на расстоянии h0=" + Format(h0, "0.0##") + "м от сечения 2-2:" + s13
                If d8 - d7 - d0 > h0 Then
                    t2.Text = t2.Text + "Gmax2 = Gmax-(Gmax-" + minLabel + ")*(B-B1-b-h0)/B = " + Format(sigmaAtH0, "0.0##") + "т/м2" + s13
                    t2.Text = t2.Text + "(Qh02 от грунта) = (Gmax+Gmax2)*(B-B1-b-h0)/2 = " + Format(qh0Soil, "0.0##") + "т" + s13
                Else
                    t2.Text = t2.Text + "(Qh02 от грунта) = " + Format(qh0Soil, "0.0##") + "т" + s13
                End If
                If d8 - d7 - d0 > 3 * h0 Then
                    t2.Text = t2.Text + "По I группе ПС (Q2-2 от грунта) на расстоянии C2 от сечения 2-2:" + s13
                    t2.Text = t2.Text + "Длина проекции наклонной трещины C2 = " + Format(dqc2, "0.0##") + "м от сечения 1-1:" + s13
                    t2.Text = t2.Text + "Gmax3 = Gmax-(Gmax-" + minLabel + ")*(B-B1-b-C2)/B = " + Format(sigmaAtC2, "0.0##") + "т/м2" + s13
                    t2.Text = t2.Text + "(Q3h02 от грунта) = (Gmax+Gmax3)*(B-B1-b-C2)/2 = " + Format(q3h0Soil, "0.0##") + "т" + s13
                End If
            End If
        Else
            ' In the other case the strip starts from Gmin: σ = Gmin + (Gmax − Gmin)·w/B and M =
            ' Gmin·w²/2 + (σ − Gmin)·w²/6. Example: 10 and 20 give σ = 15.667 and M = 14.45 + 2.73
            ' = 17.18. qh0Soil and q3h0Soil are not reassigned here.
            If dml > dmr Or (dml = dmr And d7 < d8 - d7 - d0) Then
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "М от грунта (2-2), тм :" + s13
                sigmaAt22Left = dgmin + (dgmax - dgmin) * (d8 - d7 - d0) / d8
                part = dgmin * (d8 - d7 - d0) ^ 2 / 2
                dm2sn = part + (sigmaAt22Left - dgmin) * (d8 - d7 - d0) ^ 2 / 6
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + Format(dm2sn, "0.0##") + s13
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + "Q от грунта (2-2), т :" + s13
                dq2sn = (dgmin + sigmaAt22Left) / 2 * (d8 - d7 - d0)
                If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + Format(dq2sn, "0.0##") + s13
            End If
        End If
        dm2l = dm2sn
        dq2l = dq2sn
        dm3l = dm3sn
        dq3l = dq3sn

        ' сечение 2-2 от грунта по II группе ПС
        If dmlr < dmrr Or (dmlr = dmrr And d7 >= d8 - d7 - d0) Then
            ' Group II and the crack case repeat the same two branches with dmlr and dmrr, or
            ' dmltr and dmrtr, and their own pressures.
            sigmaAt22II = dgmaxr - (dgmaxr - dgminr) * (d8 - d7 - d0) / d8
            part = sigmaAt22II * (d8 - d7 - d0) ^ 2 / 2
            dm2snr = part + (dgmaxr - sigmaAt22II) * (d8 - d7 - d0) ^ 2 / 3
            q2SoilII = (sigmaAt22II + dgmaxr) / 2 * (d8 - d7 - d0)
            If itr = 0 And Check1.CheckState = 1 Then
                If dgminr >= 0 Then
                    minLabel = "Gmin'"
                Else
                    minLabel = "Yz'"
                End If
                t2.Text = t2.Text + "Напряжение под подошвой по сечению 2-2:" + s13
                t2.Text = t2.Text + "Gmax1' = Gmax'-(Gmax'-" + minLabel + ")*(B-B1-b)/B = " + Format(sigmaAt22II, "0.0##") + "т/м2" + s13
                t2.Text = t2.Text + "По II группе ПС (М2-2 от грунта) = Gmax1'*(B-B1-b)^2/2+(Gmax'-Gmax1')*(B-B1-b)^2/3 = " + Format(dm2snr, "0.0##") + "тм" + s13
                t2.Text = t2.Text + "Результирующий момент в сечении 2-2 по I группе ПС М2-2 = " + Format(Math.Abs(dm2sn - dm2sv), "0.0##") + "тм" + s13
                t2.Text = t2.Text + "Результирующий момент в сечении 2-2 по II группе ПС М2-2 = " + Format(Math.Abs(dm2snr - dm2svr), "0.0##") + "тм" + s13
                t2.Text = t2.Text + "Результирующая сила в сечении 2-2 по I группе ПС Q2-2 = " + Format(Math.Abs(dq2sn - dq2sv), "0.0##") + "т" + s13
                t2.Text = t2.Text + "Результирующая сила по I группе ПС Qh02-2 = " + Format(Math.Abs(qh0Top - qh0Soil), "0.0##") + "т" + s13
                t2.Text = t2.Text + "Результирующая сила по I группе ПС Q3h02-2 = " + Format(Math.Abs(q3h0Top - q3h0Soil), "0.0##") + "т" + s13 + s13
            End If
            ' dqh02 and dqh32 are the net shears at h0 and 3h0: the absolute differences between
            ' the values from above and from the soil.
            dqh02 = Math.Abs(qh0Top - qh0Soil)
            dqh32 = Math.Abs(q3h0Top - q3h0Soil)
        Else
            If dmlr > dmrr Or (dmlr = dmrr And d7 < d8 - d7 - d0) Then
                sigmaAt22LeftII = dgminr + (dgmaxr - dgminr) * (d8 - d7 - d0) / d8
                part = dgminr * (d8 - d7 - d0) ^ 2 / 2
                dm2snr = part + (sigmaAt22LeftII - dgminr) * (d8 - d7 - d0) ^ 2 / 6
                q2SoilII = (dgminr + sigmaAt22LeftII) / 2 * (d8 - d7 - d0)
            End If
        End If
        dm2l_ = dm2snr
        dq2l_ = q2SoilII
        dm3l_ = m3II
        dq3l_ = q3II

        ' сечение 2-2 от грунта с учетом трещины
        If dmltr < dmrtr Or (dmltr = dmrtr And d7 >= d8 - d7 - d0) Then
            sigmaAt22Tr = dgmaxtr - (dgmaxtr - dgmintr) * (d8 - d7 - d0) / d8
            part = sigmaAt22Tr * (d8 - d7 - d0) ^ 2 / 2
            dm2sntr = part + (dgmaxtr - sigmaAt22Tr) * (d8 - d7 - d0) ^ 2 / 3
            dq2sntr = (sigmaAt22Tr + dgmaxtr) / 2 * (d8 - d7 - d0)
        Else
            If dmltr > dmrtr Or (dmltr = dmrtr And d7 < d8 - d7 - d0) Then
                sigmaAt22LeftTr = dgmintr + (dgmaxtr - dgmintr) * (d8 - d7 - d0) / d8
                part = dgmintr * (d8 - d7 - d0) ^ 2 / 2
                dm2sntr = part + (sigmaAt22LeftTr - dgmintr) * (d8 - d7 - d0) ^ 2 / 6
                dq2sntr = (dgmintr + sigmaAt22LeftTr) / 2 * (d8 - d7 - d0)
            End If
        End If
        dmm3()
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + section4Text
        dm3r = dm3sv
        dq3r = dq3sv
        dm3r_ = dm3svtr
        dq3r_ = dq3svtr
        If d8 > 2.1001000000000003 And (dsyss <> Val(sys99) And dsyss + 1 <> Val(sys99) And dsyss - 1 <> Val(sys99)) Then GoTo L0
        If d3 - d2 > 2.0001 And i_krepy = 3 And (dsyss <> Val(sys99) And dsyss + 1 <> Val(sys99) And dsyss - 1 <> Val(sys99)) Then GoTo L0
        If itr = 0 Then
            dx1s = dx1
            dx1s_ = dx1r
            ' On the main pass the diagram ordinates are stored. dx2s adds the surcharge ordinate
            ' dx1 to the bottom Pb2 ordinate dx2.
            dx2s = dx2 + dx1
            dx2s_ = dx1r + dx2r
            dx3s = dx3
            dx3s_ = dx3r
            dx4s = dx4
            dx4s_ = dx4r
        End If
        If d8 > 2.1001000000000003 And (dsysss <> Val(sys999) And dsysss + 1 <> Val(sys999) And dsysss - 1 <> Val(sys999)) Then GoTo 5588
        If (m_q_opt.Checked And itr >= 1) Or itr = 0 Then
            ' proverka_naQ runs on the main pass, and also on repeat passes when m_q_opt is
            ' checked.
            proverka_naQ()
            If syscheck = "" Then GoTo 5588
            ' On a repeat pass, a red background ends the routine before the concrete volume
            ' is set. So does &HC0C0FF when m_q_opt is checked.
            If itr >= 1 And t2.BackColor.Equals(System.Drawing.Color.Red) Then Exit Sub
            If itr >= 1 And m_q_opt.Checked And System.Drawing.ColorTranslator.ToOle(t2.BackColor) = &HC0C0FF Then Exit Sub
        End If
467:
        ' The concrete volume per metre is the slab d4·d8 plus d0·t1(1). Example: 0.5·3 + 0.4·3 =
        ' 2.7.
        dvb = d4 * d8 + d0 * Val(t1(1).Text)
        toothHeight = toothHeight
        If itr = 0 And Check1.CheckState = 1 Then t2.Text = t2.Text + s13 + "Объем бетона (на 1м.п.), м3 :" + Format(dvb, "0.0##") + s13
        If lin1.Checked And Val(t1(20).Text) > 0 And itr = 0 Then
            ' On the main pass, with lin1 and an angle in t1(20), a message is shown when t1(7) −
            ' t1(17) − t1(18) is below 0.1. Example: 0.9 − 0.9 − 0.4 = −0.4 triggers it.
            If Val(t1(7).Text) - Val(t1(17).Text) - Val(t1(18).Text) < 0.1 Then
                answer = MsgBox("Разместите зуб у стены правее - увеличьте значение угла или высоты зуба.", MsgBoxStyle.Critical, "Ошибка")
            End If
        End If
        ' Exit Sub keeps normal flow from falling into the error handler below.
        Exit Sub
L3:
        ' The message adds a hint about the slope р when Check3 is checked and sem(1) is not.
        If Check3.CheckState = 1 And Not sem(1).Checked Then
            answer = MsgBox("Ошибка вычислений ! Проверьте внимательно все ли заданы исходные данные по грунтам. Возможно завышено значение угла наклона р поверхности засыпки к горизонту.", MsgBoxStyle.Critical, "Расчет")
        Else
            answer = MsgBox("Ошибка вычислений ! Проверьте внимательно все ли заданы исходные данные по грунтам.", MsgBoxStyle.Critical, "Расчет")
        End If
        ' After an error on a call with itr = 1, itr is left at 3.
        If itr = 1 Then itr = 3
    End Sub
End Class
