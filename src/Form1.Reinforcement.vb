' Handles the wall form's reinforcement run, along with a set of menu toggles and help items. The
' reinforcement button refuses a second run and checks the long-term coefficients. It then reruns
' the wall check through Command3_Click and stops unless that check passes. After that it deletes
' old result files in stempdir_, writes a fresh one-value-per-line input file 1.rms and starts an
' external program. Timer1 being on marks a run as active and blocks a new one. The remaining
' handlers flip menu check marks, swap which frames are visible or show fixed help text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Scripting
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	' выполнение расчета армирования сечения
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		Dim dm2srr As Double
		Dim dq2srr As Double
		Dim K As Short
		Dim error1 As Short
		' Timer1 is switched on only after the external program is launched, so while it stays
		' enabled a second click is refused.
		If Timer1.Enabled = True Then
			error1 = MsgBox("Расчет уже запущен !", MsgBoxStyle.Exclamation, "Расчет армирования")
			Exit Sub
		End If
		' Each of the seven long-term share fields goes through Val, so empty or non-numeric text
		' counts as 0 and passes; only values outside 0..1 stop here.
		If Val(t1(23).Text) > 1 Or Val(t1(23).Text) < 0 Or Val(t1(24).Text) > 1 Or Val(t1(24).Text) < 0 Or Val(Text2(6).Text) > 1 Or Val(Text2(6).Text) < 0 Or Val(Text2(7).Text) > 1 Or Val(Text2(7).Text) < 0 Or Val(Text2(8).Text) > 1 Or Val(Text2(8).Text) < 0 Or Val(Text2(9).Text) > 1 Or Val(Text2(9).Text) < 0 Or Val(Text2(10).Text) > 1 Or Val(Text2(10).Text) < 0 Then
			error1 = MsgBox("Коэффициент длительной части должен быть в пределах 0...1 !", MsgBoxStyle.Critical, "Ошибка")
			Exit Sub
		End If
		' Command3_Click signals failure by setting ikontr to 1, so the flag is reset first; a
		' stale 1 would otherwise block every later run.
		ikontr = 0
		Command3_Click(Command3, New System.EventArgs())
		If ikontr = 1 Then Exit Sub
		' A red t2 background is how the wall check reports failure, and reinforcement input is
		' written only for a wall that passed.
		If t2.BackColor.Equals(System.Drawing.Color.Red) = True Then
			Call MsgBox("Расчет армирования возможен при удовлетворительном результате проверки стены.", MsgBoxStyle.Exclamation, "Армирование")
			Exit Sub
		End If
		Text7.Text = ""
		Text9.Text = ""
		sys9 = sys8
		Text10.Text = ""
		Text11.Text = ""
		Text12.Text = ""
		Text8(1).Text = ""
		Text15.Text = ""
		Text16.Text = ""
		Text17.Text = ""
		Text14.Text = ""
		Dim d1 As Long
		Dim d2 As Long
		Dim d3 As Long
		' -10 marks "file not found". If FileLen fails, label 6 resumes with the marker untouched,
		' and a later Kill failure aborts only when the file had existed.
		d1 = -10
		d2 = -10
		d3 = -10
		On Error GoTo 6
		d1 = FileLen(stempdir_ & "1.rms")
		d2 = FileLen(stempdir_ & "1.rmo")
		d3 = FileLen(stempdir_ & "2.rmo")
		On Error GoTo 5
		' Each Kill has its own handler, so a missing file is skipped silently while an existing
		' file that cannot be deleted stops the run before new input is written.
		Kill(stempdir_ & "1.rms")
		On Error GoTo 55
		Kill(stempdir_ & "1.rmo")
		On Error GoTo 56
		Kill(stempdir_ & "2.rmo")
61: 		On Error GoTo 76
		' The values below carry no names, so the order and count of WriteLine calls is the file's
		' layout; inserting or moving one line shifts every later field.
		FileOpen(1, stempdir_ & "1.rms", OpenMode.Output)
		
		WriteLine(1, t1(1).Text)
		
		' Each checked sem option adds a line holding its index plus 5, so options 1..4 give 6..9;
		' with none checked nothing is written here.
		For K = 1 To 4
			If sem(K).Checked = True Then
				WriteLine(1, Str(K + 5))
			End If
		Next K
		
		WriteLine(1, Text2(0).Text)
		WriteLine(1, Text2(6).Text)
		WriteLine(1, m_shirina_nepr.Text)
		WriteLine(1, m_shirina_prod.Text)
		WriteLine(1, m_kf_nagr.Text)
		WriteLine(1, m_tr_raschet.Checked)
		WriteLine(1, kprklkf1.Checked)
		' Text2(3), Text2(4) and Text2(5) are divided by 10 before writing; the other text fields
		' are written as typed.
		WriteLine(1, Str(Val(Text2(5).Text) / 10))
		WriteLine(1, Combo6.Text)
		WriteLine(1, Str(Val(Text2(3).Text) / 10))
		WriteLine(1, Str(Val(Text2(4).Text) / 10))
		If Op1.Checked = True Then
			WriteLine(1, 1)
		Else
			WriteLine(1, 0)
		End If
		' The first section is the side where dm1sl exceeds dm1sp. It writes the net moment
		' divided by its dm1slr counterpart, and the two factors of 100000 cancel. Example:
		' dm1sl=3, dm1sp=1, dm1slr=5, dm1spr=1 gives 2/4, written as 0.5. A negative difference or
		' a zero denominator writes 1 instead.
		If dm1slr >= dm1spr And dm1sl >= dm1sp And dm1slr - dm1spr > 0 Then
			WriteLine(1, Format((dm1sl - dm1sp) * 100000 / ((dm1slr - dm1spr) * 100000), "0.0######"))
		Else
			WriteLine(1, Str(1))
		End If
		If dm1sltr >= dm1sptr And dm1slr >= dm1spr And dm1slr - dm1spr > 0 Then
			WriteLine(1, Format((dm1sltr - dm1sptr) * 100000 / ((dm1slr - dm1spr) * 100000), "0.0######"))
		Else
			WriteLine(1, Str(1))
		End If
		' The net moment is scaled by 100000 and the net shear by 1000; when this side is the
		' smaller one, 0 is written.
		If dm1sl >= dm1sp Then WriteLine(1, Str((dm1sl - dm1sp) * 100000)) Else WriteLine(1, Str(0))
		If dq1sl >= dq1sp Then WriteLine(1, Str((dq1sl - dq1sp) * 1000)) Else WriteLine(1, Str(0))
		' The block from here through the two combo indices repeats in every section; only the
		' thickness field and the combo pair change.
		WriteLine(1, Combo2.Text)
		WriteLine(1, Text1(20).Text)
		WriteLine(1, Str(Val(Text2(24).Text) / 10))
		WriteLine(1, Str(Val(Text2(25).Text) / 10))
		WriteLine(1, t1(0).Text)
		WriteLine(1, "1")
		WriteLine(1, Text1(1).Text)
		WriteLine(1, Text1(2).Text)
		WriteLine(1, Combo5.SelectedIndex)
		WriteLine(1, Combo4.SelectedIndex)
		' The second section mirrors the first for the opposite side, taking dm1sp minus dm1sl,
		' and writes the Combo4 and Combo5 indices in reverse order.
		If dm1spr >= dm1slr And dm1sp >= dm1sl And dm1spr - dm1slr > 0 Then
			WriteLine(1, Format((dm1sp - dm1sl) * 100000 / ((dm1spr - dm1slr) * 100000), "0.0######"))
		Else
			WriteLine(1, Str(1))
		End If
		If dm1sptr >= dm1sltr And dm1spr >= dm1slr And dm1spr - dm1slr > 0 Then
			WriteLine(1, Format((dm1sptr - dm1sltr) * 100000 / ((dm1spr - dm1slr) * 100000), "0.0######"))
		Else
			WriteLine(1, Str(1))
		End If
		If dm1sp >= dm1sl Then WriteLine(1, Str((dm1sp - dm1sl) * 100000)) Else WriteLine(1, Str(0))
		If dq1sp >= dq1sl Then WriteLine(1, Str((dq1sp - dq1sl) * 1000)) Else WriteLine(1, Str(0))
		WriteLine(1, Combo2.Text)
		WriteLine(1, Text1(20).Text)
		WriteLine(1, Str(Val(Text2(24).Text) / 10))
		WriteLine(1, Str(Val(Text2(25).Text) / 10))
		WriteLine(1, t1(0).Text)
		WriteLine(1, "1")
		WriteLine(1, Text1(1).Text)
		WriteLine(1, Text1(2).Text)
		WriteLine(1, Combo4.SelectedIndex)
		WriteLine(1, Combo5.SelectedIndex)
		
		
		
		Dim dn3 As Double
		Dim dcx3 As Double
		
		
		dcx3 = 1
		dn3 = 1
		
		' dn3 is |dm3_3 / dm3_3_| and is never written below 1; with dm3_3_ at zero it stays 1.
		' Example: dm3_3=-6 and dm3_3_=4 give 1.5.
		If dm3_3_ <> 0 Then
			dn3 = System.Math.Abs(dm3_3 / dm3_3_)
		Else
			dn3 = 1
		End If
		If dn3 < 1 Then dn3 = 1
		If dn3 Then
			WriteLine(1, Format(dn3, "0.0######"))
		Else
			WriteLine(1, Str(1))
		End If
		' dcx3 uses the same denominator but is capped at 1 instead of floored.
		If dm3_3_ <> 0 Then
			dcx3 = System.Math.Abs(dm3_3tr / dm3_3_)
		Else
			dcx3 = 1
		End If
		If dcx3 > 1 Then dcx3 = 1
		If dcx3 Then WriteLine(1, Format(dcx3, "0.0######")) Else WriteLine(1, Str(1))
		' This section writes absolute values, so the sign of dm3_3 and dq3_3 has no effect here.
		WriteLine(1, Str(System.Math.Abs(dm3_3) * 100000))
		WriteLine(1, Str(System.Math.Abs(dq3_3) * 1000))
		WriteLine(1, Combo2.Text)
		WriteLine(1, Text1(20).Text)
		WriteLine(1, Str(Val(Text2(24).Text) / 10))
		WriteLine(1, Str(Val(Text2(25).Text) / 10))
		WriteLine(1, t1(4).Text)
		WriteLine(1, "1")
		WriteLine(1, Text1(1).Text)
		WriteLine(1, Text1(2).Text)
		WriteLine(1, Combo7.SelectedIndex)
		WriteLine(1, Combo8.SelectedIndex)
		
		
		Dim dcx2 As Double
		
		Dim dn2 As Double
		Dim dm3r As Double
		Dim dq3r As Double
		dm2srr = 0
		dmr = 0
		dq3r = 0
		dcx2 = 0
		dn2 = 1
		dq2srr = 0
		' In a single-line If, everything after the colon belongs to the Then part, so dn2 takes
		' dm2snr minus dm2svr only when dm2sn >= dm2sv also holds. dmr is a form-level field and
		' is overwritten here.
		If dm2sn >= dm2sv Then dmr = dm2sn - dm2sv : If dm2snr >= dm2svr Then dn2 = dm2snr - dm2svr
		' dcx2 and dq2srr are both 0 here, so the test only requires dmr non-negative and dn2
		' positive. Example: dm2sn=6, dm2sv=2, dm2snr=3, dm2svr=1 gives 4/2=2; results under 1 are
		' raised to 1.
		If dmr >= dcx2 And dn2 >= dq2srr And dn2 > 0 Then dn2 = dmr / dn2
		If dn2 < 1 Then dn2 = 1
		If dn2 Then WriteLine(1, Format(dn2, "0.0######")) Else WriteLine(1, Str(1))
		' The same locals are reset and reused with different meanings for the second ratio.
		dm2srr = 0
		dmr = 0
		dq3r = 0
		dcx2 = 0
		dn2 = 1
		dq2srr = 0
		dm3r = 0
		' dm2srr now holds shear: the net of dq2sn over dq2sv, replaced below by |dq3_3| when that
		' is larger.
		If dq2sn >= dq2sv Then dm2srr = dq2sn - dq2sv
		' The comparison is strict, so equal moments leave dm3r at 0 and a zero moment is written.
		If dm2sn > dm2sv Then dm3r = dm2sn - dm2sv
		If dm2snr >= dm2svr Then dmr = dm2snr - dm2svr : If dm2sntr >= dm2svtr Then dn2 = dm2sntr - dm2svtr
		dq3r = System.Math.Abs(dq3_3)
		If dq3r > dm2srr Then dm2srr = dq3r
		' Here the division is reversed, dn2 over dmr, and the result is capped at 1 rather than
		' floored. When dn2 was not set it is still 1, so a positive dmr gives 1/dmr before the
		' cap.
		If dmr >= dcx2 And dn2 >= dq2srr And dmr > 0 Then dn2 = dn2 / dmr
		If dn2 > 1 Then dn2 = 1
		If dn2 Then WriteLine(1, Format(dn2, "0.0######")) Else WriteLine(1, Str(1))
		WriteLine(1, Str(dm3r * 100000))
		WriteLine(1, Str(dm2srr * 1000))
		WriteLine(1, Combo2.Text)
		WriteLine(1, Text1(20).Text)
		WriteLine(1, Str(Val(Text2(24).Text) / 10))
		WriteLine(1, Str(Val(Text2(25).Text) / 10))
		WriteLine(1, t1(4).Text)
		WriteLine(1, "1")
		WriteLine(1, Text1(1).Text)
		WriteLine(1, Text1(2).Text)
		WriteLine(1, Combo7.SelectedIndex)
		WriteLine(1, Combo8.SelectedIndex)
		
		' Ratios are taken only when dm4r is at least 0.00001, which keeps the division away from
		' zero. Moments below 0.00001 and shears below 0.001 are written as 0.
		If dm4r >= 0.00001 Then WriteLine(1, Format(dm4 / dm4r, "0.0######")) Else WriteLine(1, Str(1))
		If dm4r >= 0.00001 Then WriteLine(1, Format(dm4tr / dm4r, "0.0######")) Else WriteLine(1, Str(1))
		If dm4 < 0.00001 Then WriteLine(1, Str(0)) Else WriteLine(1, Str(dm4 * 100000))
		If dq4 < 0.001 Then WriteLine(1, Str(0)) Else WriteLine(1, Str(dq4 * 1000))
		WriteLine(1, Combo2.Text)
		WriteLine(1, Text1(20).Text)
		WriteLine(1, Str(Val(Text2(24).Text) / 10))
		WriteLine(1, Str(Val(Text2(25).Text) / 10))
		WriteLine(1, t1(18).Text)
		WriteLine(1, "1")
		WriteLine(1, Text1(1).Text)
		WriteLine(1, Text1(2).Text)
		WriteLine(1, Combo9.SelectedIndex)
		WriteLine(1, Combo10.SelectedIndex)
		' The file is closed before either program starts, so its contents are complete on disk.
		FileClose(1)
		
		' A failure to launch either program jumps to the "cannot start" message, and Timer1 is
		' then left off.
		On Error GoTo 67
		' Both options are tested independently, so both programs start if both are checked and
		' none if neither; Timer1 is enabled either way. Only balka.exe receives the temp
		' directory, after "wall|".
		If m_sp1.Checked = True Then
			Shell(sdir_ & "balka.exe wall|" & stempdir_, AppWinStyle.MinimizedFocus)
		End If
		
		If m_sp2.Checked = True Then
			Shell(sdir_ & "balka52.exe wall", AppWinStyle.Hide)
		End If
		
		Timer1.Enabled = True
		
		Form3.m_stena.Enabled = True
		Form3.m_armirovanie.Enabled = True
		Form3.m_raschet_krepi.Enabled = False
		Exit Sub
		
		
5: 		If d1 <> -10 Then
			' This line is reached only when deleting 1.rms failed. If FileLen had also failed, d1
			' is still -10 and the file was absent, so execution resumes after the Kill.
			error1 = MsgBox("Не могу удалить предыдущий расчет", MsgBoxStyle.Exclamation, "Расчет армирования")
			Exit Sub
		End If
		Resume Next
55: 		If d2 <> -10 Then
			error1 = MsgBox("Не могу удалить предыдущий отчет", MsgBoxStyle.Exclamation, "Расчет армирования")
			Exit Sub
		End If
		Resume Next
56: 		If d3 <> -10 Then
			error1 = MsgBox("Не могу удалить предыдущий отчет", MsgBoxStyle.Exclamation, "Расчет армирования")
			Exit Sub
		End If
		Resume Next
		
76: 		error1 = MsgBox("Ошибка записи файла !", MsgBoxStyle.Exclamation, "Расчет армирования")
		' Any write error after FileOpen lands here; closing releases file number 1 so the next
		' run can reopen it.
		FileClose(1)
		Exit Sub
		
6: 		Resume Next
67: 		
		' This line is reached when Shell raises an error for either program.
		error1 = MsgBox("Не могу запустить расчет !", MsgBoxStyle.Exclamation, "Расчет армирования")
	End Sub
	
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		' Switches between two layouts keyed on ms1's visibility; Frame2 is shown in both, and
		' only its caption changes.
		If ms1.Visible = False Then
			ms1.Visible = True
			Frame4.Visible = True
			Frame2.Text = "Грунтовые слои от подошвы стены"
			Frame6.Visible = True
			Frame11.Visible = False
			Frame2.Visible = True
		Else
			Frame11.Visible = False
			ms1.Visible = False
			Frame4.Visible = False
			Frame2.Text = "Результаты расчета"
			Frame6.Visible = False
			Frame2.Visible = True
		End If
	End Sub
	
	Public Sub m_sait_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_sait.Click
		' Сайт разработчика
		Dim cmd As String
		' The command makes stempdir the working directory for start and passes the address to
		' start, so the system's default handler opens it.
		cmd = "cmd /q /c start /b /d""" & stempdir & """ ""http:\\www.developer-site.example"" ""http:\\www.developer-site.example"""
		
		Shell(cmd, AppWinStyle.MinimizedFocus)
	End Sub
	
	Public Sub m_tr_raschet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_tr_raschet.Click
		' The check state toggled here is also written into 1.rms by the reinforcement run. When
		' unchecked, Label18 is shown in place of Frame7 and Frame9.
		If m_tr_raschet.Checked = True Then
			m_tr_raschet.Checked = False
			Label18.Visible = True
			Frame7.Visible = False
			Frame9.Visible = False
		Else
			m_tr_raschet.Checked = True
			Label18.Visible = False
			Frame7.Visible = True
			Frame9.Visible = True
		End If
	End Sub
	
	
	
	Public Sub m_bez_ml_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_bez_ml.Click
		' This is a plain check-mark toggle; no other control changes.
		If m_bez_ml.Checked = True Then
			m_bez_ml.Checked = False
		Else
			m_bez_ml.Checked = True
		End If
	End Sub
	
	''' <summary>
	''' This toggle only flips the mark; the help text in m_spravka_oprokid_Click describes what it
	''' switches.
	''' </summary>
	Public Sub m_oprokid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_oprokid.Click
		If m_oprokid.Checked = True Then
			m_oprokid.Checked = False
		Else
			m_oprokid.Checked = True
		End If
	End Sub
	
	''' <summary>
	''' m_e0, m_e1 and m_e2 act as one exclusive choice, so each handler clears the other two.
	''' </summary>
	Public Sub m_e0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_e0.Click
		m_e0.Checked = True
		m_e1.Checked = False
		m_e2.Checked = False
	End Sub
	
	Public Sub m_e1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_e1.Click
		m_e1.Checked = True
		m_e0.Checked = False
		m_e2.Checked = False
	End Sub
	
	Public Sub m_e2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_e2.Click
		m_e2.Checked = True
		m_e1.Checked = False
		m_e0.Checked = False
	End Sub
	
	''' <summary>
	''' This is a plain check-mark toggle with no other side effect in this handler.
	''' </summary>
	Public Sub erer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles erer.Click
		If erer.Checked = True Then
			erer.Checked = False
		Else
			erer.Checked = True
		End If
	End Sub
	
	Public Sub m_spravka_oprokid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_spravka_oprokid.Click
		Call MsgBox("Реализованная в программе теория расчета (смотри помощь) на опрокидывание не предусмотрена справочным пособием. По этой причине пользователь может отключить проверку. При оключенной проверке, программа все равно контролирует опрокидывание стены по отрыву подошвы, что предусмотрено справочным пособием.", MsgBoxStyle.Information, "Справка")
	End Sub
	
	Public Sub m_teoriya_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_teoriya.Click
		
		Call MsgBox("В программе все расчеты выполняются согласно требованиям справочного пособия по проектированию подпорных стен и стен подвалов к СНиП 2.09.03-85 (СП 43.13330.2012). При выборе проверки на сдвиг по справочнику А.П. Величкина и В.Ш. Козлова при вычислении удерживающей силы для нескальных грунтов берется выбранный пользователем коэффициент трения подошвы по грунту, а также используется другая методика вычисления суммарной вертикальной силы. Для скальных грунтов всегда берется в расчет коэффициент трения.", MsgBoxStyle.Information, "Теория расчета")
	End Sub
	Public Sub m_spravka_q_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_spravka_q.Click
		
		
		Call MsgBox("При подборе и общем расчете программа выполняет проверку по поперечной силе по формуле Q<=1.5*Rbt*1м*h0/C, где С=3*h0, при этом принимается Q=Qmax, что дает определенный запас. Более точный расчет на поперечную силу выполняется при расчете армирования, при этом коэффициенты использования корректируются в меньшую сторону. При включенной настройке учета проверки при оптимизации программа будет отбрасывать варианты с требуемым поперечным армированием по расчету по приведенной выше проверке на поперечную силу. При отключенной настройке в общий отчет не включаются проверки по Q.", MsgBoxStyle.Information, "Справка")
	End Sub
	
	Public Sub m_f03_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_f03.Click
		' Writes the value straight into t1(12) as text and leaves m_f03 as the only checked one
		' of these twelve items.
		t1(12).Text = "0.3"
		m_f03.Checked = True
		m_f025.Checked = False
		sys9 = sys8
		m_f04.Checked = False
		m_f035.Checked = False
		m_f05.Checked = False
		m_f045.Checked = False
		m_f06.Checked = False
		m_f055.Checked = False
		m_f075.Checked = False
		m_f065.Checked = False
		m_f07.Checked = False
		m_fi1.Checked = False
	End Sub
End Class
