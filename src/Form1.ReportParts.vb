' Builds the calculation report for the wall in the text box t2 and picks design coefficients from
' the form's option controls. The report routines read loads, diagrams and moments that the class
' already holds (the dp*, dx*, db* and dm* fields) and compute nothing themselves. Each routine
' appends formula text plus those values to the end of t2.Text, so the order of calls sets the
' order of the report. ib_ugv chooses one of four formula variants, 0 to 3; variants 1 to 3 print
' formulas that use Hw and the submerged unit weights. dyndyc and raschet_E write the coefficients
' dyn, dyc and dak, the angle dee, and the labels s90, s91 and s92.
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	
	Private Sub polnaya()
		
		
		If ib_ugv = 0 Then
			' Each branch opens with s13, which separates this block from the text already in t2.
			t2.Text = t2.Text & s13 & "Вес плитной части P1 = B*h*1м*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3 = " & Format(dp1, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес вертикальной части стены по I группе ПС P2(I) = b*H*1м*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+Pв = " & Format(dp2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес вертикальной части стены по II группе ПС P2(II) = b*H*1м*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+Pв/Кн = " & Format(dp2r, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по I группе ПС P3(I) = B1*h2*YI'*1м = " & Format(dp3, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по II группе ПС P3(II) = B1*h2*YII'*1м = " & Format(dp3r, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта слева по I группе ПС P4(I) = (B-B1-b)*h1*YI'*1м = " & Format(dp4, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта слева по II группе ПС P4(II) = (B-B1-b)*h1*YII'*1м = " & Format(dp4r, "0.0##") & "т" & s13
		End If

		
		If ib_ugv = 1 Then
			' The unit weight is printed reduced by 1 t/m3 for the submerged part. m_ves_betona is read
			' with Val, which accepts only a period as the decimal sign, so "2,4" is read as 2.
			t2.Text = t2.Text & s13 & "Вес плитной части P1 = B*h*1м*" & Format(Val(m_ves_betona.Text) - 1, "0.0##") & "т/м3 = " & Format(dp1, "0.0##") & "т" & s13
			' In variants 1 and 2, the wall height is split at h2-Hw. The upper part uses the full
			' concrete unit weight and the lower part uses that weight minus 1.
			t2.Text = t2.Text & "Вес вертикальной части стены по I группе ПС P2(I) = b*1м*(H-h2+Hw))*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+b*1м*(h2-Hw)*" & Format(Val(m_ves_betona.Text) - 1, "0.0##") & "т/м3+Pв = " & Format(dp2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес вертикальной части стены по II группе ПС P2(II) = b*1м*(H-h2+Hw)*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+b*1м*(h2-Hw)*" & Format(Val(m_ves_betona.Text) - 1, "0.0##") & "т/м3+Pв/Кн = " & Format(dp2r, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по I группе ПС P3(I) = B1*1м*(Hw*YI'+(h2-Hw)*YIsb') = " & Format(dp3, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по II группе ПС P3(II) = B1*1м*(Hw*YII'+(h2-Hw)*YIIsb') = " & Format(dp3r, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта слева по I группе ПС P4(I) = (B-B1-b)*1м*h1*YsbI' = " & Format(dp4, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта слева по II группе ПС P4(II) = (B-B1-b)*1м*h1*YsbII' = " & Format(dp4r, "0.0##") & "т" & s13
		End If
		
		
		If ib_ugv = 2 Then
			t2.Text = t2.Text & s13 & "Вес плитной части P1 = B*h*1м*" & Format(Val(m_ves_betona.Text) - 1, "0.0##") & "т/м3 = " & Format(dp1, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес вертикальной части стены по I группе ПС P2(I) = b*1м*(H-h2+Hw))*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+b*1м*(h2-Hw)*" & Format(Val(m_ves_betona.Text) - 1, "0.0##") & "т/м3+Pв = " & Format(dp2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес вертикальной части стены по II группе ПС P2(II) = b*1м*(H-h2+Hw)*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+b*1м*(h2-Hw)*" & Format(Val(m_ves_betona.Text) - 1, "0.0##") & "т/м3+Pв/Кн = " & Format(dp2r, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по I группе ПС P3(I) = B1*1м*(Hw*YI'+(h2-Hw)*YIsb') = " & Format(dp3, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по II группе ПС P3(II) = B1*1м*(Hw*YII'+(h2-Hw)*YIIsb') = " & Format(dp3r, "0.0##") & "т" & s13
			' Variant 2 differs from variant 1 only in P4, where h1 is split at h2-Hw between the
			' dry and submerged soil weights.
			t2.Text = t2.Text & "Вес грунта слева по I группе ПС P4(I) = (B-B1-b)*1м*(h1-(h2-Hw)*YI'+(h2-Hw)*YsbI') = " & Format(dp4, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта слева по II группе ПС P4(II) = (B-B1-b)*1м*(h1-(h2-Hw)*YII'+(h2-Hw)*YsbII') = " & Format(dp4r, "0.0##") & "т" & s13
		End If
		
		
		If ib_ugv = 3 Then
			' Variant 3 splits only the slab at Hw-h2; its wall and soil lines match variant 0.
			t2.Text = t2.Text & s13 & "Вес плитной части P1 = B*(Hw-h2)*1м*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+B*(h+h2-Hw)*1м*" & Format(Val(m_ves_betona.Text) - 1, "0.0##") & "т/м3 = " & Format(dp1, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес вертикальной части стены по I группе ПС P2(I) = b*H*1м*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+Pв = " & Format(dp2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес вертикальной части стены по II группе ПС P2(II) = b*H*1м*" & Format(Val(m_ves_betona.Text), "0.0##") & "т/м3+Pв/Кн = " & Format(dp2r, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по I группе ПС P3(I) = B1*h2*YI'*1м = " & Format(dp3, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта справа по II группе ПС P3(II) = B1*h2*YII'*1м = " & Format(dp3r, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта слева по I группе ПС P4(I) = (B-B1-b)*h1*YI'*1м = " & Format(dp4, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Вес грунта слева по II группе ПС P4(II) = (B-B1-b)*h1*YII'*1м = " & Format(dp4r, "0.0##") & "т" & s13
		End If
		
		
		' Printed whatever the value of ib_ugv; dp44r carries the Кн division.
		t2.Text = t2.Text & "Вертикальная сила оп полезной Q1 по I группе ПС Pq1(I) = (B-B1-b)*Q1*1м = " & Format(dp44, "0.0##") & "т" & s13
		t2.Text = t2.Text & "Вертикальная сила оп полезной Q1 по II группе ПС Pq1(II) = (B-B1-b)*Q1/Кн*1м = " & Format(dp44r, "0.0##") & "т" & s13
	
		
		' Totals appear only when lin1 is checked. The heading and its formula are joined with no
		' s13 between them.
		If lin1.Checked Then
			t2.Text = t2.Text & "Полная вертикальная (P) по I группе ПС:"
			t2.Text = t2.Text & "P(I) = P1+P2+P3(I)+P4(I)+Pq1(I)+Pq2(I) = " & Format(dp, "0.0##") & "т" & s13
			
			t2.Text = t2.Text & "Полная вертикальная (P) по II группе ПС:"
			t2.Text = t2.Text & "P(II) = P1+P2+P3(II)+P4(II)+Pq1(II)+Pq2(II) = " & Format(dpr, "0.0##") & "т" & s13
		End If
		
	End Sub
	
	
	''' <summary>
	''' Appends the lateral loads (diagram ordinates X1 to X4 and forces Pb1 to Pb4), then the left
	''' and right moments Ml and Mr for the deformation check. The values are printed as stored.
	''' </summary>
	Private Sub dmldmr()
		
		t2.Text = t2.Text & s13 & "Расчет боковых нагрузок:" & s13
		Dim s100 As String
		t2.Text = t2.Text & "По I группе ПС значение эпюры Х1(I) = Q1*V(I)" & s100 & " = " & Format(dx1, "0.0##") & "т/м2" & s13
		t2.Text = t2.Text & "По II группе ПС значение эпюры Х1(II) = Q1*V(II)/Kн = " & Format(dx1r, "0.0##") & "т/м2" & s13
		
		
		' X2 has its own formula for ib_ugv 0, for 1, and for 2 or 3. Any other nonzero value
		' prints no X2 lines.
		If ib_ugv = 0 Then
			t2.Text = t2.Text & "По I группе ПС значение эпюры Х2(I) = (h+h1)*YI'*1.15*V(I)" & s100 & " = " & Format(dx2, "0.0##") & "т/м2" & s13
			t2.Text = t2.Text & "По II группе ПС значение эпюры Х2(II) = (h+h1)*YII'*V(II) = " & Format(dx2r, "0.0##") & "т/м2" & s13
		Else
			If ib_ugv = 1 Then
				t2.Text = t2.Text & "По I группе ПС значение эпюры Х2(I) = (h+h1)*YsbI'*1.15*V(I)" & s100 & " = " & Format(dx2, "0.0##") & "т/м2" & s13
				t2.Text = t2.Text & "По II группе ПС значение эпюры Х2(II) = (h+h1)*YsbII'*V(II) = " & Format(dx2r, "0.0##") & "т/м2" & s13
			End If
			If ib_ugv = 2 Or ib_ugv = 3 Then
				t2.Text = t2.Text & "По I группе ПС значение эпюры Х2(I) = ((h2+h-Hw)*YsbI'+(h1-h2+Hw)*YI')*1.15*V(I)" & s100 & " = " & Format(dx2, "0.0##") & "т/м2" & s13
				t2.Text = t2.Text & "По II группе ПС значение эпюры Х2(II) = ((h2+h-Hw)*YsbII'+(h1-h2+Hw)*YII')*V(II) = " & Format(dx2r, "0.0##") & "т/м2" & s13
			End If
		End If
		
		t2.Text = t2.Text & "По I группе ПС боковая сила Pb1(I) = X1(I)*(h1+h) = " & Format(db11, "0.0##") & "т" & s13
		t2.Text = t2.Text & "По II группе ПС боковая сила Pb1(II) = X1(II)*(h1+h) = " & Format(db11r, "0.0##") & "т" & s13
		If ib_ugv = 0 Then
			t2.Text = t2.Text & "По I группе ПС боковая сила Pb2(I) = X2(I)*(h1+h)/2 = " & Format(db1, "0.0##") & "т" & s13
			t2.Text = t2.Text & "По II группе ПС боковая сила Pb2(II) = X2(II)*(h1+h)/2 = " & Format(db1r, "0.0##") & "т" & s13
		Else
			' With water present, Pb2 is shown only as the sum of its three stored parts, with no
			' formula. For example, 1.2 + 0.3 + 0.05 prints as "1.55".
			t2.Text = t2.Text & "По I группе ПС боковая сила Pb2(I) = " & Format(db1 + db1_w1 + db1_w2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "По II группе ПС боковая сила Pb2(II) = " & Format(db1r + db1r_w1 + db1r_w2, "0.0##") & "т" & s13
		End If
		


		t2.Text = t2.Text & "По I группе ПС значение эпюры Х3(I) = Q2(ya1)*V(I)" & s100 & " = " & Format(dx3, "0.0##") & "т/м2" & s13
		t2.Text = t2.Text & "По II группе ПС значение эпюры Х3(II) = Q2(ya2)*V(II)/Kн = " & Format(dx3r, "0.0##") & "т/м2" & s13

		' m_bok_pos selects the (K1-K2) form of X4. Otherwise the П.1 form with Vahc and tg(ф) is
		' printed.
		If m_bok_pos.Checked Then
			
			If ib_ugv = 0 Then
				' When b_dx4 is True, dx4 is not printed. The report states that the expression is
				' negative and that X4(I) is taken as 0. b_dx4r does the same for group II.
				If Not b_dx4 Then
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (h+h2)*YI'*1.15*V(I)" & s100 & "-CI'*(K1-K2) = " & Format(dx4, "0.0##") & "т/м2" & s13
				Else
					
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (h+h2)*YI'*1.15*V(I)" & s100 & "-CI'*(K1-K2) < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(I) = 0" & s13
				End If
				
				t2.Text = t2.Text & "По II группе ПС значение эпюры Х4(II):" & s13
				If Not b_dx4r Then
					t2.Text = t2.Text & "Х4(II) = (h+h2)*YII'*V(II) - CII'*(K1-K2) = " & Format(dx4r, "0.0##") & "т/м2" & s13
				Else
					
					t2.Text = t2.Text & "Х4(II) = (h+h2)*YII'*V(II) - CII'*(K1-K2) < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(II) = 0" & s13
				End If
			Else
				If Not b_dx4 Then
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (Hw*YI'+(h2+h-Hw)*YsbI')*1.15*V(I)" & s100 & "-CI'*(K1-K2) = " & Format(dx4, "0.0##") & "т/м2" & s13
				Else
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (Hw*YI'+(h2+h-Hw)*YsbI')*1.15*V(I)" & s100 & "-CI'*(K1-K2) < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(I) = 0" & s13
				End If
				
				t2.Text = t2.Text & "По II группе ПС значение эпюры Х4(II):" & s13
				If Not b_dx4r Then
					t2.Text = t2.Text & "Х4(II) = (Hw*YII'+(h2+h-Hw)*YsbII')*V(II) - CII'*(K1-K2) = " & Format(dx4r, "0.0##") & "т/м2" & s13
				Else
					t2.Text = t2.Text & "Х4(II) = (Hw*YII'+(h2+h-Hw)*YsbII')*V(II) - CII'*(K1-K2) < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(II) = 0" & s13
				End If
			End If
		Else
			
			' The standard reference line is printed once, ahead of both groups.
			If ib_ugv = 0 Then
				t2.Text = t2.Text & "По формуле П.1 СП101.13330.2023:" & s13
				If Not b_dx4 Then
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (h+h2)*YI'*1.15*V(I)-CI'*(1-Vahc(I))/tg(фI') = " & Format(dx4, "0.0##") & "т/м2" & s13
				Else
					
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (h+h2)*YI'*1.15*V(I)-CI'*(1-Vahc(I))/tg(фI') < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(I) = 0" & s13
				End If
				
				t2.Text = t2.Text & "По II группе ПС значение эпюры Х4(II):" & s13
				If Not b_dx4r Then
					t2.Text = t2.Text & "Х4(II) = (h+h2)*YII'*V(II) - CII'*(1-Vahc(II))/tg(фII') = " & Format(dx4r, "0.0##") & "т/м2" & s13
				Else
					
					t2.Text = t2.Text & "Х4(II) = (h+h2)*YII'*V(II) - CII'*(1-Vahc(II))/tg(фII') < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(II) = 0" & s13
				End If
			Else
				t2.Text = t2.Text & "По формуле П.1 СП101.13330.2023:" & s13
				If Not b_dx4 Then
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (Hw*YI'+(h2+h-Hw)*YsbI')*1.15*V(I)-CI'*(1-Vahc(I))/tg(фI') = " & Format(dx4, "0.0##") & "т/м2" & s13
				Else
					
					t2.Text = t2.Text & "По I группе ПС значение эпюры Х4(I) = (Hw*YI'+(h2+h-Hw)*YsbI')*1.15*V(I)-CI'*(1-Vahc(I))/tg(фI') < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(I) = 0" & s13
				End If
				
				t2.Text = t2.Text & "По II группе ПС значение эпюры Х4(II):" & s13
				If Not b_dx4r Then
					t2.Text = t2.Text & "Х4(II) = (Hw*YII'+(h2+h-Hw)*YsbII')*V(II) - CII'*(1-Vahc(II))/tg(фII') = " & Format(dx4r, "0.0##") & "т/м2" & s13
				Else
					t2.Text = t2.Text & "Х4(II) = (Hw*YII'+(h2+h-Hw)*YsbII')*V(II) - CII'*(1-Vahc(II))/tg(фII') < 0" & s13
					t2.Text = t2.Text & "Принимаем значение эпюры Х4(II) = 0" & s13
				End If
			End If
		End If
		
		t2.Text = t2.Text & "По I группе ПС боковая сила Pb3(I) = X3(I)*Yb1 = " & Format(db22, "0.0##") & "т" & s13
		t2.Text = t2.Text & "По II группе ПС боковая сила Pb3(II) = X3(II)*Yb2 = " & Format(db22r, "0.0##") & "т" & s13
		
		If ib_ugv = 0 Then
			t2.Text = t2.Text & "По I группе ПС боковая сила Pb4(I) = (h+h2)*X4(I)/2 = " & Format(db2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "По II группе ПС боковая сила Pb4(II) = (h+h2)*X4(II)/2 = " & Format(db2r, "0.0##") & "т" & s13
		Else
			' For the water variants, Pb4 is printed as a sum of parts, as Pb2 is. The water
			' pressure force Pbw is listed only here, not for ib_ugv 0.
			t2.Text = t2.Text & "По I группе ПС боковая сила Pb4(I) = " & Format(db2 + db2_w1 + db2_w2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "По II группе ПС боковая сила Pb4(II) = " & Format(db2r + db2r_w1 + db2r_w2, "0.0##") & "т" & s13
			t2.Text = t2.Text & "Боковая сила давления воды Pbw = " & Format(dbw, "0.0##") & "т" & s13
		End If

		


		
		
		t2.Text = t2.Text & s13 & "*** Расчет основания по деформациям ***" & s13
		
		' Ml
		Dim s101 As String = ""
		' The "+Mвд" term joins the Mr formulas only for ib_ugv 1, and the matching Mвд value is
		' printed at the end of this routine.
		If ib_ugv = 1 Then
			s101 = "+Mвд"
		End If
		
		
		' The moment values carry no unit suffix; the unit тм appears in each heading line.
		t2.Text = t2.Text & s13 & "Момент слева (Ml) по I группе ПС, тм :" & s13
		t2.Text = t2.Text & "Ml(I) = Мл+Qл*(H+h)+(h+h1)/2*Pb1(I)+(h+h1)/3*Pb2(I)+" & s13
		t2.Text = t2.Text & "+(B/2-B1/2)*P3(I)+(B2+b3(I)/2-B1+b4(I))*Pq2(I) = " & Format(dml, "0.0##") & s13
		
		t2.Text = t2.Text & "Момент слева (Ml) по II группе ПС, тм :" & s13
		t2.Text = t2.Text & "Ml(II) = Мл/Кн+Qл*(H+h)/Кн+(h+h1)/2*Pb1(II)+(h+h1)/3*Pb2(II)+" & s13
		t2.Text = t2.Text & "+(B/2-B1/2)*P3(II)+(B2+b3(II)/2-B1+b4(II))*Pq2(II) = " & Format(dmlr, "0.0##") & s13
		
		' Mr
		t2.Text = t2.Text & "Момент справа (Mr) по I группе ПС, тм :" & s13
		t2.Text = t2.Text & "Mr(I) = Мп+Qп*(H+h)+(B/2-b1-b/2)*P2(I)+(h+h2)/3*Pb4(I)+" & s13
		t2.Text = t2.Text & "+(h+h2-Ya1-Yb1/2)*Pb3(I)+(Pq1(I)+P4(I))*(B/2-(B-B1-b)/2)" & s101 & " = " & Format(dmr, "0.0##") & s13
		
		t2.Text = t2.Text & "Момент справа (Mr) по II группе ПС, тм :" & s13
		t2.Text = t2.Text & "Mr(II) = Мп/Кн+Qп*(H+h)/Кн+(B/2-b1-b/2)*P2(II)+" & s13
		t2.Text = t2.Text & "+(h+h2)/3*Pb4(II)+(h+h2-Ya2-Yb2/2)*Pb3(II)+(Pq1(II)+P4(II))*(B/2-(B-B1-b)/2)" & s101 & " = " & Format(dmrr, "0.0##") & s13
		
		' dmr_w is printed only under the same ib_ugv 1 condition that adds "+Mвд" to the
		' formulas.
		If ib_ugv = 1 Then
			t2.Text = t2.Text & "Момент в уровне подошвы от давления воды, расположенной выше отметки нижней планировки, Mвд = " & Format(dmr_w, "0.0##") & "тм" & s13
		End If
		
	End Sub
	
	
	''' <summary>
	''' Appends the overturning check with surcharge: the overturning moment Mo and the restraining
	''' moment Mу. Both print dmo and dmu as stored, so these must already hold the with-surcharge
	''' values when this routine is called.
	''' </summary>
	Private Sub dmodmu()
		Dim s101 As String
		s101 = ""
		' s101 is local here, so the ib_ugv 1 test is repeated in each routine that adds "+Mвд".
		If ib_ugv = 1 Then
			s101 = "+Mвд"
		End If
		
		
		t2.Text = t2.Text & s13 & "*** Расчет на опрокидывание ***" & s13
		
		t2.Text = t2.Text & s13 & "Проверка выполнения требований СП 381.1325800.2018 п.6.3.23 формула 6.12" & s13

		t2.Text = t2.Text & s13 & "Опрокидывающий момент с полезной:" & s13
		t2.Text = t2.Text & "Mo = (h+h2)/3*Pb4(I)+(h+h2-Ya1-Yb1/2)*Pb3(I)+Мп+Qп*(H+h)" & s101 & " = " & Format(dmo, "0.0##") & "тм" & s13
		t2.Text = t2.Text & "Удерживающий момент с полезной:" & s13
		t2.Text = t2.Text & "Mу = P4(I)*(B-B1-b)/2+P2(I)*(B-B1-b/2)+" & s13
		t2.Text = t2.Text & "+P1*B/2+P3(I)*(B-B1/2)+Pq2(I)*(B+b3(I)/2-B1+b4(I))+Мл+Qл*(H+h) = " & Format(dmu, "0.0##") & "тм" & s13
		
	End Sub
	
	''' <summary>
	''' Appends the overturning check without surcharge. Like dmodmu, it prints dmo and dmu as
	''' stored, so the caller must set them for the no-surcharge case first.
	''' </summary>
	Private Sub dmodmu1()
		Dim s101 As String
		s101 = ""
		If ib_ugv = 1 Then
			s101 = "+Mвд"
		End If
		t2.Text = t2.Text & "Опрокидывающий момент без полезной:" & s13
		' With m_bez_ml checked, the Мп and Qп terms are dropped from the Mo text, and the Мл and Qл
		' terms from the Mу text. dmo and dmu are printed as they stand in both cases.
		If Not m_bez_ml.Checked Then t2.Text = t2.Text & "Mo = (h+h2)/3*Pb4(I)+Мп+Qп*(H+h)" & s101 & " = " & Format(dmo, "0.0##") & "тм" & s13
		' This test and the one above exclude each other, so exactly one Mo line is appended.
		If m_bez_ml.Checked Then t2.Text = t2.Text & "Mo = (h+h2)/3*Pb4(I)" & s101 & " = " & Format(dmo, "0.0##") & "тм" & s13
		t2.Text = t2.Text & "Удерживающий момент без полезной:" & s13
		If Not m_bez_ml.Checked Then t2.Text = t2.Text & "Mу = P4(I)*(B-B1-b)/2+P2(I)*(B-B1-b/2)+" & s13
		If Not m_bez_ml.Checked Then t2.Text = t2.Text & "+P1*B/2+P3(I)*(B-B1/2)+Мл+Qл*(H+h) = " & Format(dmu, "0.0##") & "тм" & s13
		If m_bez_ml.Checked Then t2.Text = t2.Text & "Mу = P4(I)*(B-B1-b)/2+P2(I)*(B-B1-b/2)+" & s13
		If m_bez_ml.Checked Then t2.Text = t2.Text & "+P1*B/2+P3(I)*(B-B1/2) = " & Format(dmu, "0.0##") & "тм" & s13
	End Sub
	
	
	''' <summary>
	''' Sets dyn, dyc and dak, plus their label texts s91, s90 and s92, from the checked option
	''' controls. The tests run in sequence, so if several are checked the last match wins. If none
	''' in a group is checked, that group's field keeps its earlier value.
	''' </summary>
	Private Sub dyndyc()
        If (m_geotegh1.Checked) Then
            s91 = m_geotegh1.Text
            dyn = 1.1
        End If
        If (m_geotegh2.Checked) Then
            s91 = m_geotegh2.Text
            dyn = 1.15
        End If
        If (m_geotegh3.Checked) Then
            s91 = m_geotegh3.Text
            dyn = 1.2
        End If
        If (m_yc1.Checked) Then
            s90 = m_yc1.Text
            dyc = 1
        End If
        If (m_yc2.Checked) Then
            s90 = m_yc2.Text
            dyc = 0.9
        End If
        If (m_yc3.Checked) Then
            s90 = m_yc3.Text
            dyc = 0.85
        End If
        If (m_yc4.Checked) Then
            s90 = m_yc4.Text
            dyc = 1
        End If
        If (m_yc5.Checked) Then
            s90 = m_yc5.Text
            dyc = 0.9
        End If
        If (m_yc6.Checked) Then
            s90 = m_yc6.Text
            dyc = 0.8
        End If
        Dim ii As Short
        ' Only sem(1) to sem(4) are examined. The index maps dak to 0, 0.05, 0.1 or 0.2.
        For ii = 1 To 4
            If (sem(ii).Checked) Then
                s92 = sem(ii).Text
                If (ii = 1) Then dak = 0
                If (ii = 2) Then dak = 0.05
                If (ii = 3) Then dak = 0.1
                If (ii = 4) Then dak = 0.2
            End If
        Next ii
        ' When itr is 0 and Check1 is checked, txtx runs first and s13 is appended after it.
        If itr = 0 And Check1.CheckState = System.Windows.Forms.CheckState.Checked Then Call txtx()
        If itr = 0 And Check1.CheckState = System.Windows.Forms.CheckState.Checked Then t2.Text = t2.Text & s13
    End Sub
	
	
	''' <summary>
	''' Computes dee, the angle of the design plane to the vertical, in radians, and caps it at
	''' 45-ф/2 degrees. Report text is written only when itr is 0, but dee is computed on every
	''' call.
	''' </summary>
	Private Sub raschet_E()
		If itr = 0 And Not m_e0.Checked Then
			' This heading needs only itr = 0 and m_e0 unchecked, while the formula lines below
			' also need Check1 checked.
			t2.Text = t2.Text & "Угол наклона расчетной плоскости к вертикали (формула 14):" & s13
		End If
				
		' If none of m_e0, m_e1 or m_e2 is checked, dee keeps its value from the previous
		' call.
		If m_e2.Checked Then
			' The printed label maps t1(7) to B1 and t1(3) to h2. If h2 is 0 and B1 is positive,
			' the Double division gives +Infinity, Atan returns 90°, and the cap below then
			' reduces it.
			dee = System.Math.Atan(Val(t1(7).Text) / Val(t1(3).Text))
			If itr = 0 And Check1.CheckState = System.Windows.Forms.CheckState.Checked Then t2.Text = t2.Text & "E = arctg(B1/h2) = " & Format(dee * 180 / 3.141592654, "0.0##") & "градусы" & s13
		End If
		If m_e1.Checked Then
			' Adds t1(0), printed as b, and t1(4), printed as h, to B1 and h2.
			dee = System.Math.Atan((Val(t1(7).Text) + Val(t1(0).Text)) / (Val(t1(3).Text) + Val(t1(4).Text)))
			If itr = 0 And Check1.CheckState = System.Windows.Forms.CheckState.Checked Then t2.Text = t2.Text & "E = arctg((B1+b)/(h2+h)) = " & Format(dee * 180 / 3.141592654, "0.0##") & "градусы" & s13
		End If
		If m_e0.Checked Then
			dee = 0
			If itr = 0 And Check1.CheckState = System.Windows.Forms.CheckState.Checked Then t2.Text = t2.Text & "Принимаем E = 0" & s13
		End If
		
		' t1(11) is read as ф in degrees. With ф = 30 the cap is 30°. B1 = 2 and h2 = 2 give 45°,
		' which exceeds the cap, so dee becomes 30·3.141592654/180 ≈ 0.5236. The cap applies
		' whatever the report switches are set to.
		If dee * 180 / 3.141592654 > 45 - Val(t1(11).Text) / 2 Then
			dee = (45 - Val(t1(11).Text) / 2) * 3.141592654 / 180
			If itr = 0 And Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
				t2.Text = t2.Text & "При E>45-ФI'/2 принимаем E=45-ФI'/2 = " & Format(dee * 180 / 3.141592654, "0.0##") & "градусы" & s13
			End If
		End If
	End Sub
	
End Class
