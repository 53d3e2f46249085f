' Reads results that an external calculation module writes to a file, shows each ratio in a
' colored box, and loads a pipe or sheet-pile catalogue into a grid. Timer1 polls the result file
' in stempdir_, parses its fields in a fixed order, and then fills the Text8, Text23 and Text24
' boxes. Menu items ask the user for crack-width limits and a load factor and store each value at
' the start of their own caption. Button6 picks a catalogue table from the global ifr and fills
' DBGrid2 from data.mdb; Button7 calls it for a fixed choice and skips the picker. The itm/itmz
' and b_ch/b_ifr flags coordinate these handlers.
Partial Public Class grunt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' itm counts timer ticks since the last result or timeout. itmz is 1 while a tick is running,
    ''' so a tick that fires during a message box or file read returns at once.
    ''' </summary>
    Dim itm, itmz As Short
    ''' <summary>
    ''' b_ch is True while Check2 copies its state into CheckBox2. b_ifr is True while Button7
    ''' drives Button6, which makes Button6 skip the Form10 picker.
    ''' </summary>
    Dim b_ch, b_ifr As Boolean

    Private Sub m_shirina_nepr_Click(sender As Object, e As EventArgs) Handles m_shirina_nepr.Click

        Dim s As String, k As Short
        s = InputBox("Введите значение МАХ допустимой ширины непродолжительного раскрытия трещины, мм", "Трещины", "")
        ' Val reads only a dot as the decimal point, so the first comma becomes a dot. For
        ' example, "0,35" becomes "0.35".
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        ' Format writes the current culture's separator, which may be a comma again, so the
        ' replacement runs a second time. The caption must keep a dot so that later Val calls on
        ' the caption can read it.
        s = Format(Val(s), "0.0#")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)

        ' Empty, cancelled or non-numeric input gives 0, which leaves the caption unchanged.
        If s = "" Or Val(s) = 0 Then Exit Sub

        ' The number comes first in the caption, so Val(Text) can read it back and stops at the
        ' first space.
        Me.m_shirina_nepr.Text = s & " (мм) - Допустимая ширина непродолжительного раскрытия"

    End Sub

    Private Sub m_shirina_prod_Click(sender As Object, e As EventArgs) Handles m_shirina_prod.Click

        Dim s As String, k As Short
        s = InputBox("Введите значение МАХ допустимой ширины продолжительного раскрытия трещины, мм", "Трещины", "")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        s = Format(Val(s), "0.0#")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)

        If s = "" Or Val(s) = 0 Then Exit Sub

        Me.m_shirina_prod.Text = s & " (мм) - Допустимая ширина продолжительного раскрытия"

    End Sub

    Private Sub m_kf_nagr_Click(sender As Object, e As EventArgs) Handles m_kf_nagr.Click

        Dim s As String, k As Short

        s = InputBox("Введите значение коэффициента привидения расчетных нагрузок к нормативным (>=1)", "Трещины", "")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)
        ' Up to seven decimals are kept, because a factor such as 1.15 needs more precision than a
        ' width does.
        s = Format(Val(s), "0.0######")
        k = InStr(1, s, ",", CompareMethod.Text)
        If k > 0 Then s = Strings.Left(s, k - 1) & "." & Strings.Right(s, Len(s) - k)

        ' A value below 1 is rejected. A value above 1.4 is still stored, and the user only gets a
        ' warning.
        If s = "" Or Val(s) < 1 Then Exit Sub

        Me.m_kf_nagr.Text = s & " - Коэффициент привидения расчетных нагрузок к нормативным"

        If Val(Me.m_kf_nagr.Text) > 1.4 Then MsgBox("Внимание! Вы задали очень большой коэффициент! Обычно он имеет значение от 1 до 1.4", MsgBoxStyle.Exclamation, "Коэффициент")

    End Sub

    ''' <summary>
    ''' Polls for the module's answer. The fields of 1.rmo are read strictly in sequence, so adding
    ''' or moving a field in the file shifts every later variable.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If itmz = 1 Then Exit Sub
        itmz = 1

        Dim s, sd, rs, ras, sm, skp, s1, ps As String, nl As Long, e1, q1, rs1, rs2, q2, sz, k3 As Single
        Dim k1, k2 As Short, bp, k, kz, ifkp As Short
        s = "" : sm = "" : ras = "" : rs = "" : s1 = ""
        itm = itm + 1

        ' Thirty ticks without a readable result count as a timeout. The timer stops and the form
        ' is re-enabled.
        If itm = 30 Then

            k = MsgBox("Не получен ответ от расчетного модуля !", MsgBoxStyle.Exclamation, "Расчет армирования")

            itmz = 0 : Timer1.Enabled = False : itm = 0 : Me.Enabled = True

            Exit Sub

        End If

        k3 = CStr(0) : bp = 0

        Me._Text8_1.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

        Me._Text8_0.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

        Me._Text8_3.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

        Me._Text8_2.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

        Me.Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

        Me.Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)

        ' Every result box is reset to "---" first, so any box whose check box is off, or whose
        ' value is not set below, shows no old result.
        Me._Text8_1.Text = "---" : Me._Text8_0.Text = "---"

        Me._Text8_3.Text = "---" : Me._Text8_2.Text = "---"

        Me.Text24.Text = "---" : Me.Text23.Text = "---"

        ' Any read error, including a missing file, jumps to label 6 with the timer still running.
        ' The next tick then tries again.
        On Error GoTo 6

        nl = FileLen(stempdir_ & "1.rmo")

        ' An empty file means the module has not finished writing yet. Clearing itmz lets the next
        ' tick retry.
        If nl = 0 Then itmz = 0 : Exit Sub

        ' The fields are read from a copy, so the open handle is on 2.rmo rather than on 1.rmo.
        FileCopy(stempdir_ & "1.rmo", stempdir_ & "2.rmo")

        FileOpen(1, stempdir_ & "2.rmo", OpenMode.Input)

        Input(1, rs)

        ' The first field enables or disables the m_sv_ndm menu item on Form3.
        If LCase(rs) = "#true#" Then

            Form3.m_sv_ndm.Enabled = True

        Else
            Form3.m_sv_ndm.Enabled = False

        End If

        Input(1, rs) : Input(1, rs) : Input(1, rs)

        Input(1, rs) : Input(1, s) : Input(1, sd)

        ' The marker "!" makes q1 -1, which later shows as "As:!" in red.
        If sd = "!" Then q1 = -1

        Input(1, ras) : Input(1, k1) : Input(1, k2) : Input(1, rs)

        ' A field that starts with "-" leaves q2 at 0. Otherwise a three-character prefix is
        ' removed, so a field like "ab 0,85" yields 0.85.
        If Strings.Left(rs, 1) <> "-" Then

            rs = Strings.Right(rs, Len(rs) - 3)

            kz = InStr(1, rs, ",", CompareMethod.Text) : If kz > 0 Then rs = Strings.Left(rs, kz - 1) & "." & Strings.Right(rs, Len(rs) - kz)

            q2 = Val(rs)

        End If

        Input(1, rs)

        If Strings.Left(rs, 1) <> "-" Then

            rs = Strings.Right(rs, Len(rs) - 3)

            kz = InStr(1, rs, ",", CompareMethod.Text) : If kz > 0 Then rs = Strings.Left(rs, kz - 1) & "." & Strings.Right(rs, Len(rs) - kz)

            sz = Val(rs)

        End If

        Input(1, rs)

        ' The crack fields have a five-character prefix. The field is skipped if it starts with
        ' "-" or contains "М < Mcrc" after its first character. If the field contains "Rs,ser <
        ' Gs", the ratio becomes -1, which is shown later as "Gs!". The first crack field goes to
        ' rs2 (long-term), and the next one goes to rs1.
        If Strings.Left(rs, 1) <> "-" And InStr(1, rs, "М < Mcrc") <= 1 Then

            k = InStr(1, rs, "Rs,ser < Gs")

            If k >= 1 Then rs2 = -1

            rs = Strings.Right(rs, Len(rs) - 5)

            kz = InStr(1, rs, ",", CompareMethod.Text) : If kz > 0 Then rs = Strings.Left(rs, kz - 1) & "." & Strings.Right(rs, Len(rs) - kz)

            If k < 1 Then rs2 = Val(rs)

        End If

        Input(1, rs)

        If Strings.Left(rs, 1) <> "-" And InStr(1, rs, "М < Mcrc") <= 1 Then

            rs = Strings.Right(rs, Len(rs) - 5)

            k = InStr(1, rs, "Rs,ser < Gs")
            If k >= 1 Then rs1 = -1

            kz = InStr(1, rs, ",", CompareMethod.Text) : If kz > 0 Then rs = Strings.Left(rs, kz - 1) & "." & Strings.Right(rs, Len(rs) - kz)

            If k < 1 Then rs1 = Val(rs)

        End If

        Input(1, rs)

        kz = InStr(1, rs, ",", CompareMethod.Text) : If kz > 0 Then rs = Strings.Left(rs, kz - 1) & "." & Strings.Right(rs, Len(rs) - kz)

        ' When the moment ratio is outside 0 to 1, As is taken as sd divided by ras. For example,
        ' 6 / 4 gives q1 = 1.5, shown in red. sd is then marked "!", so the division happens only
        ' once. Otherwise q1 stays 0 and the As box keeps "---".
        If Val(rs) < 0 Or Val(rs) > 1 Then

            If q1 >= 0 And Val(ras) <> 0 And sd <> "!" Then q1 = Val(sd) / Val(ras)

            sd = "!"

        End If

        e1 = Val(rs) : Input(1, ifkp)

        ' If k3 is -1, Qa is not rescaled or printed as a number. bp is compared with the bar
        ' count entered in _Text1_0.
        Input(1, skp) : Input(1, ps) : Input(1, k3)

        Input(1, bp)

567:    FileClose(1)

        ' Stopping the timer marks success. The shared code at label 6 then runs the display part
        ' only on this path.
        Timer1.Enabled = False
        itm = 0
        Me.Enabled = True

6:      itmz = 0
        FileClose(1)
        ' After a failed read the timer still runs: the next tick reads again, and nothing is shown.
        If Timer1.Enabled Then Exit Sub

        ' Each ratio uses three bands: 0.9 or less gets one color, above 0.9 up to 1 gets another,
        ' and above 1 or below 0 gets red.
        Me._Text8_1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)

        If e1 <= 0.9 Then Me._Text8_1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)

        If e1 > 1 Or e1 < 0 Then Me._Text8_1.BackColor = Color.Red

        If e1 >= 0 Then Me._Text8_1.Text = "M:" & Format(e1, "0.0###")

        If e1 < 0 Then Me._Text8_1.Text = "M:!"

        If q1 <> 0 Then

            Me._Text8_0.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)

            If q1 <= 0.9 Then Me._Text8_0.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)

            If q1 > 1 Or q1 < 0 Then Me._Text8_0.BackColor = Color.Red

            If q1 >= 0 Then Me._Text8_0.Text = "As:" & Format(q1, "0.0#")

            If q1 < 0 Then Me._Text8_0.Text = "As:!"

        End If

        If Me.Check4.CheckState = 1 Then  ' Qb

            Me._Text8_3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)

            If q2 <= 0.9 Then Me._Text8_3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)

            If q2 > 1 Then Me._Text8_3.BackColor = Color.Red

            Me._Text8_3.Text = "Qb:" & Format(q2, "0.0###")

            ' Qa is scaled by required bars over given bars. For example, sz 0.6 with bp 4 and
            ' _Text1_0 equal to 3 gives 0.8.
            If Val(Me._Text1_0.Text) > 0 And k3 <> -1 Then sz = sz * bp / Val(Me._Text1_0.Text)

            Me._Text8_2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)

            If sz <= 0.9 Then Me._Text8_2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)

            ' And binds tighter than Or here: the box turns red if sz > 1, or if k3 = -1 and the
            ' Qb box is red. If k3 = -1 and Qb is not red, the text stays "---".
            If sz > 1 Or k3 = -1 And System.Drawing.ColorTranslator.ToOle(Me._Text8_3.BackColor) = System.Drawing.ColorTranslator.ToOle(Color.Red) Then Me._Text8_2.BackColor = Color.Red

            If k3 <> -1 Then Me._Text8_2.Text = "Qa:" & Format(sz, "0.0###")

            If k3 = -1 And System.Drawing.ColorTranslator.ToOle(Me._Text8_3.BackColor) = System.Drawing.ColorTranslator.ToOle(Color.Red) Then Me._Text8_2.Text = "Qa:!"

        End If

        If Me.CheckBox3.CheckState = 1 Then

            Me.Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)

            If rs1 <= 0.9 Then Me.Text24.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)

            If rs1 > 1 Or rs1 < 0 Then Me.Text24.BackColor = Color.Red

            If rs1 >= 0 Then Me.Text24.Text = "Acrc:" & Format(rs1, "0.0###") & " (непродолж.)"

            If rs1 < 0 Then Me.Text24.Text = "Acrc:Gs! (непродолж.)"

            Me.Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)

            If rs2 <= 0.9 Then Me.Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF80)

            If rs2 > 1 Or rs2 < 0 Then Me.Text23.BackColor = Color.Red

            If rs2 >= 0 Then Me.Text23.Text = "Acrc:" & Format(rs2, "0.0###") & " (продолж.)"

            If rs2 < 0 Then Me.Text23.Text = "Acrc:Gs! (продолж.)"

        End If

        ' The warning appears when the module needs more transverse bars (bp) than the user gave,
        ' and only if a positive count was entered.
        If bp > Val(Me._Text1_0.Text) And Val(Me._Text1_0.Text) > 0 Then

            Dim fg As Short
            fg = MsgBox("Количество заданных поперечных стержненй в сечении меньше требуемого!", MsgBoxStyle.Exclamation, "Армирование сваи")
        End If

        ' With Check2 ticked, a finished run switches Form3's menu items to one fixed state and
        ' brings Form3 to the front.
        If Check2.Checked = True Then
            Form3.m_stena.Enabled = False
            Form3.m_armirovanie.Enabled = False
            Form3.m_raschet_krepi.Enabled = True
            Form3.m_krep.Enabled = False
            Form3.m_kr_jb.Enabled = True
            Form3.m_sv_ndm.Enabled = True
            Form3.m_stal.Enabled = False

            Form3.Show()
            Form3.Activate()
        End If
    End Sub

    Private Sub grunt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        itm = 0 : itmz = 0

    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' When the user changes CheckBox2 directly, Check2 is always cleared. If Check2 was
        ' ticked, its handler then copies False back, so both end unticked. If Check2 was already
        ' clear, CheckBox2 keeps the user's choice.
        If Me.CheckBox2.Checked = True And b_ch = False Then Me.Check2.Checked = False
        If Me.CheckBox2.Checked = False And b_ch = False Then Me.Check2.Checked = False
    End Sub

    Private Sub Check2_CheckedChanged(sender As Object, e As EventArgs) Handles Check2.CheckedChanged
        ' The b_ch guard stops CheckBox2's handler from clearing Check2 while this copy is in
        ' progress.
        If b_ch = True Then Exit Sub
        b_ch = True
        Me.CheckBox2.Checked = Me.Check2.Checked
        b_ch = False
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged

        If Me.CheckBox4.Checked = True Then

            Me.Label3.Visible = True
            Me.TextBox2.Visible = True
            Me.Command11.Visible = True
        Else
            Me.Label3.Visible = False
            Me.TextBox2.Visible = False
            Me.Command11.Visible = False
        End If

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim dt As New DataTable
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & My.Application.Info.DirectoryPath & "\data.mdb")

        ' Only indices 1, 2 and 4 get titles. The rest are set to empty strings.
        sifr(0) = "" : sifr(1) = "Трубы стальные электросварные прямошовные ГОСТ 10704-91" : sifr(2) = "Трубы стальные электросварные со спиральным швом ГОСТ 8696-74"
        sifr(3) = "" : sifr(4) = "Трубы стальные бесшовные горячедеформированные  ГОСТ 8732-78" : sifr(5) = ""
        sifr(6) = ""

        ' The form stays disabled, with messages still processed, until something re-enables it.
        ' Only after that are ifr and ifr_row read.
        If b_ifr = False Then
            Me.Enabled = False
            ifr_row = 0
            Form10.Show()

            While Me.Enabled = False : Application.DoEvents() : End While

            Me.DBGrid2.Visible = True : Me.Label17.Visible = True
            Me.TextBox10.Visible = True : Me.Button8.Enabled = True : Me.CheckBox6.Visible = True

        End If

        ' Any ifr value other than 1, 2, 4, 100 or 200 keeps the previous data2_RecordSource.
        If ifr = 1 Then  ' тр. ст. эл. св. пр.
            Me.GroupBox7.Text = "Трубы стальные электросварные прямошовные ГОСТ 10704-91"
            data2_RecordSource = "select [Наружный диаметр, мм], [Cтенка, мм], [Масса 1м, кг] from трубы order by index"

        End If

        If ifr = 2 Then
            Me.GroupBox7.Text = "Трубы стальные электросварные со спиральным швом ГОСТ 8696-74"
            data2_RecordSource = "[трубы спираль]"
        End If

        If ifr = 4 Then ' тр. б/ш.
            Me.GroupBox7.Text = "Трубы стальные бесшовные горячедеформированные  ГОСТ 8732-78"
            data2_RecordSource = "[трубы бесшовные]"

        End If

        If ifr = 100 Then  ' шпунт корытного типа
            Me.GroupBox7.Text = "Шпунт корытного типа" : data2_RecordSource = "шпунт"
            Me.DBGrid2.Visible = True
        End If

        If ifr = 200 Then ' трубошпунт
            Me.GroupBox7.Text = "ШПУНТ ТРУБЧАТЫЙ СВАРНОЙ по ГОСТ Р 52664-2010" : data2_RecordSource = "трубошпунт"
            Me.DBGrid2.Visible = True
        End If

        dt.Clear()
        ' A record source that starts with "select" is run as written. Any other source is treated
        ' as a table name and wrapped in SELECT * FROM.
        If LCase(Strings.Left(data2_RecordSource, 6)) = "select" Then cmd = New OleDb.OleDbCommand(data2_RecordSource, con)

        If LCase(Strings.Left(data2_RecordSource, 6)) <> "select" Then cmd = New OleDb.OleDbCommand("SELECT * FROM " & data2_RecordSource, con)

        con.Open()

        Dim da As New OleDb.OleDbDataAdapter(cmd)
        da.Fill(dt)

        On Error GoTo 0
        Me.DBGrid2.DataSource = dt
        con.Close()


        Dim k As Short
        ' Sorting is turned off, so row indexes in the grid stay in query order, which is what
        ' ifr_row relies on.
        For k = 0 To Me.DBGrid2.Columns.Count - 1
            Me.DBGrid2.Columns.Item(k).SortMode = DataGridViewColumnSortMode.NotSortable
        Next


        ' The previous row is selected again only if it exists in the newly loaded table.
        If ifr_row <= Me.DBGrid2.RowCount - 1 And ifr_row >= 0 Then Me.DBGrid2.CurrentCell = Me.DBGrid2(0, ifr_row)

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        ' ifr 100 is the trough sheet-pile table. Label17, TextBox10 and CheckBox6 stay hidden
        ' because Button6 skips the block that would show them.
        ifr = 100
        Me.Label17.Visible = False
        Me.TextBox10.Visible = False
        Me.Button8.Enabled = True
        Me.CheckBox6.Visible = False

        ' b_ifr makes Button6 skip the Form10 picker and its wait loop. It is cleared again after
        ' the call.
        b_ifr = True : ifr_row = 0
        Call Button6_Click(Button6, New System.EventArgs) ' после ввода вручную сразу делаем шпунт
        b_ifr = False
    End Sub
End Class
