' On each timer tick, checks whether a separate calculation module has written its result file,
' and once it has content, parses five mesh sections (S1 to S5) into the form's text boxes and
' appends a text report to t2. Each section is read in a fixed field order from a copy of the
' file. The ratios, values and status strings of all sections are folded into fkim, fkin, fkitr1
' and fkitr2, which then set the indicator texts and colours. The flag itmz stops a tick from
' running while another is still in progress, and itm counts ticks so that the wait gives up after
' 30. The timer is switched off only on success or on timeout; an error leaves it running so the
' next tick tries again.
Option Strict Off
Option Explicit On
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Dim snn, dandan() As String
		Dim s_, s2_ As String
		Dim k, kk, k_, k1_, k2_, k3_, k4_ As Short
		Dim fl_ As Long
		Dim sf As Single
		Dim vrem As String
		'---------------------
		Dim pf As String
		Dim p1, p2, p3, p4, p5 As String
		Dim ak, fkf As Single
		
		' The MsgBox calls in this handler run a message loop while they are open, so the timer
		' can fire again. While itmz is 1, such a nested tick returns at once, and every exit path
		' sets itmz back to 0.
		If itmz = 1 Then
			Exit Sub
		End If
		itmz = 1
		
		p1 = ""
		p2 = ""
		p3 = ""
		p4 = ""
		p5 = ""
		
		' itm counts ticks that produced no result. On exactly the 30th tick the wait is
		' abandoned: a message is shown, the timer is stopped and both counters are reset.
		itm = itm + 1
		If itm = 30 Then
			k_ = MsgBox("Не получен ответ от расчетного модуля !", MsgBoxStyle.Exclamation, "Расчет армирования")
			itmz = 0
			Timer1.Enabled = False
			itm = 0
			Exit Sub
		End If
		
		' From here on, any runtime error jumps to label6, for example a missing file or a file
		' with too few fields for the Input calls below.
		On Error GoTo label6
		' FileLen raises an error when the file does not exist yet, so a missing file is handled
		' like an error and retried on the next tick.
		fl_ = FileLen(stempdir_ & "1.rmo")
		' An empty file counts as not written yet. The guard is cleared but the timer stays on, so
		' the next tick checks again.
		If fl_ = 0 Then
			itmz = 0
			Exit Sub
		End If
		' Fields are read from the copy 2.rmo, which is overwritten on every tick, so 1.rmo itself
		' is never held open by this reader.
		FileCopy(stempdir_ & "1.rmo", stempdir_ & "2.rmo")
		
		FileOpen(1, stempdir_ & "2.rmo", OpenMode.Input)
		
		' These accumulators are not local, so they are reset here; otherwise values from an
		' earlier run would carry into this one.
		fkim = 0
		fkin = 0
		fkitr1 = 0
		fkitr2 = 0
		
		' Section S1 starts here. Its fields come in this order: result, second value, report
		' text, four status strings, then a numerator and denominator pair. S1 and S2 each have
		' one more value, which feeds fkin.
		Input(1, s_)
		k_ = Len(s_)
		' Removes every space from the string. k is stepped back after each removal so that the
		' character shifted into position k is checked too, and Mid returns "" past the shortened
		' end. Example: " no ne" becomes "none".
		k = 1
		Do While k <= k_
			If Mid(s_, k, 1) = " " Then s_ = Microsoft.VisualBasic.Left(s_, k - 1) & Microsoft.VisualBasic.Right(s_, Len(s_) - k) : k = k - 1
			k = k + 1
		Loop 
		If s_ = "none" Then
			Text10.Text = "нет расчетного усилия"
		Else 
			Text10.Text = s_
		End If
		Input(1, s_)
		Text9.Text = s_
		
		Input(1, p1)
		' For a section with no design force, the report block that was read is replaced by the
		' marker text, so the report shows that text instead.
		If Text10.Text = "нет расчетного усилия" Then p1 = Text10.Text & vbCrLf
		
		'ввод SKF1,SKF2--1-2 кронштейн,1-ая сетка
		Input(1, skf1)
		Input(1, skf2)
		
		' skf3 and skf4 are taken from S1 only and are shown at the end. Later sections read into
		' skf11 to skf14 instead, and those feed only the flags.
		Input(1, skf3)
		Input(1, skf4)
		
		'ввод РР-  коефициент рабочей высоты сечения
		Input(1, s_)
		Input(1, s2_)
		' The ratio is s_ / s2_, for example 12.5 / 25 = 0.5. "!" gives Val = 0 first and is then
		' overwritten with -1.
		If Val(s2_) <> 0 Then fkim = Val(s_) / Val(s2_)
		If s_ = "!" Then fkim = -1
		'ввод fkin--1-ая сетка
		Input(1, s_)
		' Val accepts only a dot as the decimal separator, so the first comma is swapped for a
		' dot. Example: "0,75" becomes "0.75", which gives 0.75; without the swap Val would stop
		' at the comma.
		kk = InStr(1, s_, ",", CompareMethod.Text)
		If kk > 0 Then s_ = Microsoft.VisualBasic.Left(s_, kk - 1) & "." & Microsoft.VisualBasic.Right(s_, Len(s_) - kk)
		
		' fkin keeps the largest non-negative value. A negative value sticks, because the first
		' test needs fkin >= 0. Example: S1 gives -0.2 and S2 gives 0.5, so fkin stays -0.2.
		If Val(s_) > fkin And fkin >= 0 And Val(s_) >= 0 Then fkin = Val(s_)
		If Val(s_) < 0 Then fkin = Val(s_)
		
		' The flag is set only when the status string does not start with "-", the "М < Mcrc"
		' phrase is absent or at position 1, and "Rs,ser < Gs" occurs. The flags are never cleared
		' during a parse, so a match in any section keeps them at -1.
		If Microsoft.VisualBasic.Left(skf3, 1) <> "-" And InStr(1, skf3, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf3, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr1 = -1
			End If
		End If
		
		If Microsoft.VisualBasic.Left(skf4, 1) <> "-" And InStr(1, skf4, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf4, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr2 = -1
			End If
		End If
		
		' Section S2 has the same layout as S1. It fills Text11, Text16 and p2.
		Input(1, s_)
		k_ = Len(s_)
		k = 1
		Do While k <= k_
			If Mid(s_, k, 1) = " " Then s_ = Microsoft.VisualBasic.Left(s_, k - 1) & Microsoft.VisualBasic.Right(s_, Len(s_) - k) : k = k - 1
			k = k + 1
		Loop 
		If s_ = "none" Then
			Text11.Text = "нет расчетного усилия"
		Else 
			Text11.Text = s_
		End If
		Input(1, s_)
		Text16.Text = s_
		
		Input(1, p2)
		If Text11.Text = "нет расчетного усилия" Then p2 = Text11.Text & vbCrLf
		
		Input(1, skf11)
		Input(1, skf12)
		Input(1, skf13)
		Input(1, skf14)
		
		Input(1, s_)
		Input(1, s2_)
		If Val(s2_) <> 0 Then ak = Val(s_) / Val(s2_)
		If s_ = "!" Then fkim = -1
		' fkim keeps the largest ratio over the meshes, and -1 sticks. ak is not reset, so when s2_
		' is zero the previous mesh's ratio is compared again.
		If ak > fkim And fkim >= 0 And Val(s_) >= 0 Then fkim = ak
		' A negative numerator also forces fkim to -1, even when the denominator is zero.
		If Val(s_) < 0 Then fkim = -1
		
		Input(1, s_)
		kk = InStr(1, s_, ",", CompareMethod.Text)
		If kk > 0 Then s_ = Microsoft.VisualBasic.Left(s_, kk - 1) & "." & Microsoft.VisualBasic.Right(s_, Len(s_) - kk)
		
		If Val(s_) > fkin And fkin >= 0 And Val(s_) >= 0 Then fkin = Val(s_)
		If Val(s_) < 0 Then fkin = Val(s_)
		
		' Any non-zero fkin throws away the ratios gathered from S1 and S2, including a -1. S3 to
		' S5 then fold into fkim starting from 0. Example: fkim 0.7 with fkin 0.4 gives fkim 0
		' before S3.
		If fkin <> 0 Then fkim = 0
		
		If Microsoft.VisualBasic.Left(skf13, 1) <> "-" And InStr(1, skf13, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf13, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr1 = -1
			End If
		End If
		
		If Microsoft.VisualBasic.Left(skf14, 1) <> "-" And InStr(1, skf14, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf14, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr2 = -1
			End If
		End If
		
		' Called after each of S2 to S5, between that section's flag checks and the next section's
		' fields.
		k_89()
		
		'_____3_____________________________________________________________________
		Input(1, s_)
		' Section S3 has no fkin field. It fills Text7, Text8(1) and p3.
		k_ = Len(s_)
		k = 1
		Do While k <= k_
			If Mid(s_, k, 1) = " " Then s_ = Microsoft.VisualBasic.Left(s_, k - 1) & Microsoft.VisualBasic.Right(s_, Len(s_) - k) : k = k - 1
			k = k + 1
		Loop 
		If s_ = "none" Then
			Text7.Text = "нет расчетного усилия"
		Else 
			Text7.Text = s_
		End If
		Input(1, s_)
		Text8(1).Text = s_
		
		Input(1, p3)
		If Text7.Text = "нет расчетного усилия" Then p3 = Text7.Text & vbCrLf
		
		Input(1, skf11)
		Input(1, skf12)
		Input(1, skf13)
		Input(1, skf14)
		
		Input(1, s_)
		Input(1, s2_)
		If Val(s2_) <> 0 Then ak = Val(s_) / Val(s2_)
		If s_ = "!" Then fkim = -1
		If ak > fkim And fkim >= 0 And Val(s_) >= 0 Then fkim = ak
		If Val(s_) < 0 Then fkim = -1
		
		If Microsoft.VisualBasic.Left(skf13, 1) <> "-" And InStr(1, skf13, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf13, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr1 = -1
			End If
		End If
		
		If Microsoft.VisualBasic.Left(skf14, 1) <> "-" And InStr(1, skf14, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf14, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr2 = -1
			End If
		End If
		
		'_____4_____________________________________________________________________
		k_89()
		
		' Section S4 fills Text12, Text17 and p4.
		Input(1, s_)
		k_ = Len(s_)
		k = 1
		Do While k <= k_
			If Mid(s_, k, 1) = " " Then s_ = Microsoft.VisualBasic.Left(s_, k - 1) & Microsoft.VisualBasic.Right(s_, Len(s_) - k) : k = k - 1
			k = k + 1
		Loop 
		If s_ = "none" Then
			Text12.Text = "нет расчетного усилия"
		Else 
			Text12.Text = s_
		End If
		Input(1, s_)
		Text17.Text = s_
		
		Input(1, p4)
		If Text12.Text = "нет расчетного усилия" Then p4 = Text12.Text & vbCrLf
		
		Input(1, skf11)
		Input(1, skf12)
		Input(1, skf13)
		Input(1, skf14)
		
		'ввод РР-  коефициент рабочей высоты сечения
		Input(1, s_)
		Input(1, s2_)
		If Val(s2_) <> 0 Then ak = Val(s_) / Val(s2_)
		If s_ = "!" Then fkim = -1
		If ak > fkim And fkim >= 0 And Val(s_) >= 0 Then fkim = ak
		If Val(s_) < 0 Then fkim = -1
		
		
		If Microsoft.VisualBasic.Left(skf13, 1) <> "-" And InStr(1, skf13, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf13, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr1 = -1
			End If
		End If
		
		If Microsoft.VisualBasic.Left(skf14, 1) <> "-" And InStr(1, skf14, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf14, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr2 = -1
			End If
		End If
		
		'_____6_____________________________________________________________________
		k_89()
		
		' Section S5 fills Text15, Text14 and p5.
		Input(1, s_)
		k_ = Len(s_)
		k = 1
		Do While k <= k_
			If Mid(s_, k, 1) = " " Then s_ = Microsoft.VisualBasic.Left(s_, k - 1) & Microsoft.VisualBasic.Right(s_, Len(s_) - k) : k = k - 1
			k = k + 1
		Loop 
		If s_ = "none" Then
			Text15.Text = "нет расчетного усилия"
		Else 
			Text15.Text = s_
		End If
		Input(1, s_)
		Text14.Text = s_
		
		Input(1, p5)
		If Text15.Text = "нет расчетного усилия" Then p5 = Text15.Text & vbCrLf
		
		Input(1, skf11)
		Input(1, skf12)
		Input(1, skf13)
		Input(1, skf14)
		
		'ввод РР-  коефициент рабочей высоты сечения
		Input(1, s_)
		Input(1, s2_)
		If Val(s2_) <> 0 Then ak = Val(s_) / Val(s2_)
		If s_ = "!" Then fkim = -1
		If ak > fkim And fkim >= 0 And Val(s_) >= 0 Then fkim = ak
		If Val(s_) < 0 Then fkim = -1
		
		
		If Microsoft.VisualBasic.Left(skf13, 1) <> "-" And InStr(1, skf13, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf13, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr1 = -1
			End If
		End If
		
		If Microsoft.VisualBasic.Left(skf14, 1) <> "-" And InStr(1, skf14, "М < Mcrc") <= 1 Then
			k_ = InStr(1, skf14, "Rs,ser < Gs")
			If k_ < 1 Then
			Else 
				fkitr2 = -1
			End If
		End If
		'_____конец_6_______________________________________________________________
		k_89()
		
		Text8(2).Text = skf1
		' A negative fkim shows "!". The format "0.0##" keeps one to three decimals, so 0.5 shows
		' as "0.5" and 0.83333 as "0.833".
		If fkim >= 0 Then Text8(0).Text = "Ma:" & Format(fkim, "0.0##")
		If fkim < 0 Then Text8(0).Text = "!"
		If fkin >= 0 Then Text8(3).Text = "N:" & Format(fkin, "0.0##")
		If fkin < 0 Then Text8(3).Text = "!"
		Text23.Text = skf3
		Text24.Text = skf4
		
		' The colour comes from Val of skf1 without its first three characters. The three tests
		' run in order, so a later one overrides an earlier one: 0.9 gives lime, 0.95 gives
		' yellow, and 1.2 gives yellow and then red. Text that is not a number gives Val 0, which
		' is lime.
		If Val(Microsoft.VisualBasic.Right(skf1, Len(skf1) - 3)) <= 0.9 Then Text8(2).BackColor = System.Drawing.Color.Lime
		If (Val(Microsoft.VisualBasic.Right(skf1, Len(skf1) - 3)) > 0.9) Then Text8(2).BackColor = System.Drawing.Color.Yellow
		If Val(Microsoft.VisualBasic.Right(skf1, Len(skf1) - 3)) >= 1 Then Text8(2).BackColor = System.Drawing.Color.Red
		
		' A negative fkim passes the first test (lime) and is then turned red by the last one.
		If fkim <= 0.9 Then Text8(0).BackColor = System.Drawing.Color.Lime
		If (fkim > 0.9) Then Text8(0).BackColor = System.Drawing.Color.Yellow
		If fkim >= 1 Or fkim < 0 Then Text8(0).BackColor = System.Drawing.Color.Red
		
		If fkin <= 0.9 Then Text8(3).BackColor = System.Drawing.Color.Lime
		If (fkin > 0.9) Then Text8(3).BackColor = System.Drawing.Color.Yellow
		If fkin >= 1 Or fkin < 0 Then Text8(3).BackColor = System.Drawing.Color.Red
		
		' Same thresholds as above, except that the first five characters of skf3 are skipped.
		If Val(Microsoft.VisualBasic.Right(skf3, Len(skf3) - 5)) <= 0.9 Then Text23.BackColor = System.Drawing.Color.Lime
		If (Val(Microsoft.VisualBasic.Right(skf3, Len(skf3) - 5)) > 0.9) Then Text23.BackColor = System.Drawing.Color.Yellow
		If Val(Microsoft.VisualBasic.Right(skf3, Len(skf3) - 5)) >= 1 Then Text23.BackColor = System.Drawing.Color.Red
		
		' A crack flag set by any section overrides both the colour and the text computed just
		' above.
		If fkitr1 = -1 Then
			Text23.BackColor = System.Drawing.Color.Red
			Text23.Text = "Rs,ser < Gs"
		End If
		If Val(Microsoft.VisualBasic.Right(skf4, Len(skf4) - 5)) <= 0.9 Then Text24.BackColor = System.Drawing.Color.Lime
		If (Val(Microsoft.VisualBasic.Right(skf4, Len(skf4) - 5)) > 0.9) Then Text24.BackColor = System.Drawing.Color.Yellow
		If Val(Microsoft.VisualBasic.Right(skf4, Len(skf4) - 5)) >= 1 Then Text24.BackColor = System.Drawing.Color.Red
		
		If fkitr2 = -1 Then
			Text24.BackColor = System.Drawing.Color.Red
			Text24.Text = "Rs,ser < Gs"
		End If
		
		' The report is appended to t2, so results from earlier runs stay above it.
		t2.Text = t2.Text & vbCrLf
		t2.Text = t2.Text & vbCrLf
		t2.Text = t2.Text & "---------------------------------------" & vbCrLf
		t2.Text = t2.Text & "---------------------------------------" & vbCrLf
		p1 = "---------------------------------------" & vbCrLf & "Расчет армирования - Сетка S1" & vbCrLf & vbCrLf & p1
		p2 = "---------------------------------------" & vbCrLf & "Расчет армирования - Сетка S2" & vbCrLf & vbCrLf & p2
		p3 = "---------------------------------------" & vbCrLf & "Расчет армирования - Сетка S3" & vbCrLf & vbCrLf & p3
		p4 = "---------------------------------------" & vbCrLf & "Расчет армирования - Сетка S4" & vbCrLf & vbCrLf & p4
		p5 = "---------------------------------------" & vbCrLf & "Расчет армирования - Сетка S5" & vbCrLf & vbCrLf & p5
		' S6 is always written as having no design force; nothing for it is read from the file.
		pf = "---------------------------------------" & vbCrLf & "Расчет армирования - Сетка S6" & vbCrLf & vbCrLf & "нет расчетного усилия"
		t2.Text = t2.Text & p1 & p2 & p3 & p4 & p5 & pf
		t2.Text = t2.Text & vbCrLf
		t2.Text = t2.Text & vbCrLf
		
		' Each mesh block is searched separately, so several critical messages can appear one
		' after another. Nested ticks still return at once during them because itmz is still 1.
		If InStr(1, p1, "Aм >= Ar") <> 0 Then
			k_ = MsgBox("Предельная работа сечения (на усилие M - сетка S1) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
		End If
		
		If InStr(1, p2, "Aм >= Ar") <> 0 Then
			k_ = MsgBox("Предельная работа сечения (на усилие M - сетка S2) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
		End If
		
		If InStr(1, p3, "Aм >= Ar") <> 0 Then
			k_ = MsgBox("Предельная работа сечения (на усилие M - сетка S3) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
		End If
		
		If InStr(1, p4, "Aм >= Ar") <> 0 Then
			k_ = MsgBox("Предельная работа сечения (на усилие M - сетка S4) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
		End If
		
		If InStr(1, p5, "Aм >= Ar") <> 0 Then
			k_ = MsgBox("Предельная работа сечения (на усилие M - сетка S5) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
		End If
		
		' A section fails when it contains the negative phrase and the positive phrase is either
		' absent or placed after "Требуемая площадь". The positive phrase cannot match inside the
		' negative one, because "не " sits between the words. Example: positive phrase at position
		' 40 and "Требуемая площадь" at position 120, so there is no alert.
		If InStr(1, p1, "Прочность сечения не обеспечена") <> 0 And (InStr(1, p1, "Прочность сечения обеспечена") = 0 Or InStr(1, p1, "Прочность сечения обеспечена") > InStr(1, p1, "Требуемая площадь")) Then
			k_ = MsgBox(" (Прочность сечения не обеспечена на усилие M - сетка S1) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
			' The result boxes for a failed mesh are cleared so that no value stays on screen for
			' it.
			Text10.Text = ""
			Text9.Text = ""
		End If
		
		If InStr(1, p2, "Прочность сечения не обеспечена") <> 0 And (InStr(1, p2, "Прочность сечения обеспечена") = 0 Or InStr(1, p2, "Прочность сечения обеспечена") > InStr(1, p2, "Требуемая площадь")) Then
			k_ = MsgBox(" (Прочность сечения не обеспечена на усилие M - сетка S2) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
			Text11.Text = ""
			Text16.Text = ""
		End If
		
		If InStr(1, p3, "Прочность сечения не обеспечена") <> 0 And (InStr(1, p3, "Прочность сечения обеспечена") = 0 Or InStr(1, p3, "Прочность сечения обеспечена") > InStr(1, p3, "Требуемая площадь")) Then
			k_ = MsgBox(" (Прочность сечения не обеспечена на усилие M - сетка S3) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
			Text7.Text = ""
			Text8(1).Text = ""
		End If
		
		If InStr(1, p4, "Прочность сечения не обеспечена") <> 0 And (InStr(1, p4, "Прочность сечения обеспечена") = 0 Or InStr(1, p4, "Прочность сечения обеспечена") > InStr(1, p4, "Требуемая площадь")) Then
			k_ = MsgBox(" (Прочность сечения не обеспечена на усилие M - сетка S4) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
			Text12.Text = ""
			Text17.Text = ""
		End If
		
		If InStr(1, p5, "Прочность сечения не обеспечена") <> 0 And (InStr(1, p5, "Прочность сечения обеспечена") = 0 Or InStr(1, p5, "Прочность сечения обеспечена") > InStr(1, p5, "Требуемая площадь")) Then
			k_ = MsgBox(" (Прочность сечения не обеспечена на усилие M - сетка S5) !", MsgBoxStyle.Critical, "Расчет армирования")
			t2.BackColor = System.Drawing.Color.Red
			Text15.Text = ""
			Text14.Text = ""
		End If
		
label567: 
		' Normal completion closes the file, stops the timer and resets itm. There is no Exit Sub,
		' so execution falls into label6's lines as well, and that is where itmz is cleared after
		' a successful parse.
		FileClose(1)
		Timer1.Enabled = False
		itm = 0
		
' Any runtime error jumps here. File 1 is closed and the guard cleared; the timer stays enabled, so
' the next tick retries and itm keeps counting toward the 30-tick limit.
label6:  
		FileClose(1)
		itmz = 0
	End Sub
End Class
