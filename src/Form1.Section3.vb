' Computes the bending moment and shear force at section 3-3 for three load sets in turn, each
' from the contact pressure values and the vertical pressures of the soil prism on the section.
' The three sets are the design values, reported as limit-state group I; the normative values,
' reported as group II; and a moment-only crack check. dmm3 reads geometry and pressure fields and
' form text boxes, and writes its results to the class fields dm3_3, dq3_3, dqh03, dqh33, dqc3,
' dm3_3_, dq3_3_ and dm3_3tr. Each set sizes the prism, then picks one of four formula pairs by
' eccentricity and prism width, then subtracts any soil weight on the heel. Moments dm1r, dm1l,
' dm2r and dm2l, and their underscore twins, must already hold this pass's values, because they
' can replace the section 3-3 moment.
Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no arguments and returns nothing; all input and output goes through form fields and
    ''' controls. dee is passed straight to Math.Tan, so it must be in radians.
    ''' </summary>
    Private Sub dmm3()
        Dim dh3 As Double
        ' In VB.NET the trailing As Double types all three names, so dPvy3 and dPvq3 are Doubles
        ' too.
        Dim dPvy3, dPvq3, dqh3 As Double
        Dim dPvyx3, dyb As Double
        ' i is only a shorter copy of dee, used in every Tan call below.
        Dim i As Double = dee
        ' a later holds d4 minus Text1(20)/100, the offset printed as h0 at which extra shears are
        ' taken.
        Dim a As Double

        ' A zero angle exits here because Tan(i) is a divisor further down, with the section's
        ' forces and shears zeroed.
        If dee = 0 Then
            dqh03 = 0 : dqh33 = 0 : dqc3 = 0
            dm3_3 = 0
            dq3_3 = 0
            dm3_3_ = 0
            dq3_3_ = 0
            dm3_3tr = 0
            Exit Sub
        End If

        ' dh3 is the prism width at the section, printed as X3 = tg(E)*(h+h2)-b. For example,
        ' d3+d4 = 4, Tan(i) = 0.5 and d0 = 0.3 give 2.0 - 0.3 = 1.7.
        dh3 = (d3 + d4) * System.Math.Tan(i) - d0
        ' Capping keeps X3 within d7 + d0, the full span the triangular terms divide by. With d7 +
        ' d0 = 1.5, the 1.7 above becomes 1.5.
        If dh3 > d7 + d0 Then dh3 = d7 + d0

        ' Xb scales the field dyb1 by the slope. dyb1 = 1.2 with Tan(i) = 0.5 gives 0.6.
        dyb = dyb1 * System.Math.Tan(i)

        ' ib_ugv values 0 and 3 use the single-layer soil formulas, and values 1 and 2 use the
        ' layered ones that split the height at tb1 (printed as Hw).
        If ib_ugv = 0 Or ib_ugv = 3 Then
            ' The factor Tan(i + φ)/Tan(i) converts dx4 into the prism pressure; φ is t1(11) in
            ' degrees, turned to radians with 3.1415/180. At i = 45° and φ = 30° the factor is
            ' Tan(75°)/1 ≈ 3.73, so dx4 = 2 gives about 7.46.
            dPvyx3 = dx4 * System.Math.Tan(i + Val(t1(11).Text) * 3.1415 / 180) / System.Math.Tan(i)
        End If
        If ib_ugv = 1 Or ib_ugv = 2 Then
            ' These five steps blend dx4 over the wet and dry heights; the Tan(i) factors cancel.
            ' With H = d3+d4 = 4, tb1 = 1, dx4 = 2 and dx34s = 1, the steps give 2.25, then +1.5 =
            ' 3.75, then +0.5 = 4.25, then ×2/4 = 2.125. The last step applies the angle factor.
            dPvyx3 = ((d3 + d4 - Val(tb1.Text)) * dx4 * System.Math.Tan(i) * (d3 + d4 - Val(tb1.Text)) / System.Math.Tan(i)) / (d3 + d4) / 2
            dPvyx3 = dPvyx3 + (d3 + d4 - Val(tb1.Text)) * (dx4 - dx4 * System.Math.Tan(i) * (d3 + d4 - Val(tb1.Text)) / System.Math.Tan(i) / (d3 + d4))
            dPvyx3 = dPvyx3 + Val(tb1.Text) * dx34s / 2
            dPvyx3 = dPvyx3 / (d3 + d4) * 2
            dPvyx3 = dPvyx3 * System.Math.Tan(i + Val(t1(11).Text) * 3.1415 / 180) / System.Math.Tan(i)
        End If

        If ib_ugv = 0 Or ib_ugv = 3 Then
            ' The design soil pressure is the unit weight t1(25) times the full height, times 1.2.
            ' The group II block below leaves out that 1.2.
            dPvy3 = Val(t1(25).Text) * 1.2 * (d3 + d4)
        End If
        If ib_ugv = 1 Or ib_ugv = 2 Then
            ' Following the printed formula, t1(25) acts over the height tb1 and tb2 over the
            ' rest, H - tb1, and the sum is scaled by 1.2. With t1(25) = 1.8, tb2 = 1.0, tb1 = 1
            ' and H = 4, this gives (1.8 + 3.0) × 1.2 = 5.76.
            dPvy3 = (Val(t1(25).Text) * Val(tb1.Text) + Val(tb2.Text) * (d3 + d4 - Val(tb1.Text))) * 1.2
        End If

        ' The surcharge pressure applies the same angle factor as the soil prism term, but to dx3.
        dPvq3 = dx3 * System.Math.Tan(i + Val(t1(11).Text) * 3.1415 / 180) / System.Math.Tan(i)
        ' Ex is the distance the surcharge band is offset by, printed as X3+b-Xb-(Ya1+b)*tg(E).
        ' With dh3 = 1.7, d0 = 0.3, dyb = 0.6, dya1 = 0.5 and Tan(i) = 0.5, it is 1.7 + 0.3 - 0.6
        ' - 0.4 = 1.0.
        dqh3 = dh3 + d0 - dyb - (dya1 + d0) * System.Math.Tan(i)
        ' A negative Ex is clamped to zero, so the later (dh3 - dqh3) never exceeds dh3.
        If dqh3 < 0 Then dqh3 = 0

        'Печать
        If itr = 0 And Check1.CheckState = 1 Then
            ' Report lines are appended only on the pass where itr is 0 and Check1 is checked, and
            ' each line ends with s13. The computed values are the same either way.
            t2.Text = t2.Text + "<<< Сечение 3-3 >>>" + s13
            t2.Text = t2.Text + "Значение X3 = tg(E)*(h+h2)-b = " + Format(dh3, "0.0##") + "м" + s13
            t2.Text = t2.Text + "Значение Хb = Yb1*tg(E) = " + Format(dyb, "0.0##") + "м" + s13
            If dqh3 < 0 Then
                t2.Text = t2.Text + "Принимаем значение Ех = 0" + s13
            Else
                t2.Text = t2.Text + "Значение Ех = X3+b-Xb-(Ya1+b)*tg(E) = " + Format(dqh3, "0.0##") + "м" + s13
            End If
            t2.Text = t2.Text + "Интенсивность вертикального давления от собственного" +
                " веса грунта в призме обрушения:" + s13
            If ib_ugv = 0 Or ib_ugv = 3 Then
                t2.Text = t2.Text + "По формуле (53) Pvy(I) = X4(I)*h2/(h2+h)*tg(E+фI')+/tg(E) = " _
                    + Format(dPvyx3, "0.0##") + "т/м2" + s13
            Else
                t2.Text = t2.Text + "Значение Pvy(I) = " + Format(dPvyx3, "0.0##") + "т/м2" + s13

            End If
            t2.Text = t2.Text + "Интенсивность вертикального давления от нагрузки Q2 в" +
                " призме обрушения:" + s13


            t2.Text = t2.Text + "По формуле (54) Pvq(I) = X3(I)*h2/(h2+h)*tg(E+фI')+/tg(E) = " _
                + Format(dPvq3, "0.0##") + "т/м2" + s13

            t2.Text = t2.Text + "Интенсивность вертикального давления от" +
                " собственного веса грунта:" + s13
            If ib_ugv = 0 Or ib_ugv = 3 Then
                t2.Text = t2.Text + "По формуле (55) Pvy'(I) = YI'*1.2*(h2+h) = " _
                    + Format(dPvy3, "0.0##") + "т/м2" + s13
            End If
            If ib_ugv = 1 Or ib_ugv = 2 Then
                t2.Text = t2.Text + "По формуле (55) Pvy'(I) = (Hw*YI'+(h2+h-Hw)*YsbI')*1.2 = " _
                                + Format(dPvy3, "0.0##") + "т/м2" + s13
            End If

            t2.Text = t2.Text + "Эксцентриситет от расчетных нагрузок:" + s13
            t2.Text = t2.Text + "е = " + Format(dexc, "0.0##") + "м" + s13
            ' C0 (dec1) is shown only when the eccentricity exceeds t1(8)/6, the same case in
            ' which the dec1 formulas below are chosen.
            If (dexc > Val(t1(8).Text) / 6) Then
                t2.Text = t2.Text + "Значение С0 = " + Format(dec1, "0.0##") + "м" + s13
            End If
        End If

        If dqh3 < 0 Then dqh3 = 0
        ' Single fields that are filled through CSng hold the heel load, so its value keeps only
        ' single precision.
        Dim dMx3 As Single = 0
        Dim dQx3 As Single = 0
        Dim strMx3 As String = ""
        Dim strQx3 As String = ""
        ' When the prism footprint (d3+d4)·Tan(i) falls short of d7 + d0, the leftover strip
        ' carries full-height soil. With a footprint of 1, a span of 2.5, t1(25) = 1.8 and H = 4,
        ' the strip is 1.5. The force is 1.5 × 1.8 × 4 × 1.2 = 12.96, and its arm is 1 + 0.75 =
        ' 1.75, so the moment is 22.68.
        If (d3 + d4) * System.Math.Tan(i) < d7 + d0 Then
            'Грунт на первой пятке
            If ib_ugv = 0 Then
                dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) * Val(t1(25).Text) * (d3 + d4) * 1.2)
                dMx3 = CSng(dQx3 * ((d3 + d4) * System.Math.Tan(i) + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) / 2))
            End If

            ' The test is ib_ugv > 0, so value 3 also takes this layered heel weight, with tb2
            ' below tb1 and t1(25) above it.
            If ib_ugv > 0 Then
                dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                       * Val(tb2.Text) * (d3 + d4 - Val(tb1.Text)) * 1.2 + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                            * Val(t1(25).Text) * Val(tb1.Text) * 1.2)
                ' The arm is measured to the middle of the leftover strip, which starts at the
                ' prism footprint.
                dMx3 = CSng(dQx3 * ((d3 + d4) * System.Math.Tan(i) + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) / 2))
            End If
            ' Beyond being printed as a prefix, a non-empty strMx3 is the flag that tells each
            ' formula branch to subtract the heel load.
            strMx3 = "Mx+"
            strQx3 = "Qx+"

            If itr = 0 And Check1.CheckState = 1 Then
                ' The heel moment and force are printed with a minus sign, which matches their
                ' being subtracted from M3-3 and Q3-3.
                t2.Text = t2.Text + "Расчетный момент от веса грунта за призмой обрушения в" _
                    + " сечении 3-3 Mx = " + Format(-dMx3, "0.0##") + "тм" + s13
                t2.Text = t2.Text + "Расчетная сила от веса грунта за призмой обрушения в" _
                    + " сечении 3-3 Qx = " + Format(-dQx3, "0.0##") + "тм" + s13
            End If

        End If

        Dim dMx3_ugv As Single = 0
        Dim dQx3_ugv As Single = 0
        If ib_ugv = 1 Then
        End If

        ' Four conditions pick the formula pair and exclude each other. The first test is whether
        ' e exceeds t1(8)/6, choosing a dec1-based or dgmin-based contact term. The second is
        ' whether X3 exceeds Ex + Xb. With dh3 = 1.7, dqh3 = 1.0 and dyb = 0.6, 1.7 > 1.6, so the
        ' Xb-limited pair runs.
        If ((dexc > Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
            ' The contact term here has length L = 3·dec1 - d8 + d7. With dgmax = 20, dec1 = 1, d8
            ' = 3 and d7 = 2, L = 2, so 20 × 8 / 18 / 1 ≈ 8.89. dec1 must be non-zero.
            dm3_3 = dgmax * (3 * dec1 - d8 + d7) ^ 3 / 18 / dec1
            ' These terms subtract the uniform prism load over dh3 (moment w·L²/2) and the
            ' surcharge over dh3 - dqh3. The surcharge band reaches the section because X3 ≤ Ex +
            ' Xb here.
            dm3_3 = dm3_3 - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * (dh3 - dqh3) ^ 2 / 2
            ' The extra load grows linearly by (dPvy3 - dPvyx3)/(d7 + d0) per unit length. Over
            ' length dh3 it gives a moment of slope·dh3³/6 and a shear of slope·dh3²/2.
            dm3_3 = dm3_3 - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)

            ' Each shear term is the resultant of the load behind the matching moment term. With
            ' the numbers above, the contact part is 20 × 4 / 6 ≈ 13.33.
            dq3_3 = dgmax * (3 * dec1 - d8 + d7) ^ 2 / 6 / dec1
            dq3_3 = dq3_3 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3)
            dq3_3 = dq3_3 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
            ' The heel terms are subtracted only when the leftover-strip condition set strMx3.
            ' Otherwise dMx3 and dQx3 stay zero anyway.
            If strMx3 <> "" Then
                dm3_3 = dm3_3 - dMx3 - dMx3_ugv
                dq3_3 = dq3_3 - dQx3 - dQx3_ugv
            End If
            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е>=B/6 и X3<=Ex+Xb момент в сечении 3-3 по" _
                + " I группе ПС вычисляем по формуле (45):" + s13
                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmax*(3*C0-B+B1)^3/18/C0-Pvy(I)*X3^2/2" + s13
                t2.Text = t2.Text + "-Pvq(I)*(X3-Ex)^2/2-X3^3*(Pvy'(I)-Pvy(I))/6/(B1+b) = " _
                    + Format(dm3_3, "0.0##") + "тм" + s13
                t2.Text = t2.Text + "При е>=B/6 и X3<=Ex+Xb поперечную силу в сечении 3-3 по" _
                    + " I группе ПС вычисляем по формуле (46):" + s13
                t2.Text = t2.Text + "Q3-3 = " + strQx3 + "Gmax*(3*C0-B+B1)^2/6/C0-Pvy(I)*X3-" + s13
                t2.Text = t2.Text + "-Pvq(I)*(X3-Ex)-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " _
                    + Format(dq3_3, "0.0##") + "т" + s13
            End If
        End If

        If ((dexc > Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
            ' Here the surcharge covers only the width dyb. Its resultant dPvq3·dyb acts at dh3 -
            ' dqh3 - dyb/2. With dPvq3 = 2, the moment term is 2 × 0.6 × (1.7 - 1.0 - 0.3) = 0.48.
            dm3_3 = dgmax * (3 * dec1 - d8 + d7) ^ 3 / 18 / dec1 - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * dyb * (dh3 - dqh3 - dyb / 2)
            dm3_3 = dm3_3 - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)

            dq3_3 = dgmax * (3 * dec1 - d8 + d7) ^ 2 / 6 / dec1 - dPvyx3 * dh3 - dPvq3 * dyb
            dq3_3 = dq3_3 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
            If strMx3 <> "" Then
                dm3_3 = dm3_3 - dMx3 - dMx3_ugv
                dq3_3 = dq3_3 - dQx3 - dQx3_ugv
            End If

            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е>=B/6 и X3>Ex+Xb момент в сечении 3-3 по" _
                    + " I группе ПС вычисляем по формуле (47):" + s13
                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmax*(3*C0-B+B1)^3/18/C0" + "-Pvy(I)*X3^2/2-Pvq(I)*Xb*(X3-Ex-Xb/2)-X3^3*(Pvy'(I)-Pvy(I))/6/(B1+b) = " _
                    + Format(dm3_3, "0.0##") + "тм" + s13
                t2.Text = t2.Text + "При е>=B/6 и X3>Ex+Xb поперечную силу в сечении 3-3 по" _
                    + " I группе ПС вычисляем по формуле (48):" + s13
                t2.Text = t2.Text + "Q3-3 = " + strQx3 + "Gmax*(3*C0-B+B1)^2/6/C0" + "-Pvy(I)*X3-Pvq(I)*Xb-X3^2*" + "(Pvy'(I)-Pvy(I))/2/(B1+b) = " + Format(dq3_3, "0.0##") + "т" + s13
            End If

        End If

        ' With e within t1(8)/6, the contact term uses both dgmin and dgmax, and dgmin must be
        ' non-zero. With dgmin = 10, dgmax = 20, d7 = 2 and d8 = 4, the moment is 10 × 8 × (2 + 6
        ' - 1) / 6 / 4 ≈ 23.33.
        If ((dexc <= Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
            dm3_3 = dgmin * (d7) ^ 3 * (dgmax / dgmin + 3 * d8 / d7 - 1) / 6 / d8
            dm3_3 = dm3_3 - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * (dh3 - dqh3) ^ 2 / 2
            dm3_3 = dm3_3 - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)

            ' With the same inputs, the shear is 10 × 4 × (2 + 4 - 1) / 2 / 4 = 25.
            dq3_3 = dgmin * (d7) ^ 2 * (dgmax / dgmin + 2 * d8 / d7 - 1) / 2 / d8
            dq3_3 = dq3_3 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3)
            dq3_3 = dq3_3 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)


            If strMx3 <> "" Then
                dm3_3 = dm3_3 - dMx3 - dMx3_ugv
                dq3_3 = dq3_3 - dQx3 - dQx3_ugv
            End If
            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е<B/6 и X3<=Ex+Xb момент в сечении 3-3 по" _
                    + " I группе ПС вычисляем по формуле (49):" + s13
                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmin*X3^3*(Gmax/Gmin+3*B/B1-1)/6/B-Pvy(I)*X3^2/2-Pvq(I)*(X3-Ex)^2/2" + "-X3^3*(Pvy'(I)-Pvy(I))/6/(B1+b) = " _
                    + Format(dm3_3, "0.0##") + "тм" + s13
                t2.Text = t2.Text + "При е<B/6 и X3<=Ex+Xb поперечную силу в сечении 3-3 по" _
                    + " I группе ПС вычисляем по формуле (50):" + s13
                t2.Text = t2.Text + "Q3-3 = " + strQx3 + "Gmin*X3^2*(Gmax/Gmin+2*B/B1-1)/2/B" + "-Pvy(I)*X3-Pvq(I)*(X3-Ex)-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " _
                    + Format(dq3_3, "0.0##") + "т" + s13
            End If
        End If

        ' This branch combines the trapezoidal contact term with the dyb-limited surcharge band.
        If ((dexc <= Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
            dm3_3 = dgmin * (d7) ^ 3 * (dgmax / dgmin + 3 * d8 / d7 - 1) / 6 / d8
            dm3_3 = dm3_3 - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * dyb * (dh3 - dqh3 - dyb / 2)

            dm3_3 = dm3_3 - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)

            dq3_3 = dgmin * (d7) ^ 2 * (dgmax / dgmin + 2 * d8 / d7 - 1) / 2 / d8
            dq3_3 = dq3_3 - dPvyx3 * dh3 - dPvq3 * dyb

            dq3_3 = dq3_3 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)


            If strMx3 <> "" Then
                dm3_3 = dm3_3 - dMx3 - dMx3_ugv
                dq3_3 = dq3_3 - dQx3 - dQx3_ugv
            End If

            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е<B/6 и X3>Ex+Xb момент в сечении 3-3 по" _
                    + " I группе ПС вычисляем по формуле (51):" + s13
                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmin*X3^3*(Gmax/Gmin+3*B/B1-1)/6/B-Pvy(I)*X3^2/2-Pvq(I)*Xb*(X3-Ex-Xb/2)" + "-X3^3*(Pvy'(I)-Pvy(I))/6/(B1+b) = " _
                    + Format(dm3_3, "0.0##") + "тм" + s13
                t2.Text = t2.Text + "При е<B/6 и X3>Ex+Xb поперечную силу в сечении 3-3 по" _
                    + " I группе ПС вычисляем по формуле (52):" + s13
                t2.Text = t2.Text + "Q3-3 = " + strQx3 + "min*X3^2*(Gmax/Gmin+2*B/B1-1)/2/B" + "-Pvy(I)*X3-Pvq(I)*Xb-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " _
                    + Format(dq3_3, "0.0##") + "т" + s13
            End If
        End If

        ' If the section 1-1 difference is positive, the section 2-2 difference is negative, M3-3
        ' is negative, and their sum outweighs |M3-3|, the moment becomes minus that sum. For
        ' example, 10 and -3 against -5 give 7 > 5, so M3-3 = -7. Against -8 it stays -8. The
        ' shear is not changed.
        If (dm1r - dm1l > 0 And dm3_3 < 0 And dm2r - dm2l < 0) Then
            If dm1r - dm1l + (dm2r - dm2l) > -dm3_3 Then
                dm3_3 = (dm1r - dm1l + (dm2r - dm2l)) * -1
                ' This report line, like the X3 lines for h0 and 3·h0, is appended whatever itr
                ' and Check1 are.
                t2.Text = t2.Text + "Окончательно принимаем М3-3 = М1-1 + М2-2 = " _
                    + Format(dm3_3, "0.0##") + "т" + s13
            End If
        End If

        ' The offset a is d4 less Text1(20)/100. With d4 = 1.5 and Text1(20) = 110, a = 0.4.
        a = d4 - Val(Text1(20).Text) / 100
        ' Only the width shrinks, by a. dqh3, dyb and the pressure intensities keep their
        ' design-group values from above, which is why this runs before they are overwritten.
        ' Unlike the first X3, this value is not capped. With the numbers above it is 2.0 - 0.3 -
        ' 0.4 = 1.3.
        dh3 = (d3 + d4) * System.Math.Tan(i) - d0 - a

        ' If the shifted section falls outside the prism, the shear there is zero and the 3·h0
        ' case below is skipped as well.
        If dh3 < 0 Then
            dqh03 = 0
        Else
            t2.Text = t2.Text + s13 + "Значение X3 = tg(E)*(h+h2)-b-h0 = " _
                            + Format(dh3, "0.0##") + "м" + s13
            Dim dQx3_ugv_ate As Single = 0
            Dim strQx3_ate As String = ""

            If ib_ugv = 1 Or ib_ugv = 2 Then
                If itr = 0 And Check1.CheckState = 1 Then
                End If
            End If

            ' The heel values are reset, because only the shear is recomputed for the shifted
            ' sections and no moment is needed.
            dMx3 = 0
            dQx3 = 0
            strMx3 = ""
            strQx3 = ""
            If (d3 + d4) * System.Math.Tan(i) < d7 + d0 Then
                If ib_ugv = 0 Then
                    ' The heel force uses the same expression as before, so it equals the earlier
                    ' dQx3 for the same ib_ugv.
                    dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) * Val(t1(25).Text) * (d3 + d4) * 1.2)
                End If
                If ib_ugv > 0 Then
                    dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                           * Val(tb2.Text) * (d3 + d4 - Val(tb1.Text)) * 1.2 + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                           * Val(t1(25).Text) * Val(tb1.Text) * 1.2)
                End If
                ' strQx3_ate plays the flag role for the shifted-section shears, just as strMx3
                ' does for section 3-3 itself.
                strQx3_ate = "Qh03x+"
                If itr = 0 And Check1.CheckState = 1 Then
                    t2.Text = t2.Text + "Расчетная сила от веса грунта за призмой обрушения в" + " сечении 3-3 Qh03x = " + Format(-dQx3, "0.0##") + "тм" + s13
                End If
            End If

            If ((dexc > Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
                ' The contact length is shortened by a. With dec1 = 1, d8 = 3, d7 = 2, a = 0.4 and
                ' dgmax = 20, L = 1.6 and the shear is 20 × 2.56 / 6 ≈ 8.53.
                dqh03 = dgmax * (3 * dec1 - d8 + d7 - a) ^ 2 / 6 / dec1
                dqh03 = dqh03 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3)
                dqh03 = dqh03 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
                If strQx3_ate <> "" Then dqh03 = dqh03 - dQx3

                If ib_ugv = 1 Or ib_ugv = 2 Then
                End If

                If itr = 0 And Check1.CheckState = 1 Then
                    t2.Text = t2.Text + "При е>=B/6 и X3<=Ex+Xb поперечную силу на расстоянии" _
                       + " h0=" + Format(a, "0.0##") + "м от сечения 3-3 по I группе ПС" _
                       + " вычисляем по формуле (46):" + s13
                    t2.Text = t2.Text + "По I группе ПС Q3-3 на расстоянии h0=" + Format(a, "0.0##") + "м от сечения 3-3:" + s13
                    t2.Text = t2.Text + "Qh03-3 = " + strQx3_ate + "Gmax*(3*C0-B+B1)^2/6/C0-Pvy(I)*X3-" + s13
                    t2.Text = t2.Text + "-Pvq(I)*(X3-Ex)-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " + Format(dqh03, "0.0##") + "т" + s13
                End If
            End If

            If ((dexc > Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
                dqh03 = dgmax * (3 * dec1 - d8 + d7 - a) ^ 2 / 6 / dec1
                dqh03 = dqh03 - dPvyx3 * dh3 - dPvq3 * dyb
                dqh03 = dqh03 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
                If strQx3_ate <> "" Then dqh03 = dqh03 - dQx3
                If ib_ugv = 1 Or ib_ugv = 2 Then
                End If

                If itr = 0 And Check1.CheckState = 1 Then
                    t2.Text = t2.Text + "При е>=B/6 и X3>Ex+Xb поперечную силу на расстоянии h0=" _
                        + Format(a, "0.0##") + "м от сечения 3-3 по I группе ПС" _
                        + " вычисляем по формуле (48):" + s13
                    t2.Text = t2.Text + "Qh03-3 = " + strQx3_ate + "Gmax*(3*C0-B+B1)^2/6/C0" + "-Pvy(I)*X3-Pvq(I)*Xb-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " + Format(dqh03, "0.0##") + "т" + s13
                End If
            End If

            If ((dexc <= Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
                ' The trapezoidal shear divides by d7 - a, so a must differ from d7. With d7 = 2
                ' and a = 0.4, the divisor is 1.6.
                dqh03 = dgmin * (dh3) ^ 2 * (dgmax / dgmin + 2 * d8 / (d7 - a) - 1) / 2 / d8
                dqh03 = dqh03 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3)
                dqh03 = dqh03 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
                If strQx3_ate <> "" Then dqh03 = dqh03 - dQx3

                If ib_ugv = 1 Or ib_ugv = 2 Then
                End If

                If itr = 0 And Check1.CheckState = 1 Then
                    t2.Text = t2.Text + "При е<B/6 и X3<=Ex+Xb поперечную силу на расстоянии" _
                       + " h0=" + Format(a, "0.0##") + "м от сечения 3-3 по I группе ПС" _
                       + " вычисляем по формуле (50):" + s13
                    t2.Text = t2.Text + "Qh03-3 = " + strQx3_ate + "Gmin*X3^2*(Gmax/Gmin+2*B/B1-1)/2/B" + "-Pvy(I)*X3-Pvq(I)*(X3-Ex)-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " + Format(dqh03, "0.0##") + "т" + s13
                End If
            End If

            If ((dexc <= Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
                dqh03 = dgmin * (dh3) ^ 2 * (dgmax / dgmin + 2 * d8 / (d7 - a) - 1) / 2 / d8
                dqh03 = dqh03 - dPvyx3 * dh3 - dPvq3 * dyb
                dqh03 = dqh03 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
                If strQx3_ate <> "" Then dqh03 = dqh03 - dQx3

                If ib_ugv = 1 Or ib_ugv = 2 Then
                End If

                If itr = 0 And Check1.CheckState = 1 Then
                    t2.Text = t2.Text + "При е<B/6 и X3>Ex+Xb поперечную силу на расстоянии" _
                       + " h0=" + Format(a, "0.0##") + "м от сечения 3-3 по I группе ПС" _
                       + " вычисляем по формуле (52):" + s13
                    t2.Text = t2.Text + "Qh03-3 = " + strQx3_ate + "Gmin*X3^2*(Gmax/Gmin+2*B/B1-1)/2/B" + "-Pvy(I)*X3-Pvq(I)*Xb-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " + Format(dqh03, "0.0##") + "т" + s13
                End If
            End If

            a = d4 - Val(Text1(20).Text) / 100

            ' dqc3 holds the distance 3·a, and it is zeroed with dqh33 if that section falls
            ' outside the prism. With a = 0.4 it is 1.2.
            dqc3 = 3 * a

            ' Shifting the section by 3·a gives 2.0 - 0.3 - 1.2 = 0.5 with the numbers above.
            dh3 = (d3 + d4) * System.Math.Tan(i) - d0 - 3 * a
            If dh3 < 0 Then
                dqh33 = 0
                dqc3 = 0
            Else

                t2.Text = t2.Text + s13 + "Значение X3 = tg(E)*(h+h2)-b-3*h0 = " _
                             + Format(dh3, "0.0##") + "м" + s13

                If ib_ugv = 1 Or ib_ugv = 2 Then
                    If itr = 0 And Check1.CheckState = 1 Then
                    End If
                End If

                dMx3 = 0
                dQx3 = 0
                strMx3 = ""
                strQx3 = ""
                If (d3 + d4) * System.Math.Tan(i) < d7 + d0 Then
                    'Грунт на первой пятке
                    If ib_ugv = 0 Then
                        dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) * Val(t1(25).Text) * (d3 + d4) * 1.2)
                    End If

                    If ib_ugv > 0 Then
                        dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                               * Val(tb2.Text) * (d3 + d4 - Val(tb1.Text)) * 1.2 + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                                    * Val(t1(25).Text) * Val(tb1.Text) * 1.2)
                    End If
                    strQx3_ate = "Q3h03x+"
                    If itr = 0 And Check1.CheckState = 1 Then
                        t2.Text = t2.Text + "Расчетная сила от веса грунта за призмой" _
                                    & " обрушения в сечении 3-3 Q3h03x = " + Format(-dQx3, "0.0##") + "тм" + s13
                    End If
                End If

                If ((dexc > Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
                    ' The contact length is shortened by 3·a, giving 0.8 for dec1 = 1, d8 = 3, d7
                    ' = 2 and a = 0.4.
                    dqh33 = dgmax * (3 * dec1 - d8 + d7 - 3 * a) ^ 2 / 6 / dec1
                    dqh33 = dqh33 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3)
                    dqh33 = dqh33 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
                    If strQx3_ate <> "" Then
                        dqh33 = dqh33 - dQx3
                    End If

                    If itr = 0 And Check1.CheckState = 1 Then
                        t2.Text = t2.Text + "При е>=B/6 и X3<=Ex+Xb поперечную силу на" _
                            + " расстоянии 3*h0=" + Format(3 * a, "0.0##") + "м от сечения 3-3" _
                            + " по I группе ПС вычисляем по формуле (46):" + s13
                        t2.Text = t2.Text + "Q3h03 = " + strQx3_ate + "Gmax*(3*C0-B+B1-3*h0)^2/6/C0-Pvy(I)*X3-" + s13
                        t2.Text = t2.Text + "-Pvq(I)*(X3-Ex)-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " + Format(dqh33, "0.0##") + "т" + s13
                    End If
                End If

                If ((dexc > Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
                    dqh33 = dgmax * (3 * dec1 - d8 + d7 - 3 * a) ^ 2 / 6 / dec1
                    dqh33 = dqh33 - dPvyx3 * dh3 - dPvq3 * dyb
                    dqh33 = dqh33 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)

                    If strQx3_ate <> "" Then
                        dqh33 = dqh33 - dQx3
                    End If

                    If itr = 0 And Check1.CheckState = 1 Then
                        t2.Text = t2.Text + "При е>=B/6 и X3>Ex+Xb поперечную силу на" _
                            + " расстоянии 3*h0=" + Format(3 * a, "0.0##") + "м от сечения 3-3" _
                            + " по I группе ПС вычисляем по формуле (48):" + s13
                        t2.Text = t2.Text + "Q3h03 = " + strQx3_ate + "Gmax*(3*C0-B+B1-3*h0)^2/6/C0" _
                            + "-Pvy(I)*X3-Pvq(I)*Xb-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " _
                                           + Format(dqh33, "0.0##") + "т" + s13
                    End If
                End If

                If ((dexc <= Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
                    ' Here the divisor is d7 - 3·a, so 3·a must differ from d7.
                    dqh33 = dgmin * (dh3) ^ 2 * (dgmax / dgmin + 2 * d8 / (d7 - 3 * a) - 1) / 2 / d8
                    dqh33 = dqh33 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3)
                    dqh33 = dqh33 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
                    If strQx3_ate <> "" Then
                        dqh33 = dqh33 - dQx3
                    End If

                    If itr = 0 And Check1.CheckState = 1 Then
                        t2.Text = t2.Text + "При е<B/6 и X3<=Ex+Xb поперечную силу на" _
                            + " расстоянии 3*h0=" + Format(3 * a, "0.0##") + "м от сечения 3-3 по" _
                            + " I группе ПС вычисляем по формуле (50):" + s13

                        t2.Text = t2.Text + "Q3h03 = " + strQx3_ate + "Gmin*X3^2*(Gmax/Gmin+2*B/(B1-3*h0)-1)/2/B" _
                        + "-Pvy(I)*X3-Pvq(I)*(X3-Ex)-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " _
                                                               + Format(dqh33, "0.0##") + "т" + s13
                    End If
                End If

                If ((dexc <= Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
                    dqh33 = dgmin * (dh3) ^ 2 * (dgmax / dgmin + 2 * d8 / (d7 - 3 * a) - 1) / 2 / d8
                    dqh33 = dqh33 - dPvyx3 * dh3 - dPvq3 * dyb
                    dqh33 = dqh33 - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)

                    If strQx3_ate <> "" Then
                        dqh33 = dqh33 - dQx3
                    End If

                    If itr = 0 And Check1.CheckState = 1 Then
                        t2.Text = t2.Text + "При е<B/6 и X3>Ex+Xb поперечную силу на" _
                            + " расстоянии 3*h0=" + Format(3 * a, "0.0##") + "м от сечения 3-3" _
                            + " по I группе ПС вычисляем по формуле (52):" + s13
                        t2.Text = t2.Text + "Q3h03 = " + strQx3_ate + "Gmin*X3^2*(Gmax/Gmin+2*B/(B1-3*h0)-1)/2/B-Pvy(I)*X3" _
                        + "-Pvq(I)*Xb-X3^2*(Pvy'(I)-Pvy(I))/2/(B1+b) = " _
                    + Format(dqh33, "0.0##") + "т" + s13
                    End If
                End If
            End If
        End If


        'Призма 2
        'Размеры призмы обрушения
        dh3 = (d3 + d4) * System.Math.Tan(i) - d0
        ' From here on, the same locals are recomputed for the normative set, replacing the
        ' design-group values. All work that needs the design values must therefore come before
        ' this.
        If dh3 > d7 + d0 Then dh3 = d7 + d0
        ' This set uses dyb2, dx4r, dx34s_, dx3r, dya2, t1(26) for the angle, and t1(9) with tb3
        ' for the weights.
        dyb = dyb2 * System.Math.Tan(i)
        If ib_ugv = 0 Or ib_ugv = 3 Then
            dPvyx3 = dx4r * System.Math.Tan(i + Val(t1(26).Text) * 3.1415 / 180) / System.Math.Tan(i)
        End If
        If ib_ugv = 1 Or ib_ugv = 2 Then
            dPvyx3 = (d3 + d4 - Val(tb1.Text)) * dx4r * System.Math.Tan(i) * (d3 + d4 - Val(tb1.Text)) / System.Math.Tan(i) / (d3 + d4) / 2
            dPvyx3 = dPvyx3 + (d3 + d4 - Val(tb1.Text)) * (dx4r - dx4r * System.Math.Tan(i) * (d3 + d4 - Val(tb1.Text)) / System.Math.Tan(i) / (d3 + d4))
            dPvyx3 = dPvyx3 + Val(tb1.Text) * dx34s_ / 2
            dPvyx3 = dPvyx3 / (d3 + d4) * 2
            dPvyx3 = dPvyx3 * System.Math.Tan(i + Val(t1(26).Text) * 3.1415 / 180) / System.Math.Tan(i)
        End If
        If ib_ugv = 0 Or ib_ugv = 3 Then
            ' This pressure carries no 1.2 factor, unlike the design group.
            dPvy3 = Val(t1(9).Text) * (d3 + d4)
        End If

        If ib_ugv = 1 Or ib_ugv = 2 Then
            dPvy3 = Val(t1(9).Text) * Val(tb1.Text) + Val(tb3.Text) * (d3 + d4 - Val(tb1.Text))
        End If

        dPvq3 = dx3r * System.Math.Tan(i + Val(t1(26).Text) * 3.1415 / 180) / System.Math.Tan(i)

        ' Ex is recomputed with dya2 and then clamped to zero as before.
        dqh3 = dh3 + d0 - dyb - (dya2 + d0) * System.Math.Tan(i)
        If dqh3 < 0 Then dqh3 = 0

        'Печать
        If itr = 0 And Check1.CheckState = 1 Then
            t2.Text = t2.Text + s13 + "Значение X3 = tg(E)*(h+h2)-b = " _
                + Format(dh3, "0.0##") + "м" + s13
            t2.Text = t2.Text + "Значение Хb = Yb2*tg(E) = " _
                    + Format(dyb, "0.0##") + "м" + s13
            If dqh3 < 0 Then
                t2.Text = t2.Text + "Принимаем значение Ех = 0" + s13
            Else
                t2.Text = t2.Text + "Значение Ех = X3+b-Xb-(Ya2+b)*tg(E) = " _
                    + Format(dqh3, "0.0##") + "м" + s13
            End If
            t2.Text = t2.Text + "Интенсивность вертикального давления от собственного" _
                + " веса грунта в призме обрушения:" + s13
            If ib_ugv = 0 Or ib_ugv = 3 Then
                t2.Text = t2.Text + "По формуле (53) Pvy(II) = X4(II)*h2/(h2+h)*tg(E+фII')+/tg(E) = " _
                + Format(dPvyx3, "0.0##") + "т/м2" + s13
            Else
                t2.Text = t2.Text + "Значение Pvy(II) = " _
                    + Format(dPvyx3, "0.0##") + "т/м2" + s13
            End If
            t2.Text = t2.Text + "Интенсивность вертикального давления от нагрузки Q2 в " _
                + "призме обрушения:" + s13
            t2.Text = t2.Text + "По формуле (54) Pvq(II) = X3(II)*h2/(h2+h)*tg(E+фII')+/tg(E) = " _
                + Format(dPvq3, "0.0##") + "т/м2" + s13
            t2.Text = t2.Text + "Интенсивность вертикального давления от собственного веса грунта:" + s13
            If ib_ugv = 0 Or ib_ugv = 3 Then
                t2.Text = t2.Text + "По формуле (55) Pvy'(II) = YII'*(h2+h) = " _
                    + Format(dPvy3, "0.0##") + "т/м2" + s13
            End If
            If ib_ugv = 1 Or ib_ugv = 2 Then
                t2.Text = t2.Text + "По формуле (55) Pvy'(II) = Hw*YII'+(h2+h-Hw)*YsbII' = " _
                                    + Format(dPvy3, "0.0##") + "т/м2" + s13
            End If
            t2.Text = t2.Text + "Эксцентриситет от нормативных нагрузок:" + s13
            ' The normative eccentricity dexc2 and width dec2 decide the branch below in the same
            ' way dexc and dec1 did above.
            t2.Text = t2.Text + "е' = " + Format(dexc2, "0.0##") + "м" + s13
            If (dexc2 > Val(t1(8).Text) / 6) Then
                t2.Text = t2.Text + "Значение С0' = " + Format(dec2, "0.0##") + "м" + s13
            End If
        End If
        If dqh3 < 0 Then dqh3 = 0

        dMx3 = 0
        dQx3 = 0
        strMx3 = ""
        strQx3 = ""
        If (d3 + d4) * System.Math.Tan(i) < d7 + d0 Then
            If ib_ugv = 0 Then
                ' The heel force uses unfactored weights: t1(9) for dry soil, and tb3 with t1(9)
                ' for the layered case.
                dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) * Val(t1(9).Text) * (d3 + d4))
                dMx3 = CSng(dQx3 * ((d3 + d4) * System.Math.Tan(i) + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) / 2))
            End If
            If ib_ugv > 0 Then
                dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                       * Val(tb3.Text) * (d3 + d4 - Val(tb1.Text)) _
                            + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) * Val(t1(9).Text) * Val(tb1.Text))

                dMx3 = CSng(dQx3 * ((d3 + d4) * System.Math.Tan(i) + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) / 2))
            End If
            strMx3 = "Mx+"
            strQx3 = "Qx+"
            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "Расчетный момент от веса грунта за призмой обрушения в сечении 3-3 Mx = " + Format(-dMx3, "0.0##") + "тм" + s13
            End If
        End If

        ' The four-way split is repeated with dgmaxr, dgminr, dec2 and dexc2, and the results go
        ' to dm3_3_ and dq3_3_.
        If (dexc2 > Val(t1(8).Text) / 6 And dh3 <= dqh3 + dyb) Then
            dm3_3_ = dgmaxr * (3 * dec2 - d8 + d7) ^ 3 / 18 / dec2
            dm3_3_ = dm3_3_ - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * (dh3 - dqh3) ^ 2 / 2
            dm3_3_ = dm3_3_ - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)
            ' The shear combines contact, prism, surcharge band and linear terms in one statement,
            ' the same structure as the design group.
            dq3_3_ = dgmaxr * (3 * dec2 - d8 + d7) ^ 2 / 6 / dec2 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3) - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)
            If ib_ugv = 1 Or ib_ugv = 2 Then
            End If
            If strMx3 <> "" Then
                dm3_3_ = dm3_3_ - dMx3 - dMx3_ugv
                dq3_3_ = dq3_3_ - dQx3 - dQx3_ugv
            End If

            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е'>=B/6 и В1<=Ex'+Xb' момент в сечении 3-3 по" _
                + " II группе ПС вычисляем по формуле (45):" + s13
                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmax'*(3*C0'-B+B1)^3/18/C0'-Pvy(II)*B1^2/2-" + s13
                t2.Text = t2.Text + "-Pvq(II)*(B1-Ex')^2/2-B1^3*(Pvy'(II)-Pvy(II))/6/(B1+b) = " + Format(dm3_3_, "0.0##") + "тм" + s13
            End If
        End If

        If ((dexc2 > Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
            dm3_3_ = dgmaxr * (3 * dec2 - d8 + d7) ^ 3 / 18 / dec2
            dm3_3_ = dm3_3_ - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * dyb * (dh3 - dqh3 - dyb / 2)
            dm3_3_ = dm3_3_ - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)
            dq3_3_ = dgmaxr * (3 * dec2 - d8 + d7) ^ 2 / 6 / dec2 - dPvyx3 * dh3 - dPvq3 * dyb - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)

            If ib_ugv = 1 Or ib_ugv = 2 Then
            End If
            If strMx3 <> "" Then
                dm3_3_ = dm3_3_ - dMx3 - dMx3_ugv
                dq3_3_ = dq3_3_ - dQx3 - dQx3_ugv
            End If
            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е'>=B/6 и В1>Ex'+Xb' момент в сечении 3-3 по" _
                + " II группе ПС вычисляем по формуле (47):" + s13

                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmax'*(3*C0'-B+B1)^3/18/C0'" _
                    + "-Pvy(II)*B1^2/2-Pvq(II)*Xb'*(B1-Ex'-Xb/2)-B1^3*(Pvy'(II)-Pvy(II))/6/(B1+b) = " _
                    + Format(dm3_3_, "0.0##") + "тм" + s13
            End If

        End If

        If ((dexc2 <= Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
            ' The trapezoidal moment uses dgminr and dgmaxr, so dgminr must be non-zero.
            dm3_3_ = dgminr * dh3 ^ 3 * (dgmaxr / dgminr + 3 * d8 / (d7) - 1) / 6 / d8
            dm3_3_ = dm3_3_ - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * (dh3 - dqh3) ^ 2 / 2
            dm3_3_ = dm3_3_ - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)
            dq3_3_ = dgminr * d7 ^ 2 * (dgmaxr / dgminr + 2 * d8 / d7 - 1) / 2 / d8 - dPvyx3 * dh3 - dPvq3 * (dh3 - dqh3) - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)

            If ib_ugv = 1 Or ib_ugv = 2 Then
            End If
            If strMx3 <> "" Then
                dm3_3_ = dm3_3_ - dMx3 - dMx3_ugv
                dq3_3_ = dq3_3_ - dQx3 - dQx3_ugv
            End If
            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е'<B/6 и В1<=Ex'+Xb' момент в сечении 3-3 по" _
                + " II группе ПС вычисляем по формуле (49):" + s13
                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmin'*B1^3*(Gmax'/Gmin'+3*B/B1-1)/6/B-Pvy(II)*B1^2/2-Pvq(II)*(B1-Ex')^2/2" _
                                + "-B1^3*(Pvy'(II)-Pvy(II))/6/(B1+b) = " _
                                    + Format(dm3_3_, "0.0##") + "тм" + s13
            End If


        End If

        If ((dexc2 <= Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
            dm3_3_ = dgminr * dh3 ^ 3 * (dgmaxr / dgminr + 3 * d8 / d7 - 1) / 6 / d8
            dm3_3_ = dm3_3_ - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * dyb * (dh3 - dqh3 - dyb / 2)
            dm3_3_ = dm3_3_ - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)
            dq3_3_ = dgminr * d7 ^ 2 * (dgmaxr / dgminr + 2 * d8 / d7 - 1) / 2 / d8 - dPvyx3 * dh3 - dPvq3 * dyb - dh3 ^ 2 * (dPvy3 - dPvyx3) / 2 / (d7 + d0)

            If ib_ugv = 1 Or ib_ugv = 2 Then
            End If
            If strMx3 <> "" Then
                dm3_3_ = dm3_3_ - dMx3 - dMx3_ugv
                dq3_3_ = dq3_3_ - dQx3 - dQx3_ugv
            End If
            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "При е'<B/6 и В1>Ex'+Xb' момент в сечении 3-3 по" _
                    + " II группе ПС вычисляем по формуле (51):" + s13
                t2.Text = t2.Text + "М3-3 = " + strMx3 + "Gmin'*B1^3*(Gmax'/Gmin'+3*B/B1-1)/6/B-Pvy(II)*B1^2/2-Pvq(II)*Xb'*(B1-Ex'-Xb/2)" _
                + "-B1^3*(Pvy'(II)-Pvy(II))/6/(B1+b) = " _
                + Format(dm3_3_, "0.0##") + "тм" + s13
            End If

        End If

        ' The same override applies to the normative moments, comparing the underscore section 1-1
        ' and 2-2 fields against dm3_3_.
        If (dm1r_ - dm1l_ > 0 And dm3_3_ < 0 And dm2r_ - dm2l_ < 0) Then
            If dm1r_ - dm1l_ + (dm2r_ - dm2l_) > -dm3_3_ Then
                dm3_3_ = (dm1r_ - dm1l_ + (dm2r_ - dm2l_)) * -1
                t2.Text = t2.Text + "Окончательно принимаем по II группе ПС М3-3 = М1-1 + М2-2 = " _
                    + Format(dm3_3_, "0.0##") + "т" + s13
            End If
        End If

        'Призма обрушения для трещин

        dh3 = (d3 + d4) * System.Math.Tan(i) - d0
        ' The crack-check prism takes the same width, Xb, angle and weight inputs as group II, so
        ' dh3, dyb, dPvyx3 and dPvy3 come out unchanged.
        If dh3 > d7 + d0 Then dh3 = d7 + d0

        dyb = dyb2 * System.Math.Tan(i)

        If ib_ugv = 0 Or ib_ugv = 3 Then
            dPvyx3 = dx4r * System.Math.Tan(i + Val(t1(26).Text) * 3.1415 / 180) / System.Math.Tan(i)
        End If
        If ib_ugv = 1 Or ib_ugv = 2 Then
            dPvyx3 = (d3 + d4 - Val(tb1.Text)) * dx4r * System.Math.Tan(i) * (d3 + d4 - Val(tb1.Text)) / System.Math.Tan(i) / (d3 + d4) / 2
            dPvyx3 = dPvyx3 + (d3 + d4 - Val(tb1.Text)) * (dx4r - dx4r * System.Math.Tan(i) * (d3 + d4 - Val(tb1.Text)) / System.Math.Tan(i) / (d3 + d4))
            dPvyx3 = dPvyx3 + Val(tb1.Text) * dx34s_ / 2
            dPvyx3 = dPvyx3 / (d3 + d4) * 2
            dPvyx3 = dPvyx3 * System.Math.Tan(i + Val(t1(26).Text) * 3.1415 / 180) / System.Math.Tan(i)
        End If
        If ib_ugv = 0 Or ib_ugv = 3 Then
            dPvy3 = Val(t1(9).Text) * (d3 + d4)
        End If

        If ib_ugv = 1 Or ib_ugv = 2 Then
            dPvy3 = Val(t1(9).Text) * Val(tb1.Text) + Val(tb3.Text) * (d3 + d4 - Val(tb1.Text))

        End If

        ' The surcharge intensity differs from group II only in using dx3tr in place of dx3r.
        dPvq3 = dx3tr * System.Math.Tan(i + Val(t1(26).Text) * 3.1415 / 180) / System.Math.Tan(i)

        dqh3 = dh3 + d0 - dyb - (dya2 + d0) * System.Math.Tan(i)
        If dqh3 < 0 Then dqh3 = 0

        dMx3 = 0
        dQx3 = 0
        strMx3 = ""
        strQx3 = ""
        ' The heel force and moment are recomputed with the normative weights. Only dMx3 is used
        ' below.
        If (d3 + d4) * System.Math.Tan(i) < d7 + d0 Then
            If ib_ugv = 0 Then
                dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) * Val(t1(9).Text) * (d3 + d4))
                dMx3 = CSng(dQx3 * ((d3 + d4) * System.Math.Tan(i) + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) / 2))
            End If
            If ib_ugv > 0 Then
                dQx3 = CSng((d7 + d0 - (d3 + d4) * System.Math.Tan(i)) _
                       * Val(tb3.Text) * (d3 + d4 - Val(tb1.Text)) _
                            + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) * Val(t1(9).Text) * Val(tb1.Text))
                dMx3 = CSng(dQx3 * ((d3 + d4) * System.Math.Tan(i) + (d7 + d0 - (d3 + d4) * System.Math.Tan(i)) / 2))

            End If
            strMx3 = "Mx+"
            strQx3 = "Qx+"
            If itr = 0 And Check1.CheckState = 1 Then
                t2.Text = t2.Text + "Расчетный момент от веса грунта за призмой обрушения в сечении 3-3 Mx = " + Format(-dMx3, "0.0##") + "тм" + s13
            End If
        End If

        ' The crack check uses dexc2tr, dec2tr, dgmaxtr and dgmintr. It computes only the moment
        ' dm3_3tr, with no shear and no report output.
        If ((dexc2tr > Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
            dm3_3tr = dgmaxtr * (3 * dec2tr - d8 + d7) ^ 3 / 18 / dec2tr
            dm3_3tr = dm3_3tr - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * (dh3 - dqh3) ^ 2 / 2
            dm3_3tr = dm3_3tr - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)
            If strMx3 <> "" Then
                ' Only the heel moment is subtracted here, since no shear is produced for the
                ' crack check.
                dm3_3tr = dm3_3tr - dMx3
            End If
        End If

        If ((dexc2tr > Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
            dm3_3tr = dgmaxtr * (3 * dec2tr - d8 + d7) ^ 3 / 18 / dec2tr
            dm3_3tr = dm3_3tr - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * dyb * (dh3 - dqh3 - dyb / 2)
            dm3_3tr = dm3_3tr - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)

            If strMx3 <> "" Then
                dm3_3tr = dm3_3tr - dMx3
            End If
        End If

        If ((dexc2tr <= Val(t1(8).Text) / 6) And dh3 <= dqh3 + dyb) Then
            dm3_3tr = dgmintr * dh3 ^ 3 * (dgmaxtr / dgmintr + 3 * d8 / d7 - 1) / 6 / d8
            dm3_3tr = dm3_3tr - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * (dh3 - dqh3) ^ 2 / 2
            dm3_3tr = dm3_3tr - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)
            If strMx3 <> "" Then
                dm3_3tr = dm3_3tr - dMx3
            End If
        End If

        If ((dexc2tr <= Val(t1(8).Text) / 6) And dh3 > dqh3 + dyb) Then
            dm3_3tr = dgmintr * dh3 ^ 3 * (dgmaxtr / dgmintr + 3 * d8 / d7 - 1) / 6 / d8
            dm3_3tr = dm3_3tr - dPvyx3 * dh3 ^ 2 / 2 - dPvq3 * dyb * (dh3 - dqh3 - dyb / 2)
            dm3_3tr = dm3_3tr - dh3 ^ 3 * (dPvy3 - dPvyx3) / 6 / (d7 + d0)

            If strMx3 <> "" Then
                dm3_3tr = dm3_3tr - dMx3
            End If
        End If

    End Sub

End Class
