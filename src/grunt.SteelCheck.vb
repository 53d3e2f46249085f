' Checks or selects a steel section for a flexible retaining wall. In check mode (RadioButton6) it
' tests the selected row of DBGrid2. In selection mode (RadioButton7) it walks the rows in grid
' order and stops at the first one whose ratios all stay at or below 1. The handler first runs the
' wall analysis through Command3_Click with b_st raised and stops if b_kr comes back set; it then
' uses Nmspr and Nqspr, which the report labels as moment and force per metre of wall. Each row is
' read either as a sheet-pile profile (ifr = 100, data from grid columns and per-row constants) or
' as a tube (diameter and wall thickness parsed from the grid), Ry is chosen by grade and
' thickness, and bending, shear and, for profiles, combined-stress ratios are computed. The ratios
' go to coloured text boxes, and when CheckBox5 is ticked the text report built in t2 is copied
' into Form3.R1, saved to a temporary file and shown.
Partial Public Class grunt
    Inherits Form

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Check mode needs a selected grid row; selection mode ignores the selection because it
        ' scans every row itself.
        If RadioButton6.Checked = True And (DBGrid2.CurrentCell.RowIndex < 0 Or DBGrid2.CurrentCell.RowIndex > DBGrid2.Rows.Count - 1) Then
            MsgBox("Выберите в таблице нужный элемент.", MsgBoxStyle.Exclamation, "Расчет сечения")
            Exit Sub
        End If
        If ComboBox1.SelectedIndex < 0 Then
            MsgBox("Выберите марку стали.", MsgBoxStyle.Exclamation, "Расчет сечения")
            Exit Sub
        End If
        ' Selection mode with a tabulated grade (index 0 to 3) unchecks CheckBox5, so the scan
        ' writes no report. With the custom grade (index 4) the box is left as is and t2 is
        ' rebuilt from scratch on every computed row, so the report ends up describing the last
        ' row reached.
        If RadioButton7.Checked = True And ComboBox1.SelectedIndex < 4 And ifr <> 100 Then
            MsgBox("Подбор сечения будет произведен для толщин элементов, соответствующих выбранной марки стали. Шаг трубы принимется равным диаметру трубы.", MsgBoxStyle.Exclamation, "Расчет сечения")
            CheckBox5.Checked = False
        End If
        If RadioButton7.Checked = True And ComboBox1.SelectedIndex < 4 And ifr = 100 Then
            MsgBox("Подбор сечения будет произведен для толщин элементов, соответствующих выбранной марки стали.", MsgBoxStyle.Exclamation, "Расчет сечения")
            CheckBox5.Checked = False
        End If
        If Val(TextBox16.Text) <= 0 Then
            MsgBox("Не задано значение коэффициента надежности по материалу Ym.", MsgBoxStyle.Exclamation, "Расчет сечения")
            Exit Sub
        End If
        If Val(TextBox13.Text) <= 0 Then
            MsgBox("Не задано значение коэффициента условий работы Yc.", MsgBoxStyle.Exclamation, "Расчет сечения")
            Exit Sub
        End If
        ' Index 4 is the user-defined grade: Ry and Rs are later taken straight from TextBox14 and
        ' TextBox15 instead of the thickness tables.
        If ComboBox1.SelectedIndex = 4 Then
            If Val(TextBox14.Text) <= 0 Then
                MsgBox("Не задано значение расчетное сопротивление Ry.", MsgBoxStyle.Exclamation, "Расчет сечения")
                Exit Sub
            End If
            If Val(TextBox15.Text) <= 0 Then
                MsgBox("Не задано значение расчетное сопротивление Rs.", MsgBoxStyle.Exclamation, "Расчет сечения")
                Exit Sub
            End If
        End If
        ' A pitch entered in TextBox10 (mm) may not be smaller than the tube diameter in column 0;
        ' with CheckBox6 ticked the pitch is later set equal to the diameter, so the check is
        ' skipped.
        If RadioButton6.Checked = True And CheckBox6.Checked = False Then
            If Val(TextBox10.Text) < Val(DBGrid2.Item(0, DBGrid2.CurrentCell.RowIndex).Value.ToString) And ifr <> 100 Then
                MsgBox("Шаг элемента не менее диаметра трубы!", MsgBoxStyle.Exclamation, "Расчет сечения")
                Exit Sub
            End If
        End If
        Dim i As Short
        Dim r1, d, expl As Single
        ' Results are reset to "---" on the neutral background of TextBox5, so a run that stops
        ' early leaves no stale ratios on screen.
        TextBox12.Text = "---"
        TextBox12.BackColor = TextBox5.BackColor
        TextBox11.Text = "---"
        TextBox11.BackColor = TextBox5.BackColor
        TextBox17.Text = "---"
        TextBox17.BackColor = TextBox5.BackColor

        b_kr = False   'настраиваем глобальную переменную
        b_st = True    'настраиваем глобальную переменную

        Command3_Click(Command3, New EventArgs()) 'вызываем выполнение расчета ПРГ стен

        b_st = False   'настраиваем глобальную переменную

        ' The strength checks use the moment and shear from that analysis, so a set b_kr ends the
        ' handler before any section is checked.
        If b_kr Then
            Exit Sub
        End If

        ' During the scan the result boxes and their labels are hidden, and pb1 counts rows from 0
        ' to the last row index.
        If RadioButton7.Checked = True Then
            TextBox11.Visible = False
            TextBox11.Refresh()
            TextBox12.Visible = False
            TextBox11.Refresh()

            Label18.Visible = False
            Label18.Refresh()

            TextBox17.Visible = False
            TextBox17.Refresh()
            Label27.Visible = False
            Label27.Refresh()

            Label19.Text = "0 %"
            pb1.Minimum = 0
            pb1.Value = 0
            pb1.Maximum = DBGrid2.Rows.Count - 1
            pb1.Visible = True
            pb1.Refresh()

        End If

        ' Check mode makes a single pass: i is replaced by the selected row index and the pass
        ' always ends in Exit For. Selection mode skips rows whose thickness lies outside the
        ' grade range by jumping to label 5, and stops at the first row whose ratios are all at
        ' most 1.
        For i = 0 To DBGrid2.Rows.Count - 1
            If RadioButton7.Checked = True Then
                pb1.Value = i
                ' DoEvents lets the progress bar repaint and the form respond during a long scan.
                Application.DoEvents()
                pb1.Refresh()
                ' The sheet-pile constants below are keyed on the current row, so it follows i.
                DBGrid2.CurrentCell = DBGrid2(0, i)
            End If
            If RadioButton6.Checked = True Then
                i = DBGrid2.CurrentCell.RowIndex
            End If

            Dim kof_f As Single

            If CheckBox5.Checked = True Then
                t2.Text = "{Расчет стального сечения гибкого подпорного сооружения согласно требований СП16.13330.2017 " + Chr(34) + "СТАЛЬНЫЕ КОНСТРУКЦИИ" + Chr(34) + "}" + s13 + s13
                t2.Text = t2.Text + "Исходные данные:" + s13
                If m_yn12_.Checked = True Then t2.Text = t2.Text + m_yn12_.Text + s13
                If m_yn115_.Checked = True Then t2.Text = t2.Text + m_yn115_.Text + s13
                If m_yn11_.Checked = True Then t2.Text = t2.Text + m_yn11_.Text + s13
            End If

            ' kof_f is the Yn factor that multiplies every ratio below, set by whichever of the
            ' three options is checked.
            If m_yn12_.Checked = True Then kof_f = 1.1
            If m_yn115_.Checked = True Then kof_f = 1
            If m_yn11_.Checked = True Then kof_f = 0.8

            Dim r2, r3, rv As Single
            Dim W As Single
            ' For a profile the section modulus per metre of wall comes from column 4 in cm3;
            ' dividing by 1e6 gives m3.
            If ifr = 100 Then
                W = Val(DBGrid2.Item(4, i).Value.ToString) / 1000000

                If CheckBox5.Checked = True Then
                    t2.Text = t2.Text + "Сечение: " + DBGrid2.Item(0, i).Value.ToString + " по " + DBGrid2.Item(1, i).Value.ToString + s13
                End If
            Else
                ' For tubes r1 is the wall thickness in mm and d the outer diameter in m. With ifr
                ' = 200 both come from column 0 alone: the thickness from its last two characters
                ' and the diameter from everything after its first four characters, Val reading
                ' the leading number of each.
                If ifr <> 200 Then
                    r1 = Val(DBGrid2.Item(1, i).Value.ToString)
                End If
                If ifr = 200 Then
                    r1 = Val(Microsoft.VisualBasic.Right(DBGrid2.Item(0, i).Value.ToString, 2))
                End If

                If ifr <> 200 Then
                    d = Val(DBGrid2.Item(0, i).Value.ToString) / 1000
                End If
                If ifr = 200 Then
                    d = Val(Microsoft.VisualBasic.Right(DBGrid2.Item(0, i).Value.ToString, Len(DBGrid2.Item(0, i).Value.ToString) - 4)) / 1000
                End If
                If CheckBox5.Checked = True Then
                    t2.Text = t2.Text + "Сечение: " + "Труба " + Format(d * 1000, "0.0") + "x" + Format(r1, "0.0") + s13
                End If
                ' r2 and rv are the outer and inner radii and r3 the inner diameter. W = pi*(d^4 -
                ' r3^4)/(32*d); for d = 0.5 m and t = 10 mm, r3 = 0.48 m and W is about 0.00185
                ' m3, printed as 1849 cm3.
                r2 = d / 2
                r3 = d - r1 / 1000 * 2
                rv = r3 / 2
                W = Math.PI * (d ^ 4 - r3 ^ 4) / 32 / d

            End If
76:
            ' Profiles have no thickness column: r1 gets a per-row constant in mm used for the
            ' grade thickness ranges below, and is replaced again before the shear check.
            If ifr = 100 Then

                If DBGrid2.CurrentRow.Index = 0 Then r1 = 23
                If DBGrid2.CurrentRow.Index = 1 Then r1 = 12
                If DBGrid2.CurrentRow.Index = 2 Then r1 = 12
                If DBGrid2.CurrentRow.Index = 3 Then r1 = 16
                If DBGrid2.CurrentRow.Index = 4 Then r1 = 20
                If DBGrid2.CurrentRow.Index = 5 Then r1 = 12
                If DBGrid2.CurrentRow.Index = 6 Then r1 = 12
                If DBGrid2.CurrentRow.Index = 7 Then r1 = 16
                If DBGrid2.CurrentRow.Index = 8 Then r1 = 20
                If DBGrid2.CurrentRow.Index = 9 Then r1 = 14.8
                If DBGrid2.CurrentRow.Index = 10 Then r1 = 21
            End If
            Dim Ry As Single
            ' Ry in MPa is picked from the thickness band of the grade. Check mode reports a
            ' thickness outside the grade range and stops. Example: grade index 3 with r1 = 12 mm
            ' falls in the 10 to 20 band, so Ry = 325.
            If RadioButton6.Checked = True Then

                If ComboBox1.SelectedIndex = 0 Then
                    If r1 < 2 Or r1 > 4 Then
                        MsgBox("Согласно приложения В.3 СП16.13330.2017 марка стали С235 для толщин элементов от 2мм до 4мм.", MsgBoxStyle.Exclamation, "Расчет сечения")
                        Exit Sub
                    End If

                    Ry = 235
                End If


                If ComboBox1.SelectedIndex = 1 Then
                    If r1 < 2 Or r1 > 20 Then
                        MsgBox("Согласно приложения В.3 СП16.13330.2017 марка стали С245 для толщин элементов от 2мм до 20мм.", MsgBoxStyle.Exclamation, "Расчет сечения")
                        Exit Sub
                    End If

                    Ry = 245
                End If
                If ComboBox1.SelectedIndex = 2 Then
                    If r1 < 2 Or r1 > 40 Then
                        MsgBox("Согласно приложения В.3 СП16.13330.2017 марка стали С255 для толщин элементов от 2мм до 40мм.", MsgBoxStyle.Exclamation, "Расчет сечения")
                        Exit Sub
                    End If

                    If r1 >= 2 And r1 < 4 Then Ry = 255
                    If r1 >= 4 And r1 <= 10 Then Ry = 245
                    If r1 > 10 And r1 <= 20 Then Ry = 245
                    If r1 > 20 And r1 <= 40 Then Ry = 235
                End If
                If ComboBox1.SelectedIndex = 3 Then
                    If r1 < 2 Or r1 > 160 Then
                        MsgBox("Согласно приложения В.3 СП16.13330.2017 марка стали С345 для толщин элементов от 2мм до 160мм.", MsgBoxStyle.Exclamation, "Расчет сечения")
                        Exit Sub
                    End If

                    If r1 >= 2 And r1 < 10 Then Ry = 345
                    If r1 >= 10 And r1 < 20 Then Ry = 325
                    If r1 >= 20 And r1 < 40 Then Ry = 305
                    If r1 >= 40 And r1 < 60 Then Ry = 285
                    If r1 >= 60 And r1 < 80 Then Ry = 275
                    If r1 >= 80 And r1 <= 160 Then Ry = 265
                End If

            Else
                ' In selection mode an out-of-range row jumps to label 5 just before Next i, so it
                ' yields no ratios and leaves expl as the previous row left it.
                If ComboBox1.SelectedIndex = 0 Then
                    If r1 < 2 Or r1 > 4 Then
                        GoTo 5
                    End If

                    Ry = 235
                End If


                If ComboBox1.SelectedIndex = 1 Then
                    If r1 < 2 Or r1 > 20 Then
                        GoTo 5
                    End If

                    Ry = 245
                End If
                If ComboBox1.SelectedIndex = 2 Then
                    If r1 < 2 Or r1 > 40 Then
                        GoTo 5
                    End If
60:
                    If r1 >= 2 And r1 < 4 Then Ry = 255
                    If r1 >= 4 And r1 <= 10 Then Ry = 245
                    If r1 > 10 And r1 <= 20 Then Ry = 245
                    If r1 > 20 And r1 <= 40 Then Ry = 235
                End If
                If ComboBox1.SelectedIndex = 3 Then
                    If r1 < 2 Or r1 > 160 Then
                        GoTo 5
                    End If
61:
                    If r1 >= 2 And r1 < 10 Then Ry = 345
                    If r1 >= 10 And r1 < 20 Then Ry = 325
                    If r1 >= 20 And r1 < 40 Then Ry = 305
                    If r1 >= 40 And r1 < 60 Then Ry = 285
                    If r1 >= 60 And r1 < 80 Then Ry = 275
                    If r1 >= 80 And r1 <= 160 Then Ry = 265
                End If

            End If

            ' The factor 101.9716212978 turns MPa into t/m2, the unit the report prints, and
            ' dividing by Ym gives the design value: Ry = 325 with Ym = 1 becomes about 33141
            ' t/m2.
            Ry = Ry * 101.9716212978 / Val(TextBox16.Text)
            Dim Rs As Single

            ' Rs is 0.58 of the converted Ry. For the custom grade both are overwritten with the
            ' entered values as they stand, without the unit factor or Ym.
            Rs = 0.58 * Ry
            If ComboBox1.SelectedIndex = 4 Then Ry = Val(TextBox14.Text)
            If ComboBox1.SelectedIndex = 4 Then Rs = Val(TextBox15.Text)


            Dim shp As Single

            ' shp is the pitch in metres that turns the per-metre moment and shear into the load
            ' on one tube: the entered pitch in check mode, the tube diameter in selection mode or
            ' with CheckBox6, and 1 for profiles whose values are already per metre.
            If RadioButton6.Checked = True And CheckBox6.Checked = False Then
                shp = Val(TextBox10.Text) / 1000
            End If

            If RadioButton7.Checked = True Or CheckBox6.Checked = True Then
                shp = d
            End If

            If ifr = 100 Then shp = 1

            ' expl is the bending ratio Yn*M/(W*Ry*Yc) of condition (41); with M in t*m, W in m3
            ' and Ry in t/m2 it has no unit, and a value above 1 fails.
            expl = Nmspr * shp / W / Ry / Val(TextBox13.Text) * kof_f



            Dim S As Single
            Dim r0 As Single

            ' For profiles r0 is the moment of inertia per metre from column 3 in cm4, scaled to
            ' m4 by 1e8. r1 becomes 12 mm, or 11 for rows 0, 9 and 10, and is doubled into tw in
            ' the shear check. S, the static moment of the shifted part in m3, comes from per-row
            ' constants.
            If ifr = 100 Then
                Dim y0 As Single
                r0 = Val(DBGrid2.Item(3, i).Value.ToString) / 100000000
                r1 = 12

                If DBGrid2.CurrentRow.Index = 0 Then S = 0.002017 : r1 = 11

                If DBGrid2.CurrentRow.Index = 1 Then
                    y0 = 23.044693
                    S = y0 * 190 / 1000000
                End If
                If DBGrid2.CurrentRow.Index = 2 Then
                    y0 = 25.525328
                    S = y0 * 274 / 1000000
                End If
                If DBGrid2.CurrentRow.Index = 3 Then
                    y0 = 26.104847
                    S = y0 * 302 / 1000000
                End If
                If DBGrid2.CurrentRow.Index = 4 Then
                    y0 = 26.616213
                    S = y0 * 330 / 1000000
                End If
                Dim x As Single
                x = Math.Sqrt(133904)
                If DBGrid2.CurrentRow.Index = 5 Then
                    y0 = (1656 + x * 2 * 12 * (220 / 12.5) + 207600) / (x * 12 * 2 + 500 * 12 + 480 * 11.5)
                    S = y0 * 423 / 2 / 1000000 / 1.62
                End If
                If DBGrid2.CurrentRow.Index = 6 Then
                    y0 = (1656 + x * 2 * 12 * (220 / 12.5) + 207600 + 171840) / (x * 12 * 2 + 500 * 12 + 480 * 11.5 + 4800)
                    S = y0 * 519 / 2 / 1000000 / 1.62
                End If
                If DBGrid2.CurrentRow.Index = 7 Then
                    y0 = (1656 + x * 2 * 12 * (220 / 12.5) + 207600 + 230400) / (x * 12 * 2 + 500 * 12 + 480 * 11.5 + 6400)
                    S = y0 * 551 / 2 / 1000000 / 1.62
                End If
                If DBGrid2.CurrentRow.Index = 8 Then
                    y0 = (1656 + x * 2 * 12 * (220 / 12.5) + 207600 + 294400) / (x * 12 * 2 + 500 * 12 + 480 * 11.5 + 500 * 16)
                    S = y0 * 583 / 2 / 1000000 / 1.62
                End If

                If DBGrid2.CurrentRow.Index = 9 Then S = 0.001272 : r1 = 11
                If DBGrid2.CurrentRow.Index = 10 Then S = 0.001605 : r1 = 11

            Else

                ' For a tube S is half the ring area k times zc, which the report prints as the
                ' static moment of the shifted part. r0 is the tube moment of inertia pi*(d^4 -
                ' r3^4)/64, which equals W*d/2.
                Dim zc As Single
                zc = 0.21220659078919377 * (d ^ 2 + d * r3 + r3 ^ 2) / (d + r3)
                Dim k As Single
                k = Math.PI * (r2 ^ 2 - rv ^ 2)
                S = k / 2 * zc


                r0 = Math.PI * (d ^ 4 - r3 ^ 4) / 64
            End If
77:
            ' s1 keeps this S for the report, because the profile branch below replaces S with the
            ' static moment at the web-to-flange point.
            Dim s1 As Single
            s1 = S
            Dim expq As Single
            ' expq is the shear ratio Yn*Q*S/(I*tw*Rs*Yc) of condition (42), with tw = 2*r1 in mm
            ' and the factor 1000 turning it into metres. ex keeps this value for the report
            ' before the profile check can raise expq.
            expq = Nqspr * shp * S / r0 / r1 / 2 * 1000 / Rs / Val(TextBox13.Text) * kof_f

            Dim ex As Single
            ex = expq
            Dim ea As Single

            ' ea stays 0 for tubes, so it can never fail a tube in the pass test below.
            ea = 0

            Dim z, y2, S3, y1, ey As Single
            ' For profiles the stresses are also checked where web meets flange. r4 is that
            ' point's distance from the axis in mm, kept in y2 for the report. z = M*y/I is the
            ' normal stress there.
            If ifr = 100 Then
                Dim r4 As Single
                If DBGrid2.CurrentRow.Index = 0 Then r4 = 192
                If DBGrid2.CurrentRow.Index = 1 Then r4 = 288
                If DBGrid2.CurrentRow.Index = 2 Then r4 = 288
                If DBGrid2.CurrentRow.Index = 3 Then r4 = 288
                If DBGrid2.CurrentRow.Index = 4 Then r4 = 288
                If DBGrid2.CurrentRow.Index = 5 Then r4 = 340
                If DBGrid2.CurrentRow.Index = 6 Then r4 = 340
                If DBGrid2.CurrentRow.Index = 7 Then r4 = 340
                If DBGrid2.CurrentRow.Index = 8 Then r4 = 340
                If DBGrid2.CurrentRow.Index = 9 Then r4 = 164.7
                If DBGrid2.CurrentRow.Index = 10 Then r4 = 147.5
                y2 = r4
                r4 = r4 / 1000


                z = Nmspr * shp * r4 / r0

                ' For rows 0, 1, 9 and 10 r4 is turned back into mm and reduced before forming S;
                ' for rows 2 to 8 it is replaced by a constant. Past this point r4 serves only to
                ' build S, the static moment of the part beyond the point.
                If DBGrid2.CurrentRow.Index = 0 Then r4 = r4 * 1000 - 11.5 : S = r4 * 344 * 23 / 1000000000
                If DBGrid2.CurrentRow.Index = 1 Then r4 = r4 * 1000 - 6 : S = r4 * 800 * 12 / 1000000000
                If DBGrid2.CurrentRow.Index = 2 Then
                    r4 = 29.96
                    S = r4 * 274 / 1000000
                End If
                If DBGrid2.CurrentRow.Index = 3 Then
                    r4 = 30.153847
                    S = r4 * 302 / 1000000
                End If
                If DBGrid2.CurrentRow.Index = 4 Then
                    r4 = 30.349152
                    S = r4 * 330 / 1000000
                End If
                If DBGrid2.CurrentRow.Index = 5 Then
                    r4 = 34.6
                    S = r4 * 423 / 2 / 1000000 / 1.62
                End If
                If DBGrid2.CurrentRow.Index = 6 Then
                    r4 = 35.133335
                    S = r4 * 519 / 2 / 1000000 / 1.62
                End If
                If DBGrid2.CurrentRow.Index = 7 Then
                    r4 = 35.322582
                    S = r4 * 551 / 2 / 1000000 / 1.62
                End If
                If DBGrid2.CurrentRow.Index = 8 Then
                    r4 = 35.857143
                    S = r4 * 583 / 2 / 1000000 / 1.62
                End If
                If DBGrid2.CurrentRow.Index = 9 Then
                    r4 = r4 * 1000 - 7.4 : S = r4 * 292 * 14.8 / 1000000000
                End If
                If DBGrid2.CurrentRow.Index = 10 Then r4 = r4 * 1000 - 10.5 : S = r4 * 332 * 21 / 1000000000
                S3 = S

                ' y1 is the shear stress Txy at that point in t/m2. ea is the combined ratio
                ' Yn*0.87*sqrt(G^2 + 3*Txy^2)/(Ry*Yc) of condition (44), and ey the shear ratio at
                ' the same point.
                y1 = Nqspr * shp * S / r0 / r1 / 2 * 1000

                ea = 0.87 / Ry / Val(TextBox13.Text) * Math.Sqrt(z ^ 2 + 3 * y1 ^ 2) * kof_f
                ey = y1 / Rs / Val(TextBox13.Text) * kof_f
                ' The shear ratio shown on screen and used in the pass test is the larger of the
                ' axis value and the web-point value, while the report prints both separately.
                If ey > expq Then expq = ey
            End If


            ' The report lists the inputs and each condition with its ratio; moment and force are
            ' per tube (times shp) for tubes and per metre of wall for profiles.
            If CheckBox5.Checked = True Then
                t2.Text = t2.Text + "Расчетное сопротивление стали Ry = " + Format(Ry, "0.0") + "т/м2" + s13
                t2.Text = t2.Text + "Расчетное сопротивление стали Rs = " + Format(Rs, "0.0") + "т/м2" + s13
                If ifr <> 100 Then
                    t2.Text = t2.Text + "Момент сопротивления сечения W = " + Format(W * 1000000, "0") + "cм3" + s13
                    t2.Text = t2.Text + "Момент инерции сечения I = " + Format(r0 * 100000000, "0") + "cм4" + s13 + s13
                Else
                    t2.Text = t2.Text + "Момент сопротивления сечения 1 метра стены W = " + Format(W * 1000000, "0") + "cм3" + s13
                    t2.Text = t2.Text + "Момент инерции сечения 1 метра стены I = " + Format(r0 * 100000000, "0") + "cм4" + s13 + s13
                End If
                If ifr <> 100 Then
                    t2.Text = t2.Text + "Шаг трубы: " + Format(shp * 1000, "0.0####") + "мм" + s13
                    t2.Text = t2.Text + "Расчетное значение момента в сечении трубы М = " + Format(Nmspr * shp, "0.0####") + "тм" + s13
                    t2.Text = t2.Text + "Расчетное значение силы в сечении трубы Q = " + Format(Nqspr * shp, "0.0##") + "т" + s13
                Else
                    t2.Text = t2.Text + "Расчетное значение момента М = " + Format(Nmspr, "0.0####") + "тм на 1 м.п. стены" + s13
                    t2.Text = t2.Text + "Расчетное значение силы Q = " + Format(Nqspr, "0.0##") + "т на 1 м.п. стены" + s13
                End If
                t2.Text = t2.Text + "Коэффициент условий работы Yc = " + TextBox13.Text + s13 + s13
                t2.Text = t2.Text + "*** Выполняем проверку прочности в соответствии с п.8.2.1 СП16.13330.2017 ***" + s13 + s13
                t2.Text = t2.Text + "Yn*M/(W*Ry*Yc) = " + Format(expl, "0.0####") + s13
                If expl > 1 Then
                    t2.Text = t2.Text + "Условие (41) СП16.13330.2017: Yn*M/(W*Ry*Yc) <= 1 не выполняется!" + s13 + s13
                Else
                    t2.Text = t2.Text + "Условие (41) СП16.13330.2017: Yn*M/(W*Ry*Yc) <= 1 выполняется." + s13 + s13
                End If
                t2.Text = t2.Text + "Статический момент сдвигаемой части сечения S = " + Format(s1 * 1000000, "0") + "cм3" + s13
                t2.Text = t2.Text + "Суммарная толщина стенок tw = " + Format(r1 * 2, "0") + "мм" + s13
                t2.Text = t2.Text + "Yn*Q*S/(I*tw*Rs*Yc) = " + Format(ex, "0.0####") + s13
                If ex > 1 Then
                    t2.Text = t2.Text + "Условие (42) СП16.13330.2017: Yn*Q*S/(I*tw*Rs*Yc) <= 1 не выполняется!" + s13 + s13
                Else
                    t2.Text = t2.Text + "Условие (42) СП16.13330.2017: Yn*Q*S/(I*tw*Rs*Yc) <= 1 выполняется." + s13 + s13
                End If
                If ifr = 100 Then
                    t2.Text = t2.Text + "<< Проверка сечения в точке соединения стенки и полки сечения >>" + s13 + s13
                    t2.Text = t2.Text + "Расстояние от оси сечения до точки Y = " + Format(y2, "0") + "мм" + s13
                    t2.Text = t2.Text + "Нормальное напряжение в стенке G = M*Y/W = " + Format(z, "0") + "т/м2" + s13
                    t2.Text = t2.Text + "Статический момент сдвигаемой части сечения S1 = " + Format(S3 * 1000000, "0") + "cм3" + s13
                    t2.Text = t2.Text + "Касательное напряжение в стенке Txy = Q*S1/(I*tw) = " + Format(y1, "0.0####") + "т/м2" + s13
                    t2.Text = t2.Text + "Yn*0.87/Ry/Yc*корень(G*G+3*Txy*Txy) = " + Format(ea, "0.0####") + s13
                    If ea > 1 Then
                        t2.Text = t2.Text + "Условие (44) СП16.13330.2017: Yn*0.87/Ry/Yc*корень(G*G+3*Txy*Txy) <= 1 не выполняется!" + s13 + s13
                    Else
                        t2.Text = t2.Text + "Условие (44) СП16.13330.2017: Yn*0.87/Ry/Yc*корень(G*G+3*Txy*Txy) <= 1 выполняется." + s13 + s13
                    End If
                    t2.Text = t2.Text + "Yn*Txy/Rs/Yc = " + Format(ey, "0.0####") + s13
                    If ey > 1 Then
                        t2.Text = t2.Text + "Условие (44) СП16.13330.2017: Yn*Txy/Rs/Yc <= 1 не выполняется!" + s13 + s13
                    Else
                        t2.Text = t2.Text + "Условие (44) СП16.13330.2017: Yn*Txy/Rs/Yc <= 1 выполняется." + s13 + s13
                    End If

                End If

            End If

            ' A failing candidate in selection mode has all three ratios zeroed and the scan moves
            ' on; the zeroed expl is what the final message tests. Otherwise the row is accepted
            ' and shown, and Exit For ends the loop.
            If (expl > 1 Or expq > 1 Or ea > 1) And RadioButton7.Checked = True Then
                expl = 0
                expq = 0
                ea = 0
            Else

                ' When the pitch was taken as the diameter, the pitch box shows that diameter in
                ' mm.
                If RadioButton7.Checked = True Or CheckBox6.Checked = True Then TextBox10.Text = Format(d * 1000, "0")
766:

                ' Later lines override earlier ones, giving lime below 0.9, yellow from 0.9 up to
                ' 1 and red above 1; 0.95 ends yellow, while 1.02 turns yellow and then red.
                TextBox12.Text = Format(expl, "0.0##")
                If expl < 0.9 Then TextBox12.BackColor = Color.Lime
                If expl >= 0.9 Then TextBox12.BackColor = Color.Yellow
                If expl > 1 Then TextBox12.BackColor = Color.Red

                TextBox11.Text = Format(expq, "0.0##")
                If expq < 0.9 Then TextBox11.BackColor = Color.Lime
                If expq >= 0.9 Then TextBox11.BackColor = Color.Yellow
                If expq > 1 Then TextBox11.BackColor = Color.Red

                ' The combined-stress box is filled only for profiles; for tubes it keeps "---".
                If ifr = 100 Then
                    TextBox17.Text = Format(ea, "0.0##")
                    If ea < 0.9 Then TextBox17.BackColor = Color.Lime
                    If ea >= 0.9 Then TextBox17.BackColor = Color.Yellow
                    If ea > 1 Then TextBox17.BackColor = Color.Red
                End If


                ' Re-selecting row i keeps CurrentRow on the accepted row, which the success
                ' message reads.
                If RadioButton7.Checked = True Then
                    DBGrid2.CurrentCell = DBGrid2(0, i)
                End If

                Exit For
            End If

5:
        Next i
        ' The boxes hidden for the scan are shown again and the label restored once the loop ends,
        ' whether or not a section was found.
        If RadioButton7.Checked = True Then
            TextBox11.Visible = True
            TextBox11.Refresh()
            TextBox12.Visible = True
            TextBox11.Refresh()

            TextBox17.Visible = True
            TextBox17.Refresh()

            Label18.Visible = True
            Label18.Refresh()

            Label27.Visible = True
            Label27.Refresh()

            Label19.Text = "М:"
            pb1.Visible = False
            pb1.Refresh()
        End If
        ' After a scan expl is 0 when no row passed: every computed row failed and was zeroed, or
        ' none was computed. For a tube the success message uses d and r1 of the last pass, which
        ' is the accepted row because the loop exited there.
        If expl = 0 And RadioButton7.Checked = True Then
            MsgBox("Сечение неудалось подобрать.", MsgBoxStyle.Exclamation, "Расчет сечения")
        Else
            If RadioButton7.Checked = True Then
                If ifr = 100 Then
                    MsgBox("Подобрано сечение " + DBGrid2.Item(0, DBGrid2.CurrentRow.Index).Value.ToString + " по " + DBGrid2.Item(1, DBGrid2.CurrentRow.Index).Value.ToString, MsgBoxStyle.Exclamation, "Подбор сечения")
                Else
                    MsgBox("Подобрано сечение труба " + Format(d * 1000, "0.0") + "x" + Format(r1, "0.0"), MsgBoxStyle.Exclamation, "Подбор сечения")
                End If
            End If
        End If

        ' Only a ticked CheckBox5 publishes the report; m_raschet_krepi and m_stal stay enabled on
        ' Form3 and the other menu items are disabled.
        If CheckBox5.Checked = False Then Exit Sub

        Form3.m_stena.Enabled = False
        Form3.m_armirovanie.Enabled = False
        Form3.m_raschet_krepi.Enabled = True
        Form3.m_krep.Enabled = False
        Form3.m_kr_jb.Enabled = False
        Form3.m_sv_ndm.Enabled = False
        Form3.m_stal.Enabled = True
        ' Mono keeps the old formatting when the same text is set again (Windows replaces it), and
        ' SelectionFont is then Nothing for mixed fonts: the box is emptied first. Mono also fails to
        ' replace the text while the focused box holds a selection of several lines: the selection
        ' is dropped first.
        Form3.R1.Select(0, 0)
        Form3.R1.Clear()
        Form3.R1.Text = t2.Text
        Form3.R1.Refresh()

        ' The whole text is set to black, not bold and not underlined before redss runs; the font
        ' size is then set to 10 and redss runs again.
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = Len(Form3.R1.Text)
        Form3.R1.SelectionColor = Color.Black
        Form3.R1.SelectionFont = Microsoft.VisualBasic.Compatibility.VB6.FontChangeBold(Form3.R1.SelectionFont,
                                False)
        Form3.R1.SelectionFont = Microsoft.VisualBasic.Compatibility.VB6.FontChangeUnderline(Form3.R1.SelectionFont,
                                False)

        redss()
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0

        Form3.R1.Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeSize(Form3.R1.Font, 10)

        redss()
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0
        ' Saving overwrites the temporary report file. Any failure goes to label 546, and every
        ' path there resumes at 445, so Form3 is still shown.
        On Error GoTo 546
        Form3.R1.SaveFile(stempdir_ & "sys2$$$.rrr")
445:
        Form3.Show()
        Form3.Activate()
        On Error GoTo 0
        Exit Sub

546:
        ' Error 55 means the file is already open, so only a warning is shown.
        If Err.Number = 55 Then i = MsgBox("Ошибка удаления файла " & stempdir_ & "sys2$$$.rrr. Файл открыт другим приложением.", MsgBoxStyle.Exclamation, "Ошибка") : Resume 445
        ' Without administrator rights the user may start Kill_file.exe from the temp folder,
        ' elevated through the runas verb and given the file name. The form is then shown without
        ' waiting for that process, and the save is not retried.
        b_admin = IsAdministrator()

        If b_admin = False Then
            i = MsgBox(Err.Description + " Ошибка удаления файла " & stempdir_ & "sys2$$$.rrr. Запустить удаление файла с правами администратора ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Расчет")

            If i = MsgBoxResult.Yes Then
                Dim myProcess As New System.Diagnostics.ProcessStartInfo
                myProcess.FileName = stempdir_ & "Kill_file.exe"
                myProcess.Arguments = "sys2$$$.rrr"
                myProcess.Verb = "runas"
                System.Diagnostics.Process.Start(myProcess)
            End If
            Resume 445

        End If

        ' When the program already has administrator rights the save error is only reported.
        i = MsgBox("Ошибка сохранения отчета.", MsgBoxStyle.Critical, "Ошибка")
        Resume 445
    End Sub

End Class
