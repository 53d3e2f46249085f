' Handles the concrete and reinforcement inputs of a pile calculation and starts an external
' calculation on them. Choosing a concrete class in Combo1 fills the read-only strength and
' modulus boxes from a fixed table, scaled by a unit factor and by the load factor from
' RadioButton2–4. The Combo2 and Combo6 handlers keep those two lists in step, and two text
' handlers turn decimal commas into dots. Button4 re-runs the Combo1 handler and checks the
' inputs. It then calls Command3_Click, writes a positional record file to stempdir_, launches
' balka.exe on it and enables Timer1, which Button4 treats as "calculation running".
Partial Public Class grunt
	Inherits System.Windows.Forms.Form

	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		' Each handler here does its work only while IsInitializing is true and returns at once
		' otherwise.
		If Not IsInitializing Then
			Return
		End If
		
		_Text2_24.ReadOnly = True
		_Text2_25.ReadOnly = True
		_Text2_32.ReadOnly = True
		_Text2_33.ReadOnly = True
		_Text2_34.ReadOnly = True
		
        ' Index 0 is refused and moved to index 1. Setting SelectedIndex raises this handler
        ' again, and the outer call then carries on with index 1 as well.
        If Combo1.SelectedIndex = 0 Then
            MsgBox("Слишком низкий класс бетона В2.5 !", vbCritical, "Класс бетона")
            Combo1.SelectedIndex = 1

        End If

		' Every table case rewrites the boxes before the scaling below. Repeated calls, such as
		' the one Button4 makes, therefore never compound the factors. Case 17 makes the five
		' boxes editable, writes no values and is left out of both scaling blocks, so the user's
		' figures stay as typed.
		Select Case Combo1.SelectedIndex + 1

			Case 1
				_Text2_24.Text = "13.3"
				_Text2_25.Text = "1.84"
				
			Case 2
				_Text2_24.Text = "19.4"
				_Text2_25.Text = "2.34"
				_Text2_32.Text = "96900"
				_Text2_34.Text = "4.0"
				_Text2_33.Text = "27.5"
				
				
			Case 3
				_Text2_24.Text = "25.5"
				_Text2_25.Text = "3.33"
				_Text2_32.Text = "133000"
				_Text2_34.Text = "5.61"
				_Text2_33.Text = "35.7"
				
			Case 4
				_Text2_24.Text = "40.8"
				_Text2_25.Text = "4.39"
				_Text2_32.Text = "163000"
				_Text2_34.Text = "7.14"
				_Text2_33.Text = "56.1"
				
			Case 5
				_Text2_24.Text = "6"
				_Text2_25.Text = "0.56"
				_Text2_33.Text = "7.5"
				_Text2_34.Text = "0.85"
				_Text2_32.Text = "19"
				
			Case 6
				_Text2_24.Text = "7.5"
				_Text2_25.Text = "0.66"
				_Text2_33.Text = "9.5"
				_Text2_34.Text = "1"
				_Text2_32.Text = "21.5"
				
			Case 7
				_Text2_24.Text = "8.5"
				_Text2_25.Text = "0.75"
				_Text2_33.Text = "11"
				_Text2_34.Text = "1.1"
				_Text2_32.Text = "24"
				
			Case 8
				_Text2_24.Text = "11.5"
				_Text2_25.Text = "0.9"
				_Text2_33.Text = "15"
				_Text2_34.Text = "1.35"
				_Text2_32.Text = "27.5"

			Case 9
				_Text2_24.Text = "14.5"
				_Text2_25.Text = "1.05"
				_Text2_33.Text = "18.5"
				_Text2_34.Text = "1.55"
				_Text2_32.Text = "30"

			Case 10
				_Text2_24.Text = "17"
				_Text2_25.Text = "1.15"
				_Text2_33.Text = "22"
				_Text2_34.Text = "1.75"
				_Text2_32.Text = "32.5"
				
			Case 11
				_Text2_24.Text = "19.5"
				_Text2_25.Text = "1.3"
				_Text2_33.Text = "25.5"
				_Text2_34.Text = "1.95"
				_Text2_32.Text = "34.5"
				
			Case 12
				_Text2_24.Text = "22"
				_Text2_25.Text = "1.4"
				_Text2_33.Text = "29"
				_Text2_34.Text = "2.1"
				_Text2_32.Text = "36"
				
			Case 13
				_Text2_24.Text = "25"
				_Text2_25.Text = "1.5"
				_Text2_33.Text = "32"
				_Text2_34.Text = "2.25"
				_Text2_32.Text = "37"
				
			Case 14
				_Text2_24.Text = "27.5"
				_Text2_25.Text = "1.6"
				_Text2_33.Text = "36"
				_Text2_34.Text = "2.45"
				_Text2_32.Text = "38"
				
			Case 15
				_Text2_24.Text = "30"
				_Text2_25.Text = "1.7"
				_Text2_33.Text = "39.5"
				_Text2_34.Text = "2.6"
				_Text2_32.Text = "39"
				
			Case 16
				_Text2_24.Text = "33"
				_Text2_25.Text = "1.8"
				_Text2_33.Text = "43"
				_Text2_34.Text = "2.75"
				_Text2_32.Text = "39.5"
				
			Case 17
				_Text2_24.ReadOnly = False
				_Text2_25.ReadOnly = False
				_Text2_32.ReadOnly = False
				_Text2_33.ReadOnly = False
				_Text2_34.ReadOnly = False

		End Select
		
		' kocbet is a fixed 0.85. koti starts at 1 and is overridden by whichever of
		' RadioButton2–4 is checked; a later check wins if several are set. Only boxes 24 and 25
		' use the two factors.
		Dim kocbet, koti As Single

		koti = 1
		kocbet = 0.85
		
        If RadioButton2.Checked = True Then
            koti = 0.9
        End If
		If RadioButton3.Checked = True Then
			koti = 0.8
		End If
		If RadioButton4.Checked = True Then
			koti = 0.7
		End If
        ' Cases 5–16 use the larger factor, and box 32 is also multiplied by 1000.
        If Combo1.SelectedIndex + 1 < 17 And Combo1.SelectedIndex + 1 > 4 Then

            _Text2_24.Text = Format(Val(_Text2_24.Text) * 101.97162129779284 * kocbet * koti, "0.00")
            _Text2_25.Text = Format(Val(_Text2_25.Text) * 101.97162129779284 * kocbet * koti, "0.00")
            _Text2_32.Text = Format(Val(_Text2_32.Text) * 101.97162129779284 * 1000, "0")
            _Text2_33.Text = Format(Val(_Text2_33.Text) * 101.97162129779284, "0.00")
            _Text2_34.Text = Format(Val(_Text2_34.Text) * 101.97162129779284, "0.00")
        End If
        ' Example for case 2 with no factor button checked: 19.4 × 10.197162 × 0.85 × 1 = 168.15,
        ' which is shown as "168.15".
        If Combo1.SelectedIndex + 1 <= 4 Then
            _Text2_24.Text = Format(Val(_Text2_24.Text) * 10.197162 * kocbet * koti, "0.00")
            _Text2_25.Text = Format(Val(_Text2_25.Text) * 10.197162 * kocbet * koti, "0.00")
            _Text2_32.Text = Format(Val(_Text2_32.Text) * 10.197162, "0")
            _Text2_33.Text = Format(Val(_Text2_33.Text) * 10.197162, "0.00")
            _Text2_34.Text = Format(Val(_Text2_34.Text) * 10.197162, "0.00")
        End If
		

	End Sub
	

	
	Private Sub Combo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo2.SelectedIndexChanged
		If Not IsInitializing Then
			Return
		End If
		' Combo2 and Combo6 mirror each other's selected index. Each one's handler sets the other,
		' keeping both lists at the same position.
		Combo6.SelectedIndex = Combo2.SelectedIndex
		

		
	End Sub
	
	Private Sub Combo6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo6.SelectedIndexChanged
		If Not IsInitializing Then
			Return
		End If
		Combo2.SelectedIndex = Combo6.SelectedIndex
		

		
	End Sub
	
	Private Sub _Text1_20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text1_20.TextChanged
		If Not IsInitializing Then
			Return
		End If
		Dim zap As Short
		Dim tt As String
		
		tt = _Text1_20.Text
		
		' InStr gives the 1-based position of the first comma, and Replace changes every comma to
		' a dot. Because SelectionStart is 0-based, setting it to that position puts the caret
		' just after the replaced character. For example, "1,5" gives zap = 2, the text becomes
		' "1.5" and the caret sits after the dot. Setting Text raises this handler again, but the
		' new text has no comma, so nothing more happens.
		zap = InStr(1,tt, ",",CompareMethod.Text)
		If zap > 0 Then
			_Text1_20.Text = Replace(tt, ",", ".")
			_Text1_20.SelectionStart = zap
			_Text1_20.SelectionLength = 0
		End If
	End Sub
	Private Sub _Text1_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text1_1.TextChanged
		If Not IsInitializing Then
			Return
		End If
		Dim zap As Short
		Dim tt As String
		
		tt = _Text1_1.Text
		
		' Same comma-to-dot handling as _Text1_20, for _Text1_1.
		zap = InStr(1,tt, ",",CompareMethod.Text)
		If zap > 0 Then
			_Text1_1.Text = Replace(tt, ",", ".")
			_Text1_1.SelectionStart = zap
			_Text1_1.SelectionLength = 0
		End If
	End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim r As Short
        Dim i As Short
        Dim zap As Short
        Dim nst_ As String
        Dim sssp As String



        Dim komm As String
        ' An enabled Timer1 means an earlier run started balka.exe, so a second run is refused.
        If Timer1.Enabled Then

            i = MsgBox("Расчет уже запущен !", MsgBoxStyle.Exclamation, "Расчет армирования")
            Exit Sub
        End If
        ' Refreshes the concrete boxes so the values written to the file match the current class
        ' and load factor.
        Combo1_SelectedIndexChanged(Combo1, New System.EventArgs())

        If Val(Combo2.Text) <= 0 Then
            MsgBox("Не задано значение Rs.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        If Val(Combo6.Text) <= 0 And CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked Then
            MsgBox("Не задано значение Rs,ser.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        If Val(Combo5.Text) <= 0 And Check4.CheckState = System.Windows.Forms.CheckState.Checked Then
            MsgBox("Не задано значение Rsw.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        If Val(_Text1_20.Text) <= 0 Then
            MsgBox("Не задано значение (а).", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If


        nugol = 0

        ' _Text1_4 may hold "count/angle". For "8/30", nugol becomes 30 and Val of the whole text
        ' gives the count 8, since Val stops at the slash. Without a slash, nugol stays 0.
        zap = InStr(1, _Text1_4.Text, "/")
        If zap >= 1 Then

            komm = Strings.Right(_Text1_4.Text, Len(_Text1_4.Text) - zap)
            nugol = Val(komm)
            If Val(komm) > 90 Or Val(komm) < 0 Then

                MsgBox("Неверное значение угла установки первого стержня, должно быть 0>= угол <=90.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
                Exit Sub
            End If

        End If


        If Val(_Text1_4.Text) <= 0 Then


            MsgBox("Не задано количество продольных стержней.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        ' Counts of 6 or fewer are rejected, so at least 7 bars are needed.
        If Val(_Text1_4.Text) <= 6 Then

            MsgBox("Общее количество стержней в сечении не менее 7шт.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        If Val(Combo8.Text) <= 0 Then

            MsgBox("Не задан диаметр продольных стержней.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        If Val(_Text1_0.Text) <= 0 And Check4.CheckState = System.Windows.Forms.CheckState.Checked Then

            MsgBox("Не задано количество поперечных стержней.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        If Val(_Text1_3.Text) <= 0 And Check4.CheckState = System.Windows.Forms.CheckState.Checked Then

            MsgBox("Не задан шаг поперечных стержней.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If
        If Val(Combo4.Text) <= 0 And Check4.CheckState = System.Windows.Forms.CheckState.Checked Then

            MsgBox("Не задан диаметр поперечных стержней.", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If


        If Val(_Text2_3.Text) <= 0 Then

            MsgBox("Не задан диаметр сваи!", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If

        If Val(TextBox7.Text) < Val(_Text2_3.Text) Then

            MsgBox("Шаг элемента не менее диаметра!", MsgBoxStyle.Exclamation, "Расчет армирования сваи")
            Exit Sub
        End If

        ' Command3_Click runs with b_st set. If it sets b_kr, the run stops here before any files
        ' are touched.
        b_kr = False
        b_st = True
        Command3_Click(Command3, New System.EventArgs())
        b_st = False
        If b_kr Then
            Exit Sub
        End If

        Dim nstr As Single = Val(TextBox7.Text) / 1000


        Dim nfile1l As Integer
        Dim nfile2l As Integer
        Dim nfile3l As Integer


        nfile1l = -10
        nfile2l = -10
        nfile3l = -10
        ' Each FileLen error resumes at the next line, so a length stays -10 when its file does
        ' not exist. The Kill handlers below use this to report a failed delete only for a file
        ' that existed.
        On Error GoTo 6
        nfile1l = FileLen(stempdir_ & "1.rms")
        nfile2l = FileLen(stempdir_ & "1.rmo")
        nfile3l = FileLen(stempdir_ & "2.rmo")

        On Error GoTo 5
        Kill(stempdir_ & "1.rms")

        On Error GoTo 55
        Kill(stempdir_ & "1.rmo")

        On Error GoTo 56
        Kill(stempdir_ & "2.rmo")

61:


        On Error GoTo 76
        r = 1

        Dim nadzag As Short
        nadzag = 1

        ' The record file is opened as channel 1. Any write error jumps to label 76, which closes
        ' the channel.
        FileOpen(1, stempdir_ & "1.rms", OpenMode.Output)


        ' r is 1 here, so the file always starts with 14 "#TRUE#" lines.
        If r = 1 Then
            For i = 0 To 13
                PrintLine(1, "#TRUE#")

            Next
        End If


        Dim kod As Short
        ' An odd diameter is lowered by one before it is written. For example, 325 becomes 324,
        ' which is written as 0.324 through Str.
        kod = Val(_Text2_3.Text)


        If Strings.Right(Str(kod), 1) = "1" Or Strings.Right(Str(kod), 1) = "3" Or Strings.Right(Str(kod), 1) = "5" Or Strings.Right(Str(kod), 1) = "7" Or Strings.Right(Str(kod), 1) = "9" Then
            kod = kod - 1
        End If


        nst_ = Str(kod / 1000)
        ' The trailing numbers mark a fixed record order. Adding or removing a WriteLine shifts
        ' every record after it.
        WriteLine(1, nst_) '1
        WriteLine(1, _Text1_4.Text) '2
        WriteLine(1, Combo8.Text) '3
        WriteLine(1, Format(nugol * 1000, "0")) '4 nugol

        Dim koo As Single = 1

        WriteLine(1, Format(nmspr * 100000 * koo * nstr, "0")) '5

        WriteLine(1, Format(nmspr * 100000 * koo * nstr, "0")) '6

        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            WriteLine(1, 1) '7
        Else
            WriteLine(1, 0) '7
        End If
        WriteLine(1, 2) '8
        WriteLine(1, 0) '9
        WriteLine(1, 1) '10
        WriteLine(1, 0) '11
        WriteLine(1, 0) '12
        If Check4.CheckState = System.Windows.Forms.CheckState.Checked Then

            WriteLine(1, 1) '13
        Else
            WriteLine(1, 0) '13
        End If

        ' nadzag is 1 here, so the Else branch always writes its record; the same holds at the
        ' second nadzag test below.
        If nadzag = 0 Then

        Else
            WriteLine(1, "1") '15
        End If
        ' Defaults to "6". Each checked _sem button overrides it, and the last one checked wins.
        sssp = "6"
        If _sem2.Checked Then sssp = "7"
        If _sem3.Checked Then sssp = "8"
        If _sem4.Checked Then sssp = "9"

        WriteLine(1, sssp) '15 классификация сейсмичности

        WriteLine(1, 1) '16
        WriteLine(1, 0) '17
        WriteLine(1, "1") '18 класс бетона

        WriteLine(1, 0) '19
        WriteLine(1, "1") '20 class armatura

        WriteLine(1, "False") '21 p_zapqs_sp

        ' Boxes 33, 34 and 32 are written divided by 10.
        WriteLine(1, Val(_Text2_33.Text) / 10) '22

        WriteLine(1, Val(_Text2_34.Text) / 10) '23

        WriteLine(1, Val(_Text2_32.Text) / 10) '24
        WriteLine(1, Val(Combo6.Text)) '24


        WriteLine(1, -1) 'nruch

        WriteLine(1, 7) 'sdvig

        WriteLine(1, Combo8.SelectedIndex) 'p_coswsp

        WriteLine(1, 1) 'p_centr_plstud

        WriteLine(1, m_shirina_nepr.Text) 'p_mksew_ji

        WriteLine(1, m_shirina_prod.Text) 'p_mksew_ji


        ' The ratio nmspr/nmspr_ is capped at 1.4 and at m_kf_nagr. For example, 30/20 = 1.5 becomes
        ' 1.4, and with m_kf_nagr 1.2 it becomes "1.200".
        If nmspr_ > 0 And nmspr_ < nmspr Then
            Dim mdpr As Single
            mdpr = nmspr / nmspr_
            If mdpr > 1.4 Then
                mdpr = 1.4
            End If
            If Val(m_kf_nagr.Text) < mdpr Then
                mdpr = Val(m_kf_nagr.Text)
            End If


            ' Format follows the current culture and may produce a decimal comma, so the comma is
            ' swapped for a dot before writing.
            sssp = Format(mdpr, "0.000")
            sssp = Replace(sssp, ",", ".")
            WriteLine(1, sssp) 'kprkl
        Else


            WriteLine(1, m_kf_nagr.Text) 'kprkl
        End If
        ' Writes the same factors that koti uses in the Combo1 handler, with RadioButton5 also
        ' giving 1.
        If RadioButton1.Checked Then

            WriteLine(1, 1) 'kmnagr
        ElseIf RadioButton2.Checked Then
            WriteLine(1, 0.9) 'kmnagr
        ElseIf RadioButton3.Checked Then
            WriteLine(1, 0.8) 'kmnagr
        ElseIf RadioButton4.Checked Then
            WriteLine(1, 0.7) 'kmnagr
        ElseIf RadioButton5.Checked Then
            WriteLine(1, 1) 'kmnagr
        End If
554:

        If nadzag = 0 Then
        Else


            WriteLine(1, Combo4.Text) '16
            WriteLine(1, Combo5.Text) '17
        End If

        WriteLine(1, 1) '25
        WriteLine(1, 0) '26

        ' Writes the pile diameter in metres to three places, twice; for example 325 becomes
        ' "0.325".
        Dim koi_ As Single = Val(_Text2_3.Text) / 1000

        sssp = Format(koi_, "0.000")
        sssp = Replace(sssp, ",", ".")
        WriteLine(1, sssp) '27
        WriteLine(1, sssp) '28

        ' Sums TextBox1 and TextBox3 and writes the result in metres.
        koi_ = Val(TextBox1.Text) / 1000 + Val(TextBox3.Text) / 1000

        sssp = Format(koi_, "0.000")
        sssp = Replace(sssp, ",", ".")
        WriteLine(1, sssp) '29


        WriteLine(1, _Text1_20.Text) '30

        WriteLine(1, Format(nmspr * 100000 * koo * nstr, "0")) '31

        WriteLine(1, "1.0") '32


        WriteLine(1, Format(nqspr * 1000 * koo * nstr, "0")) '33




        WriteLine(1, Combo2.Text) '36
        WriteLine(1, Combo2.SelectedIndex) '36

        WriteLine(1, Str((Val(_Text2_24.Text) / 10))) '37
        WriteLine(1, Str((Val(_Text2_25.Text) / 10))) '38

        WriteLine(1, _Text1_1.Text) '39

        ' Both arguments go into the same record.
        WriteLine(1, _Text1_4.Text, _Text1_4.Text) '41
        WriteLine(1, _Text1_3.Text) '42

        ' The file is closed before Shell so the launched program sees the complete file.
        FileClose(1)
        On Error GoTo 67
        ' Passes "svaya_kr|" followed by the temp folder as the argument. Timer1 is enabled only
        ' after a successful launch.
        Shell(sdir_ & "balka.exe svaya_kr|" & stempdir_, vbMinimizedFocus)
        Timer1.Enabled = True
678:
        On Error GoTo 0
        Exit Sub
55:
        ' Reached when deleting 1.rmo fails. The run stops only if the file existed; otherwise the
        ' run continues.
        If nfile2l <> -10 Then

            i = MsgBox(Err.Description & " Ошибка удаления файла " & stempdir_ & "1.rmo", MsgBoxStyle.Exclamation, "Расчет армирования")
            Exit Sub
        End If
        Resume Next
56:
        If nfile3l <> -10 Then

            i = MsgBox(Err.Description & " Ошибка удаления файла " & stempdir_ & "2.rmo", MsgBoxStyle.Exclamation, "Расчет армирования")
            Exit Sub
        End If
        Resume Next

76:
        i = MsgBox(Err.Description & " Ошибка записи файла !", MsgBoxStyle.Exclamation, "Расчет армирования")
        FileClose(1)
        Exit Sub
67:
        i = MsgBox(Err.Description & " Не могу запустить расчет !", MsgBoxStyle.Exclamation, "Расчет армирования")
        Exit Sub
6:
        ' Handler for the FileLen calls: skips the failed call and leaves its length at -10.
        Resume Next
5:
        ' Reached when deleting 1.rms fails. As with the other delete handlers, the error is
        ' reported only when the file existed.
        If nfile1l <> -10 Then

            i = MsgBox(Err.Description & " Не могу удалить предыдущий расчет", MsgBoxStyle.Exclamation, "Расчет армирования")
            Exit Sub
        End If
        Resume Next
    End Sub
End Class
