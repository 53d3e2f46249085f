' Handles the form's menu clicks and text-box input. The help item opens a PDF from sdir_ through
' a hidden shell command, and three menu items act as an exclusive check group. The TextChanged
' handlers rewrite a typed comma as a dot so Val can read the number, and they clamp, reset or
' warn on certain field values. Text19's KeyPress and TextChanged handlers together require the
' key to be typed one character at a time, checked against sys66. Most handlers copy sys8 into
' sys9 and reuse the form-level string ss.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
	Public Sub spra_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles spra.Click
		sys9 = sys8
		' If the Shell call fails, control jumps to errorhandler, which shows an error box saying
		' the help file could not be opened.
		On Error GoTo errorhandler
		Dim sprr As String
		Dim S As String
		S = sdir_ & "zenmetro_wall.pdf"
		' The start command's /d switch sets the working directory, and start takes the first
		' quoted argument as a window title, so S is passed twice: once as the title and once as
		' the file to open.
		sprr = "cmd /q /c start /b /d" & Chr(34) & sdir_ & Chr(34) & " " & Chr(34) & S & Chr(34) & " " & Chr(34) & S & Chr(34)
		Shell(sprr, vbHide)
		On Error GoTo 0
		Exit Sub
errorhandler: 
4:
		MsgBox("Ошибка открытия файла справки zenmetro_wall.pdf.", MsgBoxStyle.Critical, "Ошибка")
		On Error GoTo 0
	End Sub
	''' <summary>
	''' Each of the three stgl handlers checks its own item and clears the other two, so exactly one
	''' stays checked after any click.
	''' </summary>
	Public Sub stgl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles stgl.Click
		stgl.Checked = True
		stgl1.Checked = False
		stgl2.Checked = False
	End Sub
	Public Sub stgl1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles stgl1.Click
		stgl1.Checked = True
		stgl.Checked = False
		stgl2.Checked = False
	End Sub
	Public Sub stgl2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles stgl2.Click
		stgl2.Checked = True
		stgl1.Checked = False
		stgl.Checked = False
	End Sub
	Private Sub t1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles t1.TextChanged
		' The handler only runs while IsInitializing is True.
		If Not IsInitializing Then Exit Sub
		Dim Index As Short = t1.GetIndex(eventSender)
		' When kl is visible, fields 8 and 16 are capped at 2.1 and Timer3 is started. Str(2.1)
		' puts a leading space in the text, which Val ignores.
		If Val(t1(8).Text) > 2.1 And kl.Visible = True Then t1(8).Text = Str(2.1) : Timer3.Enabled = True
		If Val(t1(16).Text) > 2.1 And kl.Visible = True Then t1(16).Text = Str(2.1) : Timer3.Enabled = True
		Dim wl As Short
		' Values of field 20 above 10 only raise a warning about the wall shearing together with
		' the soil, and the value is kept.
		If Index = 20 And Val(t1(20).Text) > 10 Then
			wl = MsgBox("Угол альфа должен быть не более 10 градусов, т.к. при большем угле возникает опасность сдвига подпорной стенки вместе с грунтом !", MsgBoxStyle.Information, "Предупреждение")
		End If
		' With lin2 checked and FreeFile returning 1, a positive field 20 is reset to "0" because
		' tooth accounting exists only in one reference's shear-check method.
		If Index = 20 And Val(t1(20).Text) > 0 And lin2.Checked = True And FreeFile() = 1 Then
			wl = MsgBox("Учет зуба реализован только в методике проверки на сдвиг по справочнику А.П. Величкина и В.Ш. Козлова  !", MsgBoxStyle.Information, "Предупреждение")
			t1(20).Text = "0"
		End If
		' Tooth accounting is limited to non-rock soils, so field 20 is zeroed when m_yc4, m_yc5
		' or m_yc6 is checked.
		If Index = 20 And Val(t1(20).Text) > 0 And (m_yc4.Checked Or m_yc5.Checked Or m_yc6.Checked) Then
			wl = MsgBox("Учет зуба реализован только для нескальных грунтов  !", MsgBoxStyle.Information, "Предупреждение")
			t1(20).Text = "0"
		End If
		sys9 = sys8
		ss = t1(Index).Text
		' Only the first comma is replaced. For example, "2,5" gives wl=2, then "2" + "." + "5" =
		' "2.5". Assigning Text raises TextChanged again, and that second pass finds no comma, so
		' it stops. The caret is then moved to the end.
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
			t1(Index).Text = ss
			t1(Index).SelectionStart = Len(t1(Index).Text)
			t1(Index).SelectionLength = 0
		End If
		Dim i As Short
		' For a count n from 0 to 100, ms1 gets n+1 rows and column 0 of rows 1..n is numbered.
		' For example, "3" gives 4 rows labelled " 1", " 2", " 3".
		If Index = 10 And Val(t1(10).Text) <= 100 And Val(t1(10).Text) >= 0 Then
			ms1.Rows = Val(t1(10).Text) + 1
			ms1.Col = 0 'Определяем координаты ячейки для записи (строку)
			For i = 1 To Val(t1(10).Text)
				ms1.Row = i
				ms1.Text = Str(i)
			Next 
		End If
		' Setting field 10 to "100" re-raises the event, and that pass rebuilds the grid with 101
		' rows.
		If Index = 10 And Val(t1(10).Text) > 100 Then t1(10).Text = "100"
		' Any edit of field 12 clears every m_f menu check.
		If Index = 12 Then m_f03.Checked = False : m_f025.Checked = False : m_f04.Checked = False : m_f035.Checked = False : m_f05.Checked = False : m_f045.Checked = False : m_f06.Checked = False : m_f055.Checked = False : m_f075.Checked = False : m_f065.Checked = False : m_f07.Checked = False
	End Sub
	Private Sub Text19_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.TextChanged
		If Not IsInitializing Then Exit Sub
		' dvv counts text changes so it can be compared with the text length.
		dvv = dvv + 1
		Dim wl As Short
		' An empty key text shows a message and ends the whole program.
		If Len(Text19.Text) = 0 Then
			wl = MsgBox("Повторите ввод ключа после повторного запуска программы", MsgBoxStyle.Exclamation, "Ответный ключ")
			End
		End If
		' Each change must add exactly one character: the change count must equal the length, and
		' the text without its last character must equal sys66, the last accepted text. Pasting
		' several characters or deleting one ends the program.
		If dvv <> Len(Text19.Text) Or VB.Left(Text19.Text, Len(Text19.Text) - 1) <> sys66 Then
			wl = MsgBox("Повторите ввод ключа после повторного запуска программы", MsgBoxStyle.Exclamation, "Ответный ключ")
			End
		Else
			sys66 = Text19.Text
		End If
	End Sub
	Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' sys5 collects every key character, control characters included, and sys6 gets the same
		' value on both branches.
		sys5 = sys5 + Chr(KeyAscii)
		If sys5 = sys5 Then
			sys6 = sys5
		Else
			sys6 = sys5
		End If
		' Turning Timer5 off and on again restarts its interval on each keystroke.
		Timer5.Enabled = False
		Timer5.Enabled = True
		eventArgs.KeyChar = Chr(KeyAscii)
		' Characters pass through unchanged; only a zero character is marked handled.
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
		If Not IsInitializing Then Exit Sub
		Dim Index As Short = Text2.GetIndex(eventSender)
		ss = Text2(Index).Text
		sys9 = sys8
		Dim wl As Short
		' For index 0 the comma is turned into a dot in place, with the caret moved to the end, so
		' ss holds no comma when the next block runs.
		If Index = 0 Then
			ss = Text2(Index).Text
			wl = InStr(1, ss, ",", CompareMethod.Text)
			If wl > 0 Then
				ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
				Text2(Index).Text = ss
				Text2(Index).SelectionStart = Len(Text2(Index).Text)
				Text2(Index).SelectionLength = 0
			End If
		End If
		' For other indexes, the dotted text is reformatted with "0.0##", and any comma the locale
		' adds is replaced again. For example, "1,23456" becomes "1.235". This path does not move
		' the caret.
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
			ss = Format(Val(ss), "0.0##")
			wl = InStr(1, ss, ",", CompareMethod.Text)
			If wl > 0 Then ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
			Text2(Index).Text = ss
		End If
		' A nonzero Text2(0) copies Combo5's selection into Combo4.
		If Index = 0 Then If Val(Text2(0).Text) <> 0 Then Combo4.SelectedIndex = Combo5.SelectedIndex
	End Sub
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = Text2.GetIndex(eventSender)
		' Code 44 is a comma. It triggers a warning but is still accepted, and TextChanged then
		' converts it to a dot.
		If KeyAscii = 44 Then MsgBox("Используйте в качестве разделителя точку !", MsgBoxStyle.Exclamation, "Ввод данных")
		sys9 = sys8
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text20_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
		If Not IsInitializing Then Exit Sub
		ss = Text20.Text
		Dim wl As Short
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			' Unlike the other boxes, Replace changes every comma here, not just the first.
			ss = Replace(Text20.Text, ",", ".")
			Text20.Text = ss
			Text20.SelectionStart = Len(Text20.Text)
			Text20.SelectionLength = 0
		End If
	End Sub
	Private Sub Text21_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.TextChanged
		If Not IsInitializing Then Exit Sub
		ss = Text21.Text
		Dim wl As Short
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			ss = Replace(Text21.Text, ",", ".")
			Text21.Text = ss
			Text21.SelectionStart = Len(Text21.Text)
			Text21.SelectionLength = 0
		End If
	End Sub
	Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
		If Not IsInitializing Then Exit Sub
		ss = Text3.Text
		sys9 = sys8
		ss = Text3.Text
		Dim wl As Short
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
			Text3.Text = ss
			Text3.SelectionStart = Len(Text3.Text)
			Text3.SelectionLength = 0
		End If
	End Sub
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 44 Then MsgBox("Используйте в качестве разделителя точку !", MsgBoxStyle.Exclamation, "Ввод данных")
		sys9 = sys8
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
		If Not IsInitializing Then Exit Sub
		ss = Text4.Text
		sys9 = sys8
		ss = Text4.Text
		Dim wl As Short
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
			Text4.Text = ss
			Text4.SelectionStart = Len(Text4.Text)
			Text4.SelectionLength = 0
		End If
	End Sub
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 44 Then MsgBox("Используйте в качестве разделителя точку !", MsgBoxStyle.Exclamation, "Ввод данных")
		sys9 = sys8
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
		If Not IsInitializing Then Exit Sub
		ss = Text5.Text
		sys9 = sys8
		ss = Text5.Text
		Dim wl As Short
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
			Text5.Text = ss
			Text5.SelectionStart = Len(Text5.Text)
			Text5.SelectionLength = 0
		End If
	End Sub
	Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 44 Then MsgBox("Используйте в качестве разделителя точку !", MsgBoxStyle.Exclamation, "Ввод данных")
		sys9 = sys8
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
		If Not IsInitializing Then Exit Sub
		' Text6 uses the same first-comma rewrite but leaves sys9 alone.
		ss = Text6.Text
		Dim wl As Short
		wl = InStr(1, ss, ",", CompareMethod.Text)
		If wl > 0 Then
			ss = VB.Left(ss, wl - 1) + "." + VB.Right(ss, Len(ss) - wl)
			Text6.Text = ss
			Text6.SelectionStart = Len(Text6.Text)
			Text6.SelectionLength = 0
		End If
	End Sub
	Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 44 Then MsgBox("Используйте в качестве разделителя точку !", MsgBoxStyle.Exclamation, "Ввод данных")
		sys9 = sys8
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
End Class
