' Computes the vertical force sums on a base and the eccentricity and edge pressures that follow
' from them, for group I (design) loads and group II loads, with a parallel "tr" variant in group
' II. ras1 builds the shear force, the vertical sum and the eccentricity for each case, and picks
' either the full-width or the partial-contact pressure formula. gmaxmin turns those results into
' maximum and minimum pressures. It reads only the form-level fields that ras1 sets, so it must
' run after ras1. Report lines are appended to t2 only when itr is 0 and Check1 is checked.
Option Strict Off
Option Explicit On
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Fills dfsa, dfu, dfsar, dfu2 and dfu2tr, then the eccentricities dexc, dexc2 and dexc2tr,
	''' and the C0 values dec1, dec2 and dec2tr that gmaxmin uses in its partial-contact branch.
	''' </summary>
	Private Sub ras1()
		Dim a As Double
		' When der is not positive, the load sums are not recomputed. The eccentricities below
		' then use whatever dfu, dfu2 and dfu2tr already hold.
		If der > 0 Then
			Dim b, c, d, e, g As Double
			Dim h, i, j, k, l, m As String
			Dim n As String = ")"
			' m is appended to the printed Fu formulas, so the report shows the Pв term only when
			' Text2(0) holds a positive value.
			If Val(Text2(0).Text) > 0 Then
				m = "+Pв"
			Else
				m = ""
			End If
			If Val(Text5.Text) > 0 Then
				l = "+Qл"
				k = "-Qл"
			Else
				l = ""
				k = ""
			End If
			' j is appended to the shear-force report lines when a Qп load is entered in Text6.
			If Val(Text6.Text) > 0 Then
				j = "+Qп"
				i = "-Qп"
			Else
				j = ""
				i = ""
			End If
			If dak <> 0 And m_otpor.Checked Then
				h = "*(1-" & Format(dak, "0.00") & ")"
				g = 1 - dak
			Else
				h = ""
				g = 1
			End If
			If a = 0 Then
				dfsa = der + Val(Text6.Text)
				If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Сдвигающая сила по I группе ПС Fsa=Pb3(I)+Pb4(I)" & j & " = " & Format(dfsa - dbw, "0.0##") & "т" & s13
				If itr = 0 And Check1.Checked And Module1.ib_ugv = 1 Then t2.Text = t2.Text & "Сдвигающая сила с учетом давления воды по I группе ПС Fsa(w)=Pb3(I)+Pb4(I)+Pbw" & j & " = " & Format(dfsa, "0.0##") & "т" & s13
				' t1(11) holds an angle in degrees. Here it is converted to radians and then added
				' to dee inside the tangent.
				dfi2 = Val(t1(11).Text) * 3.141592654 / 180
				e = 0
				ms1.Row = 1
				ms1.Col = 5
				d = Val(ms1.Text)
				Dim p As String = ""
				Dim q As Single = 0
				If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Сумма проекции сил на вертикальную плоскость по I группе ПС по формуле (21):" & s13
				If Module1.ib_ugv = 0 Then
					dfu = Val(Text2(0).Text) + dfsa * Math.Tan(dfi2 + dee)
					dfu += Val(t1(25).Text) * 1.2 * ((d3 + d4) * (d3 + d4) * Math.Tan(dee) / 2 + (d8 - d7 - d0) * (d2 + d4))
					' When the sloped line over height d3 + d4 stays below d7 + d0, an extra
					' rectangle of soil is added. For example, if tan(dee)·(d3+d4) = 0.5 and d7+d0
					' = 0.8, then 0.3·(d3+d4)·γ·1.2 is added.
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then dfu += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4) * Val(t1(25).Text) * 1.2
				End If
				' With ib_ugv = 1, the soil column is split at depth tb1. The part above is
				' weighted by tb2 and the part below by t1(25), and the shear term uses dfsa minus
				' dbw.
				If Module1.ib_ugv = 1 Then
					dfu = Val(Text2(0).Text) + (dfsa - dbw) * Math.Tan(dfi2 + dee)
					dfu += (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb2.Text) / 2 * 1.2
					dfu += ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
					dfu += Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(25).Text) / 2 * 1.2
					dfu += (d8 - d7 - d0) * (d4 + d2) * Val(tb2.Text) * 1.2
					' In this case only, a band (d3 - tb1 - d2) wide is subtracted with a factor
					' of 1 rather than 1.2.
					dfu -= (d8 - d7 - d0) * (d3 - Val(tb1.Text) - d2) * 1
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						dfu += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(25).Text) * 1.2
						dfu += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
					End If
				End If
				' For ib_ugv above 1, the slab-width terms are split at tb1 instead. (d4 + d3 -
				' tb1) is weighted by tb2 and (d2 - (d3 - tb1)) by t1(25).
				If Module1.ib_ugv > 1 Then
					dfu = Val(Text2(0).Text) + (dfsa - dbw) * Math.Tan(dfi2 + dee)
					dfu += (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb2.Text) / 2 * 1.2
					dfu += ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
					dfu += Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(25).Text) / 2 * 1.2
					dfu += (d8 - d7 - d0) * (d4 + d3 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
					dfu += (d8 - d7 - d0) * (d2 - (d3 - Val(tb1.Text))) * Val(t1(25).Text) * 1.2
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						dfu += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(25).Text) * 1.2
						dfu += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb2.Text) * 1.2
					End If
				End If
				If itr = 0 And Check1.Checked And p <> "" Then
				End If
				If itr = 0 And Check1.Checked And Module1.ib_ugv = 0 Then
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						t2.Text = t2.Text & "Fu = Fsa*tg(ФI'+E)+YI'*1.2*[(h2+h)*(B-(B-B1-b))/2+(B-B1-b)*(h+h1)+(B1+b-tg(E)*(h+h2))*(h+h1)]" & m & " = " & Format(dfu, "0.0##") & "т" & s13 & s13
					Else
						t2.Text = t2.Text & "Fu = Fsa*tg(ФI'+E)+YI'*1.2*[(h2+h)*(B-(B-B1-b))/2+(B-B1-b)*(h+h1)]" & m & " = " & Format(dfu, "0.0##") & "т" & s13 & s13
					End If
				End If
				' When ib_ugv is above 0, the report prints only the value of Fu, without the
				' formula text.
				If itr = 0 And Check1.Checked And Module1.ib_ugv > 0 Then t2.Text = t2.Text & "Fu = " & Format(dfu, "0.0##") & "т" & s13 & s13
				' Group II loads from Text6 and Text2(0) are divided by the value in m_kf_nagr. An
				' empty or zero entry there makes these results infinite.
				dfsar = derr + Val(Text6.Text) / Val(m_kf_nagr.Text)
				' c is the shear force for the tr variant, in which the Text6 load is further
				' scaled by Text2(8).
				c = dertr + Val(Text6.Text) * Val(Text2(8).Text) / Val(m_kf_nagr.Text)
				If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Сдвигающая сила по II группе ПС Fsa'=Pb3(II)+Pb4(II)" & j & " = " & Format(dfsar - dbw, "0.0##") & "т" & s13
				If itr = 0 And Check1.Checked And Module1.ib_ugv = 1 Then t2.Text = t2.Text & "Сдвигающая сила с учетом давления воды по II группе ПС Fsa'(w)=Pb3(II)+Pb4(II)+Pbw" & j & " = " & Format(dfsar, "0.0##") & "т" & s13
				' The group II friction angle comes from t1(26) and is converted to radians like
				' dfi2.
				dfi22 = Val(t1(26).Text) * 3.141592654 / 180
				e = 0
				ms1.Row = 1
				ms1.Col = 4
				b = Val(ms1.Text)
				If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Сумма проекции сил на вертикальную плоскость по II группе ПС по формуле (21):" & s13
				If Module1.ib_ugv = 0 Then
					dfu2 = Val(Text2(0).Text) / Val(m_kf_nagr.Text) + dfsar * Math.Tan(dfi22 + dee) + Val(t1(9).Text) * ((d3 + d4) * (d3 + d4) * Math.Tan(dee) / 2 + (d8 - d7 - d0) * (d2 + d4))
					' dfu2tr differs from dfu2 only in its load terms: Text2(0) is scaled by
					' Text2(6), and c replaces dfsar.
					dfu2tr = Val(Text2(0).Text) * Val(Text2(6).Text) / Val(m_kf_nagr.Text) + c * Math.Tan(dfi22 + dee) + Val(t1(9).Text) * ((d3 + d4) * (d3 + d4) * Math.Tan(dee) / 2 + (d8 - d7 - d0) * (d2 + d4))
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						dfu2 += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4) * Val(t1(9).Text)
						dfu2tr += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4) * Val(t1(9).Text)
					End If
				End If
				' This branch mirrors the ib_ugv = 1 branch of group I. Here tb3 replaces tb2,
				' t1(9) replaces t1(25), and the 1.2 factors are dropped.
				If Module1.ib_ugv = 1 Then
					dfu2 = Val(Text2(0).Text) / Val(m_kf_nagr.Text) + (dfsar - dbw) * Math.Tan(dfi22 + dee)
					dfu2 += (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb3.Text) / 2
					dfu2 += ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					dfu2 += Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(9).Text) / 2
					dfu2 += (d8 - d7 - d0) * (d4 + d2) * Val(tb3.Text)
					dfu2 -= (d8 - d7 - d0) * (d3 - Val(tb1.Text) - d2) * 1
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						dfu2 += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(9).Text)
						dfu2 += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					End If
					' The tr variant is rebuilt term by term with the same soil geometry. Only the
					' first line changes, using Text2(6) and c - dbw.
					dfu2tr = Val(Text2(0).Text) * Val(Text2(6).Text) / Val(m_kf_nagr.Text) + (c - dbw) * Math.Tan(dfi22 + dee)
					dfu2tr += (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb3.Text) / 2
					dfu2tr += ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					dfu2tr += Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(9).Text) / 2
					dfu2tr += (d8 - d7 - d0) * (d4 + d2) * Val(tb3.Text)
					dfu2tr -= (d8 - d7 - d0) * (d3 - Val(tb1.Text) - d2) * 1
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						dfu2tr += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(9).Text)
						dfu2tr += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					End If
				End If
				' This branch mirrors the ib_ugv > 1 branch of group I, with the group II weights
				' tb3 and t1(9).
				If Module1.ib_ugv > 1 Then
					dfu2 = Val(Text2(0).Text) / Val(m_kf_nagr.Text) + (dfsar - dbw) * Math.Tan(dfi22 + dee)
					dfu2 += (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb3.Text) / 2
					dfu2 += ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					dfu2 += Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(9).Text) / 2
					dfu2 += (d8 - d7 - d0) * (d4 + d3 - Val(tb1.Text)) * Val(tb3.Text)
					dfu2 += (d8 - d7 - d0) * (d2 - (d3 - Val(tb1.Text))) * Val(t1(9).Text)
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						dfu2 += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(9).Text)
						dfu2 += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					End If
					dfu2tr = Val(Text2(0).Text) * Val(Text2(6).Text) / Val(m_kf_nagr.Text) + (c - dbw) * Math.Tan(dfi22 + dee)
					dfu2tr += (d3 + d4 - Val(tb1.Text)) ^ 2 * Math.Tan(dee) * Val(tb3.Text) / 2
					dfu2tr += ((d3 + d4) * Math.Tan(dee) - (d3 + d4 - Val(tb1.Text)) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					dfu2tr += Val(tb1.Text) ^ 2 * Math.Tan(dee) * Val(t1(9).Text) / 2
					dfu2tr += (d8 - d7 - d0) * (d4 + d3 - Val(tb1.Text)) * Val(tb3.Text)
					dfu2tr += (d8 - d7 - d0) * (d2 - (d3 - Val(tb1.Text))) * Val(t1(9).Text)
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						dfu2tr += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * Val(tb1.Text) * Val(t1(9).Text)
						dfu2tr += (d7 + d0 - (d3 + d4) * Math.Tan(dee)) * (d3 + d4 - Val(tb1.Text)) * Val(tb3.Text)
					End If
				End If
				If itr = 0 And Check1.Checked And Module1.ib_ugv = 0 Then
					If (d3 + d4) * Math.Tan(dee) < d7 + d0 Then
						t2.Text = t2.Text & "Fu' = Fsa'*tg(ФII'+E)+YII'*[(h2+h)*tg(E)*(h+h2)/2+(B-B1-b)*(h+h1)+(B1+b-tg(E)*(h+h2))*(h+h1)]" & m & " = " & Format(dfu2, "0.0##") & "т" & s13 & s13
					Else
						t2.Text = t2.Text & "Fu' = Fsa'*tg(ФII'+E)+YII'*[(h2+h)*tg(E)*(h+h2)/2+(B-B1-b)*(h+h1)]" & m & " = " & Format(dfu2, "0.0##") & "т" & s13 & s13
					End If
				End If
				If itr = 0 And Check1.Checked And Module1.ib_ugv > 0 Then t2.Text = t2.Text & "Fu' = " & Format(dfu2, "0.0##") & "т" & s13 & s13
			End If
		End If
		' Each eccentricity is the moment difference divided by its own vertical sum, so a zero
		' sum gives an undefined result.
		dexc = (dmr - dml) / dfu
		dexc2 = (dmrr - dmlr) / dfu2
		dexc2tr = (dmrtr - dmltr) / dfu2tr
		If itr = 0 And Check1.Checked Then
			t2.Text = t2.Text & "Эксцентриситет от расчетных нагрузок:" & s13
			t2.Text = t2.Text & "е = (Mr(I)-Ml(I))/Fu = " & Format(dexc, "0.0##") & "м" & s13
			t2.Text = t2.Text & "Эксцентриситет от нормативных нагрузок:" & s13
			t2.Text = t2.Text & "е' = (Mr(II)-Ml(II))/Fu' = " & Format(dexc2, "0.0##") & "м" & s13 & s13
		End If
		' Uses the B/6 limit with B from t1(8). For example, with B = 3 the limit is 0.5: e = 0.4
		' keeps dec1 at 0, and e = 0.9 takes the partial-contact branch.
		If dexc <= Val(t1(8).Text) / 6 Then
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "При e <= B/6 расчет напряжений от расчетных нагрузок выполняем по формуле 36" & s13 & s13
			dec1 = 0
		Else
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "При e > B/6 расчет напряжений от расчетных нагрузок выполняем по формуле 37" & s13
			' C0 = B/2 - e. With B = 3 and e = 0.9 this gives C0 = 0.6, which gmaxmin then divides
			' by.
			dec1 = 0.5 * Val(t1(8).Text) - dexc
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Значение С0 вычисляем по формуле 38" & s13
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "С0 = 0.5*B-e = " & Format(dec1, "0.0##") & "м" & s13 & s13
		End If
		If dexc2 <= Val(t1(8).Text) / 6 Then
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "При e' <= B/6 расчет напряжений от нормативных нагрузок выполняем по формуле 36" & s13 & s13
			dec2 = 0
		Else
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "При e' > B/6 расчет напряжений от нормативных нагрузок выполняем по формуле 37" & s13
			dec2 = 0.5 * Val(t1(8).Text) - dexc2
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Значение С0' вычисляем по формуле 38" & s13
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "С0' = 0.5*B-e' = " & Format(dec2, "0.0##") & "м" & s13 & s13
		End If
		' dec2tr is set only when gmaxmin will need it. Otherwise it keeps its earlier value,
		' which the linear branch there never reads.
		If dexc2tr <= Val(t1(8).Text) / 6 Then
		Else
			dec2tr = 0.5 * Val(t1(8).Text) - dexc2tr
		End If
	End Sub
	
	''' <summary>
	''' Within each of the three cases, the same B/6 test as in ras1 decides between a linear
	''' (trapezoid) distribution and the C0-based formula.
	''' </summary>
	Private Sub gmaxmin()
		If dexc <= Val(t1(8).Text) / 6 Then
			' Linear distribution: Fu/B scaled by 1 ± 6e/B. For example, Fu = 30, B = 3 and e =
			' 0.4 give Gmax = 10·1.8 = 18 and Gmin = 10·0.2 = 2.
			dgmax = dfu * (1 + dexc * 6 / Val(t1(8).Text)) / Val(t1(8).Text)
			dgmin = dfu * (1 - dexc * 6 / Val(t1(8).Text)) / Val(t1(8).Text)
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Gmax = Fu*(1+6*e/B)/B = " & Format(dgmax, "0.0##") & "т/м2" & s13
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Gmin = Fu*(1-6*e/B)/B = " & Format(dgmin, "0.0##") & "т/м2" & s13
		Else
			' Partial contact: Gmax = 2Fu/(3·C0), and the second value is Gmax·(3C0/B - 1). For
			' example, Fu = 30, B = 3 and C0 = 0.6 give Gmax ≈ 33.33 and a second value of about
			' -13.33.
			dgmax = 2 * dfu / 3 / dec1
			dgmin = 3 * dec1 / Val(t1(8).Text) * dgmax - dgmax
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Gmax = 2*Fu/3/C0 = " & Format(dgmax, "0.0##") & "т/м2" & s13
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Yz = 3*C0/B*Gmax-Gmax = " & Format(dgmin, "0.0##") & "т/м2" & s13
		End If
		' The same two formulas are applied to the group II sum dfu2 with dexc2 and dec2. The
		' results go to dgmaxr and dgminr.
		If dexc2 <= Val(t1(8).Text) / 6 Then
			dgmaxr = dfu2 * (1 + dexc2 * 6 / Val(t1(8).Text)) / Val(t1(8).Text)
			dgminr = dfu2 * (1 - dexc2 * 6 / Val(t1(8).Text)) / Val(t1(8).Text)
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Gmax' = Fu'*(1+6*e'/B)/B = " & Format(dgmaxr, "0.0##") & "т/м2" & s13
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Gmin' = Fu'*(1-6*e'/B)/B = " & Format(dgminr, "0.0##") & "т/м2" & s13
		Else
			dgmaxr = 2 * dfu2 / 3 / dec2
			dgminr = 3 * dec2 / Val(t1(8).Text) * dgmaxr - dgmaxr
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Gmax' = 2*Fu'/3/C0' = " & Format(dgmaxr, "0.0##") & "т/м2" & s13
			If itr = 0 And Check1.Checked Then t2.Text = t2.Text & "Yz' = 3*C0'/B*Gmax'-Gmax' = " & Format(dgminr, "0.0##") & "т/м2" & s13
		End If
		' The tr variant is computed the same way but never printed. Its results are left only in
		' dgmaxtr and dgmintr.
		If dexc2tr <= Val(t1(8).Text) / 6 Then
			dgmaxtr = dfu2tr * (1 + dexc2tr * 6 / Val(t1(8).Text)) / Val(t1(8).Text)
			dgmintr = dfu2tr * (1 - dexc2tr * 6 / Val(t1(8).Text)) / Val(t1(8).Text)
		Else
			dgmaxtr = 2 * dfu2tr / 3 / dec2tr
			dgmintr = 3 * dec2tr / Val(t1(8).Text) * dgmaxtr - dgmaxtr
		End If
	End Sub
	
End Class
