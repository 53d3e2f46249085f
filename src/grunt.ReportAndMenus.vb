' Builds the calculation report for a flexible retaining structure and sets up the related input
' controls. txtx assembles the report as plain text in t2 from the input controls and the results
' in tok, nmspr, nmspr_ and nqspr, which must be set before it runs. It copies the text into
' Form3.R1, then uses the clipboard to paste three scheme pictures drawn by Form_kr and a bitmap
' of the dgv1 table made by ris_table. Finally it saves the report to a temporary file and shows
' Form3. The other handlers keep menu groups exclusive, fill load fields from Combo3 presets and
' edit the layer grid.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Partial Public Class grunt
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' IsInitializing must be True for Combo3_SelectedIndexChanged to do anything; bcmb3 makes the
	''' next run of that handler exit once and then clears itself.
	''' </summary>
	Dim IsInitializing, bcmb3 As Boolean
    ''' <summary>
    ''' Results printed by txtx, in tonne-metre and tonne units, only when tok is positive.
    ''' </summary>
    Dim nqspr, nmspr, nmspr_ As Single
	''' <summary>
	''' Separator appended after every report line; blank lines are runs of it.
	''' </summary>
	Dim s13 As String
	''' <summary>
	''' Distance in mm to the zero-moment point; zero or less leaves the whole results block out of
	''' the report.
	''' </summary>
	Dim tok As Integer

    ''' <summary>
    ''' Rebuilds t2 from scratch on each call, so the report always reflects the current control
    ''' values.
    ''' </summary>
    Private Sub txtx()
        t2.Text = "{Расчет гибкого подпорного сооружения согласно требований СП381.1325800.2018 ""СООРУЖЕНИЯ ПОДПОРНЫЕ""" & s13 & "и СП43.13330.2012 СООРУЖЕНИЯ ПРОМЫШЛЕННЫХ ПРЕДПРИЯТИЙ.}" & s13 &
            s13

        t2.Text = t2.Text & "Исходные данные :" & s13 & s13

        If rb1.Checked Then t2.Text = t2.Text & rb1.Text & s13 'вариант 1
        If rb2.Checked Then t2.Text = t2.Text & rb2.Text & s13 'вариант 2

        If CheckBox4.Checked = False Then
            t2.Text = t2.Text & "Грунтовые воды отсутствуют" & s13
        Else
            t2.Text = t2.Text & "Уровень грунтовых вод расположен от верхней планировочной отметки на глубине Hw = " & TextBox2.Text & "мм" & s13
        End If
        ' A CheckState of 1 is Checked; when unchecked, the slope angle is reported as 0.
        If Check3.CheckState = 1 Then
            t2.Text = t2.Text & "Угол наклона поверхности засыпки р,градус:" & _t1_29.Text & s13
        Else
            t2.Text = t2.Text & "Угол наклона поверхности засыпки р,градус: 0" & s13
        End If

        ' Val reads only a leading number, so the preset texts from Combo3 such as "НК-80" or "АК
        ' K=11" give 0 and suppress all three load lines.
        If Val(_t1_6.Text) <> 0 Then
            t2.Text = t2.Text & "Полезная (Q2), т/м2: " & Format(Val(_t1_6.Text), "0.0##") & s13
        End If
        If Val(_t1_6.Text) <> 0 And Val(Text20.Text) > 0 Then
            t2.Text = t2.Text & "Привязка нагрузки Q2 к стене а, мм: " & Format(Val(Text20.Text), "0") & s13
        End If
        If Val(_t1_6.Text) <> 0 Then
            t2.Text = t2.Text & "Ширина нагрузки Q2 (b0), мм: " & Format(Val(Text21.Text), "0") & s13 & s13
        End If

        ' The caption lines double as anchors: txtx and ris_table later find them with InStr, so
        ' editing their wording stops the pictures or the table from being inserted.
        t2.Text = t2.Text & s13 & "Рисунок 1 - Расчетная схема" & s13 &
            s13

        t2.Text = t2.Text & "*** Расчет ***" & s13 & s13 & s13

        t2.Text = t2.Text & "Рисунок 2 - Схема нагрузок по I группе ПС" & s13 & s13 & s13

        t2.Text = t2.Text & "Рисунок 3 - Схема нагрузок по II группе ПС" & s13 & s13

        t2.Text = t2.Text & "Таблица 1 - Результаты расчета" & s13 & s13 & s13 & s13

        If tok > 0 Then
            t2.Text = t2.Text & "Расстояние от дна котлована до точки нулевого момента f0 = " & Format(tok, "0") & "мм" & s13
            t2.Text = t2.Text & "Максимальный изгибающий момент по 1ГПС в теле крепи М1 = " & Format(nmspr, "0.0##") & "тм" & s13
            t2.Text = t2.Text & "Максимальный изгибающий момент по 2ГПС в теле крепи М2 = " & Format(nmspr_, "0.0##") & "тм" & s13
            t2.Text = t2.Text & "Максимальная поперечная сила по 1ГПС в теле крепи Q1 = " & Format(nqspr, "0.0##") & "т" & s13 & s13
        End If
		' The red back colour of TextBox4 is read as the sign of failed stability when the
		' embedment depth is given; otherwise the minimum depth from TextBox5 is reported.
		If CheckBox1.Checked = True Then
			If TextBox4.BackColor = Color.Red Then t2.Text = t2.Text & "При заданной глубине заделки устойчивость крепи не обеспечена!" & s13
			If TextBox4.BackColor <> Color.Red Then t2.Text = t2.Text & "При заданной глубине заделки устойчивость крепи обеспечена." & s13
		Else
			t2.Text = t2.Text & "Минимальная глубина заделки крепи от дна котлована hz = " & TextBox5.Text & " мм" & s13
		End If
        ' A True Checked value converts to -1, so negating it stores 1 or 0; the states are put
        ' back at L0 and L1 once the pictures are finished.
        Dim b1, bppo, bbpa1, bbpa2, bbpaef, bpr As Int16
        bbpa1 = -Form_kr.ToolStripButton1.Checked
        bbpa2 = -Form_kr.ToolStripButton3.Checked
        bppo = -Form_kr.ToolStripButton4.Checked
        bbpaef = -Form_kr.ToolStripButton5.Checked
        b1 = -Form_kr.ToolStripButton7.Checked
        bpr = -Form_kr.Option1.Checked

        ' Mono keeps the old formatting when the same text is set again (Windows replaces it), and
        ' SelectionFont is then Nothing for mixed fonts: the box is emptied first. Mono also fails to
        ' replace the text while the focused box holds a selection of several lines: the selection
        ' is dropped first.
        Form3.R1.Select(0, 0)
        Form3.R1.Clear()
        Form3.R1.Text = t2.Text
        Form3.R1.Refresh()
        ' Selects from position 1 to the end and resets colour, bold and underline, so no
        ' formatting left over from an earlier report remains.
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = Len(Form3.R1.Text)
        Form3.R1.SelectionColor = Color.Black
        Form3.R1.SelectionFont = FontChangeBold(Form3.R1.SelectionFont, False)
        Form3.R1.SelectionFont = FontChangeUnderline(Form3.R1.SelectionFont, False)

        ' redss runs both before and after the base font is set to size 10; the caret is parked at
        ' position 1 after each run.
        redss()
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0
        Form3.R1.Font = FontChangeSize(Form3.R1.Font, 10)
        redss()
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0

        ' Any error during the picture loop or in its clipboard work jumps to L2, which shows a
        ' message and resumes at L0. The pictures not yet pasted and the table are then skipped.
        On Error GoTo L2
		Dim lij1, i As Int16
		' For each picture, i_gra is set to its number and Form_kr.Timer1 is started; the loop
		' pumps messages until i_gra returns to 0, and then Form_kr.p1.Image is pasted.
		For i = 1 To 3
            i_gra = i
            Form_kr.Timer1.Enabled = True
            Do While i_gra <> 0
                Application.DoEvents()
            Loop
            If i = 1 Then
                lij1 = InStr(1, Form3.R1.Text, "Рисунок 1 - Расчетная схема")
                If lij1 > 0 Then
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetImage(Form_kr.p1.Image)
                    ' InStr is 1-based and SelectionStart 0-based, so lij1 - 2 puts the caret one
                    ' character before the caption; a caption found at 120 puts the caret at 118,
                    ' ahead of its line break.
                    Form3.R1.SelectionStart = lij1 - 2
                    Form3.R1.SelectionLength = 0
                    Form3.R1.Paste()
                End If

            End If
            If i = 2 Then
                lij1 = InStr(1, Form3.R1.Text, "Рисунок 2 - Схема нагрузок по I группе ПС")
                If lij1 > 0 Then
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetImage(Form_kr.p1.Image)
                    Form3.R1.SelectionStart = lij1 - 2
                    Form3.R1.SelectionLength = 0
                    Form3.R1.Paste()
                End If

            End If
            If i = 3 Then
                lij1 = InStr(1, Form3.R1.Text, "Рисунок 3 - Схема нагрузок по II группе ПС")
                If lij1 > 0 Then
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetImage(Form_kr.p1.Image)
                    Form3.R1.SelectionStart = lij1 - 2
                    Form3.R1.SelectionLength = 0
                    Form3.R1.Paste()
                End If
            End If
        Next
        ' Runs after all three pictures are in, because it searches the final text for the table
        ' caption.
        ris_table()
L0:
        ' Shared cleanup, reached normally or after a clipboard error: restores Option1 and
        ' enables only the menu items for this kind of calculation.
        Form_kr.Option1.Checked = bpr
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0
        Form3.m_stena.Enabled = False
		Form3.m_armirovanie.Enabled = False
		Form3.m_raschet_krepi.Enabled = True
		Form3.m_krep.Enabled = True
		Form3.m_kr_jb.Enabled = False
		Form3.m_sv_ndm.Enabled = False
		Form3.m_stal.Enabled = False

		' From here on, save errors go to L3, which always resumes at L1 so the toolbar states are
		' still restored.
		On Error GoTo L3
		Form3.R1.SaveFile(stempdir_ & "sys1" & "$$$" & ".rrr")
		Form3.Show()
		Form3.Activate()
' Restores the Form_kr toolbar states saved at the start and clears the clipboard so the pasted
' images do not stay there.
L1:
		My.Computer.Clipboard.Clear()
        Form_kr.ToolStripButton1.Checked = bbpa1
        Form_kr.ToolStripButton3.Checked = bbpa2
        Form_kr.ToolStripButton4.Checked = bppo
        Form_kr.ToolStripButton5.Checked = bbpaef
        Form_kr.ToolStripButton7.Checked = b1
        On Error GoTo 0
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0

        Exit Sub
L2:
        ' Reports the clipboard error and resumes at L0, so the menus are still set and the report
        ' is still saved and shown.
        i = MsgBox(Err.Description & " Ошибка доступа к буферу обмена.", vbCritical, "Ошибка")
        Resume L0
L3:
		' Error 55 is the VB "file already open" error; the save is abandoned and cleanup
		' continues.
		If Err.Number = 55 Then
			i = MsgBox("Ошибка удаления файла " & stempdir_ & "sys1" & "$$$" & ".rrr. Файл открыт другим приложением.", vbExclamation, "Ошибка")
			Resume L1
		End If
		' Without administrator rights the user may launch Kill_file.exe in the temporary folder
		' with the "runas" verb. It receives the report file name, and 6 is the Yes answer. The
		' save is not retried either way.
		b_admin = IsAdministrator()
		If b_admin = False Then
			i = MsgBox(Err.Description & " Ошибка удаления файла " & stempdir_ & "sys1" & "$$$" & ".rrr. Запустить удаление файла с правами администратора ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Расчет")
			If i = 6 Then

				Dim psi As New System.Diagnostics.ProcessStartInfo With {
				  .FileName = stempdir_ & "Kill_file.exe",
				  .Arguments = "sys1" & "$$$" & ".rrr",
				  .Verb = "runas"}
				System.Diagnostics.Process.Start(psi)

			End If
			Resume L1
		End If

		' Any other save failure, including one met when already running as administrator, is only
		' reported.
		i = MsgBox("Ошибка сохранения отчета.", vbCritical, "Ошибка")
		Resume L1
	End Sub

    ''' <summary>
    ''' Draws the dgv1 grid as a bitmap 600 pixels wide, with a 50-pixel header row and 30-pixel
    ''' data rows. It then pastes the bitmap into Form3.R1 below the table caption.
    ''' </summary>
    Private Sub ris_table()
        Dim h1, h3, h00, i00, j00, x00, x10, y00, y10, w00, w10 As Int16
        Dim bm1 As Bitmap
        Dim g1 As Graphics
        Dim p1 As Pen
        Dim f1, f2 As Font
        Dim tek_str As String

        'Рисунок таблицы расчетов
        w00 = 600
        x00 = dgv1.ColumnCount
        y00 = 30
        w10 = 50
        y10 = dgv1.RowCount 'количество строк
        ' Total height is the header plus one row height per grid row; for example, 5 rows give 50
        ' + 5*30 = 200, so the bitmap is 610 by 210.
        h00 = w10 + y00 * y10
        bm1 = New Bitmap(w00 + 10, h00 + 10)
        g1 = Graphics.FromImage(bm1)
        p1 = New Pen(Color.Black)
        f1 = New Font("Arial", 8, FontStyle.Regular)
        f2 = New Font("Arial", 8, FontStyle.Bold)
        g1.Clear(Color.White)
        p1.Width = 2
        g1.DrawRectangle(p1, 1, 1, w00, h00)
        g1.DrawLine(p1, 0, w10, w00, w10)

        p1.Width = 1
        x10 = 1 + w10
        ' Horizontal rules start below the header and are spaced by the row height; the last row
        ' needs no rule because the outer rectangle closes it.
        For i = 1 To y10 - 1
            x10 = x10 + y00
            g1.DrawLine(p1, 1, x10, w00, x10)
        Next i

        j00 = 1
        ' Vertical rules are spaced by 600/x00; after columns 7 and 8 they move back by 30 % of
        ' that width, and the last rule moves right by the same amount. Int16 rounding happens at
        ' each step.
        For j = 1 To x00 - 1
            j00 = j00 + 600 / x00
            If j = 7 Or j = 8 Then j00 = j00 - 600 / x00 * 0.3
            If j = x00 - 1 Then j00 = j00 + 600 / x00 * 0.3
            g1.DrawLine(p1, j00, 1, j00, h00)
        Next j

        'Таблица расчетов
        x10 = 1
        ' Row 0 draws header texts in bold; rows 1 to y10 draw the cell values of grid rows 0 to
        ' y10-1.
        For i = 0 To y10
            j00 = 1
            For j = 1 To x00
                If i = 0 Then
                    tek_str = dgv1.Columns(j - 1).HeaderText
                Else
                    ' Cells cleared by Button1 hold "" and, like cells never typed into (Nothing),
                    ' print as blanks.
                    tek_str = Convert.ToString(dgv1.Item(j - 1, i - 1).Value)
                End If
                ' Fixed captions replace the grid headers of columns 1 and 7 to 11; a grid with
                ' fewer columns shows only the ones that exist.
                If i = 0 Then 'назначаем заголовок таблицы
                    If j = 1 Then tek_str = "ИГЭ"
                    If j = 7 Then tek_str = "ФI,гр."
                    If j = 8 Then tek_str = "ФII,гр."
                    If j = 9 Then tek_str = " Pp,т/м2"
                    If j = 10 Then tek_str = "  Pa(I),т/м2"
                    If j = 11 Then tek_str = "Pa(II),т/м2"
                End If
                ' The text cells use their own widths: 70 % for columns 7 and 8 and width/0.7 for
                ' the last two. Text positions follow these widths, not the rules drawn above.
                w00 = 600 / x00
                If j = 7 Or j = 8 Then w00 = 600 / x00 * 0.7
                If j >= x00 - 1 Then w00 = 600 / x00 / 0.7
                ' Centres text by taking each character as f1.Size (8) units wide: "ИГЭ" in a
                ' 55-unit cell starting at 1 begins at 1 + 27.5 - 12, about 16. Long texts are
                ' clamped to 1 unit inside the cell's left edge.
                h3 = j00 + w00 / 2 - Len(tek_str) / 2 * f1.Size
                If h3 < j00 + 1 Then h3 = j00 + 1 'центруем строку в ячейке
                If i = 0 Then h1 = x10 + w10 / 2 - f1.Height / 2 'центруем текст по оси Y
                If i <> 0 Then h1 = x10 + y00 / 2 - f1.Height / 2 'центруем текст по оси Y
                If i = 0 Then g1.DrawString(tek_str, f2, Brushes.Black, h3, h1)
                If i <> 0 Then g1.DrawString(tek_str, f1, Brushes.Black, h3, h1)
                j00 = j00 + w00
            Next j
            If i = 0 Then x10 = x10 + w10
            If i <> 0 Then x10 = x10 + y00
        Next i

        'копируем таблицу в буфер обмена
        On Error GoTo L1
        ' The caption is 30 characters long, so i00 + 31 (0-based) lies two characters past its
        ' end, inside the blank lines that follow it.
        i00 = InStr(1, Form3.R1.Text, "Таблица 1 - Результаты расчета")
        If i00 > 0 Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetImage(bm1)
            Form3.R1.SelectionStart = i00 + 31
            Form3.R1.SelectionLength = 0
            Form3.R1.Paste()
        End If

L0:
        Exit Sub
' Reports a clipboard failure; the table is then left out, and txtx carries on with its cleanup.
L1:
        h1 = MsgBox(Err.Description & " Ошибка доступа к буферу обмена.", vbCritical, "Ошибка")
        Resume L0
    End Sub


    ''' <summary>
    ''' stgl_ and stgl1_ behave as a pair of exclusive choices: checking one unchecks the other.
    ''' </summary>
    Public Sub stgl__Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles stgl_.Click
		stgl_.Checked = True
		stgl1_.Checked = False
	End Sub

    Public Sub stgl1__Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles stgl1_.Click
		stgl1_.Checked = True
		stgl_.Checked = False
	End Sub

    ''' <summary>
    ''' m_yn12_, m_yn115_ and m_yn11_ form a group where exactly the clicked item stays checked.
    ''' </summary>
    Public Sub m_yn12__Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles m_yn12_.Click
		m_yn12_.Checked = True
		m_yn115_.Checked = False
		m_yn11_.Checked = False
	End Sub

    Public Sub m_yn115__Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles m_yn115_.Click
		m_yn115_.Checked = True
		m_yn12_.Checked = False
		m_yn11_.Checked = False
	End Sub

    Public Sub m_yn11__Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles m_yn11_.Click
		m_yn11_.Checked = True
		m_yn115_.Checked = False
		m_yn12_.Checked = False
	End Sub

    Private Sub m_bok_sp_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub m_bok_pos_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub lin2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub lin1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub m_yn12__Click_1(sender As Object, e As EventArgs) Handles m_yn12_.Click

    End Sub

    ''' <summary>
    ''' _sem1 to _sem4 form a four-way exclusive group; each handler sets all four states
    ''' explicitly.
    ''' </summary>
    Private Sub _sem1_Click(sender As Object, e As EventArgs) Handles _sem1.Click
		_sem1.Checked = True
		_sem2.Checked = False
		_sem3.Checked = False
		_sem4.Checked = False
	End Sub

    Private Sub _sem2_Click(sender As Object, e As EventArgs) Handles _sem2.Click
		_sem1.Checked = False
		_sem2.Checked = True
		_sem3.Checked = False
		_sem4.Checked = False
	End Sub

    Private Sub _sem3_Click(sender As Object, e As EventArgs) Handles _sem3.Click
		_sem1.Checked = False
		_sem2.Checked = False
		_sem3.Checked = True
		_sem4.Checked = False
	End Sub

    Private Sub _sem4_Click(sender As Object, e As EventArgs) Handles _sem4.Click
		_sem1.Checked = False
		_sem2.Checked = False
		_sem3.Checked = False
		_sem4.Checked = True
	End Sub

    Private Sub m_tr_Click(sender As Object, e As EventArgs) Handles m_tr.Click

    End Sub

    ''' <summary>
    ''' Fills the load width (Text21, mm) and the load field (_t1_6) from the selected preset.
    ''' Indexes 0 to 3 lock both fields, and index 4 unlocks and clears them for manual input.
    ''' </summary>
    Private Sub Combo3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Combo3.SelectedIndexChanged
		If IsInitializing = False Then Exit Sub
		' Does nothing while any VB file number is open, since FreeFile then returns more than 1,
		' or once after bcmb3 was set.
		If FreeFile() > 1 Or bcmb3 Then
			bcmb3 = False
			Exit Sub
		End If
		' With a sloped backfill (Check3), only the manual load option 4 is used, whatever was
		' picked.
		If Check3.Checked = True Then Combo3.SelectedIndex = 4
		If Combo3.SelectedIndex = 0 Then
			Text21.ReadOnly = True
			_t1_6.ReadOnly = True
			Text21.Text = "2700"
			_t1_6.Text = "8.94"
		End If
		If Combo3.SelectedIndex = 1 Then
			Text21.ReadOnly = True
			_t1_6.ReadOnly = True
			Text21.Text = "2500"
			Dim S_Res_Kdn As String
            S_Res_Kdn = InputBox("Задайте значение коэффициента К. Согласно пособия по проектированию подпорных стен К=11 для основных магистральных дорог, К=8 для внутренних хозяйственных дорог", _
                                                       "Коэффициент К", "", -1, -1)
			' Cancelling or entering nothing leaves the width at 2500 and both fields locked, with
			' the previous load text kept.
			If S_Res_Kdn = "" Then Exit Sub
			Dim LstCache As Int16
			' Val accepts only a dot as decimal separator, so a comma is replaced before parsing.
			' It is replaced again after Format, which may write a comma under the current
			' culture; for example, "11,5" gives fkk_ = 11.5 and the text "АК K=11.5".
			LstCache = InStr(1, S_Res_Kdn, ",", CompareMethod.Text)
			If LstCache > 0 Then S_Res_Kdn = Strings.Left(S_Res_Kdn, LstCache - 1) & "." & Strings.Right(S_Res_Kdn, Len(S_Res_Kdn) - LstCache)
			S_Res_Kdn = Format(Val(S_Res_Kdn), "0.0##")
			LstCache = InStr(1, S_Res_Kdn, ",", CompareMethod.Text)
			If LstCache > 0 Then S_Res_Kdn = Strings.Left(S_Res_Kdn, LstCache - 1) & "." & Strings.Right(S_Res_Kdn, Len(S_Res_Kdn) - LstCache)
			fkk_ = Val(S_Res_Kdn)
            _t1_6.Text = "АК" & " K=" & S_Res_Kdn
            ' Replacing Items(1) may raise SelectedIndexChanged again (Windows does, Mono does
            ' not), and bcmb3 makes that nested call exit without asking for K a second time; it is
            ' cleared after it either way.
            bcmb3 = True
            Combo3.Items(1) = _t1_6.Text
            bcmb3 = False

		End If
		If Combo3.SelectedIndex = 2 Then
			Text21.ReadOnly = True
			_t1_6.ReadOnly = True
			Text21.Text = "3500"
			_t1_6.Text = "НК-80"
		End If
		If Combo3.SelectedIndex = 3 Then
			Text21.ReadOnly = True
			_t1_6.ReadOnly = True
			Text21.Text = "3300"
			_t1_6.Text = "НГ-60"
		End If

		If Combo3.SelectedIndex = 4 Then
			Text21.ReadOnly = False
			_t1_6.ReadOnly = False
			Text21.Text = ""
			_t1_6.Text = ""
		End If
	End Sub

    Private Sub Command11_Click(sender As Object, e As EventArgs) Handles Command11.Click
        MsgBox("Уровень УГВ должен находиться на границе слоев. Объемный вес грунтовых элментов ниже УГВ следует задвать с учетом взвешивающего действия воды.", _
                              MsgBoxStyle.Exclamation, "Уровень УГВ")
    End Sub

    Private Sub t1_10_TextChanged(sender As Object, e As EventArgs) Handles t1_10.TextChanged
        ' While Form1.kl is visible, the count is capped at 2, and Form1.Timer3 is started each
        ' time the cap applies.
        If Val(t1_10.Text) > 2 And Form1.kl.Visible = True Then
            t1_10.Text = Str(2)
            Form1.Timer3.Enabled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If Val(TextBox1.Text) > 2 And Form1.kl.Visible = True Then
            TextBox1.Text = Str(2)
            Form1.Timer3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears every cell to "" but keeps the rows, so the row count in t1_10 is unchanged.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim h1 As Int16
        If dgv1.RowCount = 0 Then
            MsgBox("Таблица пустая.", MsgBoxStyle.Exclamation, "Таблица") : Exit Sub
        End If
        h1 = MsgBox("Очистить таблицу ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Таблица")
        If h1 = vbNo Then Exit Sub
        For j As Int16 = 0 To dgv1.ColumnCount - 1
            For i As Int16 = 0 To dgv1.RowCount - 1
                dgv1.Item(j, i).Value = ""
            Next i
        Next j
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim h1 As Int16
        If dgv1.RowCount = 0 Then
            MsgBox("Таблица пустая.", MsgBoxStyle.Exclamation, "Таблица") : Exit Sub
        End If
        ' The condition holds for every valid current row; the user still confirms before the row
        ' is removed.
        If dgv1.CurrentRow.Index = 0 Or dgv1.CurrentRow.Index <= dgv1.RowCount - 1 Then
            h1 = MsgBox("Удалить текущую строку ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Таблица")
            If h1 = vbNo Then Exit Sub
            dgv1.Rows.Remove(dgv1.CurrentRow)
            ' Writing the new count to t1_10 runs t1_10_TextChanged, which may cap it at 2.
            t1_10.Text = Format(dgv1.RowCount, "0")
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim h1 As Int16
        If dgv1.RowCount = 0 Then
            MsgBox("Таблица пустая.", MsgBoxStyle.Exclamation, "Таблица") : Exit Sub
        End If
        If dgv1.CurrentRow.Index = 0 Or dgv1.CurrentRow.Index <= dgv1.RowCount - 1 Then
            h1 = MsgBox("Вставить новую строку ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Таблица")
            If h1 = vbNo Then Exit Sub
            ' The new row is inserted above the current one and the count in t1_10 is refreshed.
            dgv1.Rows.Insert(dgv1.CurrentRow.Index, 1)
            t1_10.Text = Format(dgv1.RowCount, "0")
        End If
    End Sub

    Private Sub Command14_Click(sender As Object, e As EventArgs) Handles Command14.Click
        ' The embedment results must exist (ihz_public > 0) before Form_kr is opened.
        If ihz_public <= 0 Then
            MsgBox("Не выполнен расчет заделки.", vbExclamation, "Таблица") : Exit Sub
        End If
        Form_kr.Show()
        Form_kr.Activate()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Shows the given-depth input (TextBox3) or the computed minimum depth (TextBox5); txtx
        ' uses the same CheckBox1 state to choose which line to report.
        If CheckBox1.Checked = True Then
            Label7.Visible = True
            TextBox3.Visible = True
            Label9.Visible = False
            TextBox5.Visible = False
        Else
            Label7.Visible = False
            TextBox3.Visible = False
            Label9.Visible = True
            TextBox5.Visible = True
        End If
    End Sub

    Private Sub m_udel_Click(sender As Object, e As EventArgs) Handles m_udel.Click
        ' Plain on/off toggle of the menu check mark; no other state depends on it here.
        If m_udel.Checked = True Then
            m_udel.Checked = False
            Exit Sub
        Else
            m_udel.Checked = True
        End If
    End Sub

    Private Sub Frame1_Enter(sender As Object, e As EventArgs) Handles Frame1.Enter

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        MsgBox("Геотехническую категорию подпорного сооружения следует устанавливать в соответствии с таблицей 4.1 СП 22.13330.2016.",
                    MsgBoxStyle.Information, "Геотехническая категория")
    End Sub
End Class
