' Loads a saved calculation file (*.rps) into the controls of Form1 and of the grunt form when o
' is clicked. Every value is read in turn from file number 1 with Input, so the order of reads
' here must match the order in which the file was written exactly; one read more or less shifts
' every later field. The first value is a format marker. Files without a marker stop after the
' basic fields, and markers below 2 or 3 stop reading or skip later blocks. When i_krepy is
' nonzero the dialog is bypassed and a temporary file is read instead. Read errors go to L3, which
' closes the file and keeps what was already loaded, so shorter files load partially.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' The local sa is an Object so one variable can take booleans, numbers and colour values from
	''' Input; xn keeps the first value of the file and is tested again later to decide how much
	''' more to read.
	''' </summary>
	Public Sub o_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles o.Click
		Dim sa As Object
		Dim n, i As Short
		Dim xn, xt As String

		' When Frame3 is showing, Command7_Click runs first, with Command3 as the sender, before
		' the dialog opens or anything is read.
		If Frame3.Visible = True Then Command7_Click(Command3, New System.EventArgs())

		' A nonzero i_krepy skips the dialog, sf and the title change, and reads from the
		' temporary file opened at label 345 instead.
		If i_krepy <> 0 Then GoTo 345

		getfileOpen.Title = "Открытие файла"
		getfileSave.Title = "Открытие файла"
		getfileOpen.Filter = "Фаилы (*.rps)|*.rps|Все файлы (*.*)|*.*"
		getfileSave.Filter = "Фаилы (*.rps)|*.rps|Все файлы (*.*)|*.*"

        ' Errors while the dialog is shown go to L4, which resumes at L2 and returns without
        ' reading; cancelling also exits before anything on the form changes.
        On Error GoTo L4
        If getfileOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		getfileSave.FileName = getfileOpen.FileName

        Me.sys9 = sys8

		On Error GoTo 0
		sf = getfileOpen.FileName
		' An empty name exits before file 1 is opened.
		If sf = "" Then Exit Sub
		Me.Text = "ZENMETRO - Расчет подпорной стены ( " & sf & " )"
		FileOpen(1, sf, OpenMode.Input)

345:
		' The temporary file is opened as file number 1 too, so both sources share the reading
		' code below.
		If i_krepy <> 0 Then FileOpen(1, stempdir_ + "kr$$$.temp", OpenMode.Input)
		Command14.Enabled = False
		' From here any error, including running out of data in a file written with fewer fields,
		' jumps to L3.
		On Error GoTo L3
        ' erer and m_oprokid are checked first as defaults; they get the saved values at 367 and
        ' 369 only if reading gets that far.
        Me.erer.Checked = True
        Me.m_oprokid.Checked = True
        ' xn is the format marker: a value ending in "v" or starting with "WL" is a header, and
        ' anything else is the first data value of a header-less file and goes straight into
        ' t1(0).
        Input(1, xn)
		If VB.Right(xn, 1) <> "v" And VB.Left(xn, 2) <> "WL" Then
			n = 1
			Me.t1.Item(0).Text = xn
		Else
			n = 0
		End If

        ' Either way t1(0) to t1(20) end up filled: with a header the loop starts at 0, and
        ' without one t1(0) already holds xn and the loop starts at 1.
        For i = n To 20
            Input(1, xt)
            Me.t1.Item(i).Text = xt
        Next i

		' tb1 gets twice the sum of t1(3) and t1(4), so 1.5 and 0.5 give "4.00"; files that reach
		' 453 replace it with the saved value.
		Me.tb1.Text = VB.Format((Val(Me.t1.Item(3).Text) + Val(Me.t1.Item(4).Text)) * 2, "0.00")

        Input(1, sa)
		Me.Check2.Checked = CShort(sa)
		' The change handler is called explicitly so whatever depends on Check2 is updated for the
		' loaded state.
		Check2_CheckStateChanged(Check2, New System.EventArgs())

        Input(1, xt)
		Me.Text2.Item(0).Text = xt
        Input(1, xt)
        Me.Text3.Text = xt

		Input(1, xt)
		Me.Text4.Text = xt

		Input(1, xt)
		Me.Text5.Text = xt

		Input(1, xt)
		Me.Text6.Text = xt

        For i = 24 To 25
            Input(1, xt)
            Me.Text2.Item(i).Text = xt
        Next i

        Input(1, xt)
        ' Val turns the stored text into the index; an index outside Combo1's items raises an
        ' error that goes to L3.
        Me.Combo1.SelectedIndex() = Val(xt)

        Input(1, xt)
        Me.Text1.Item(1).Text = xt

        Input(1, xt)
        Me.Text1.Item(2).Text = xt

        Input(1, xt)
        Me.Combo2.Text = xt
        Input(1, xt)
        Me.Text1.Item(20).Text = xt

        Input(1, sa)
        Me.m_f03.Checked = sa

        Input(1, sa)
        Me.m_f025.Checked = sa

		Input(1, sa)
		Me.m_f04.Checked = sa

		Input(1, sa)
		Me.m_f035.Checked = sa

        Input(1, sa)
        Me.m_f05.Checked = sa

        Input(1, sa)
        Me.m_f045.Checked = sa

        Input(1, sa)
        Me.m_f06.Checked = sa

        Input(1, sa)
        Me.m_f055.Checked = sa

		Input(1, sa)
		Me.m_q_opt.Checked = sa

        ' Header-less files stop here. ms1 is cut to one data row whose column 3 gets the old
        ' t1(10) value, t1(10) becomes "1" to match that single row, t1(21) and t1(22) get "0",
        ' and all later fields keep their current values.
        If VB.Right(xn, 1) <> "v" And VB.Left(xn, 2) <> "WL" Then
            Me.ms1.Rows = 1
            Me.ms1.Rows = 2
            Me.ms1.col = 3
            Me.ms1.Row = 1
            Me.ms1.Text = Me.t1.Item(10).Text
            Me.t1.Item(21).Text = "0"
            Me.t1.Item(22).Text = "0"
            Me.t1.Item(10).Text = "1"
            GoTo L1
        End If

        Input(1, xt)
        Me.t1.Item(21).Text = xt

        ' t1(10) is the number of data rows in ms1, and row 0 is not read, so t1(10) = "3" gives 4
        ' rows and 15 values read for columns 0 to 4.
        Me.ms1.Rows = CInt(Val(t1.Item(10).Text) + 1)

        For n = 1 To ms1.Rows - 1
            Me.ms1.Row = n
            For i = 0 To 4
                Me.ms1.col = i
                Input(1, xt)
                Me.ms1.Text = xt
            Next i
        Next n

        Input(1, xt)
        Me.t1.Item(22).Text = xt

        ' Val reads the leading number of the marker, so "2v" gives 2 and reads this block, while
        ' "1v" gives 1 and stops at L1; a WL marker gives 0 from Val and is let in by the second
        ' test.
        If Val(xn) >= 2 Or VB.Left(xn, 2) = "WL" Then
            Input(1, sa)
            Me.Label18.Visible = sa

            For i = 6 To 10
                Input(1, xt)
                Me.Text2.Item(i).Text = xt
            Next i

            Input(1, xt)
            Me.m_shirina_nepr.Text = xt

            Input(1, xt)
            Me.m_shirina_prod.Text = xt

            Input(1, xt)
            Me.m_kf_nagr.Text = xt

            Input(1, sa)
            Me.m_tr_raschet.Checked = sa

            Input(1, xt)
            Me.t1.Item(23).Text = xt

            Input(1, xt)
            Me.t1.Item(24).Text = xt

            Input(1, xt)
            Me.Text2.Item(3).Text = xt

            Input(1, xt)
            Me.Text2.Item(4).Text = xt

            Input(1, xt)
            Me.Text2.Item(5).Text = xt

            Input(1, xt)
            Me.Combo6.Text = xt

        Else
            GoTo L1
        End If

        ' Only markers of 2 or higher, or WL markers, reach this point.
        Input(1, sa)
        Me.m_otpor.Checked = sa

        Input(1, xt)
        Me.t1.Item(25).Text = xt

        Input(1, sa)
        Me.m_yc1.Checked = sa

        Input(1, sa)
        Me.m_yc2.Checked = sa

        Input(1, sa)
        Me.m_yc3.Checked = sa

		Input(1, sa)
		Me.m_yc4.Checked = sa

		Input(1, sa)
		Me.m_yc5.Checked = sa

		' Each of these three values sets an m_yn item and an m_geotegh item together.
		Input(1, sa)
        Me.m_yn12.Checked = sa
        Me.m_geotegh3.Checked = sa

        Input(1, sa)
        Me.m_yn115.Checked = sa
        Me.m_geotegh2.Checked = sa

        Input(1, sa)
        Me.m_yn11.Checked = sa
        Me.m_geotegh1.Checked = sa

        Input(1, sa)
        Me.m_f075.Checked = sa

        Input(1, sa)
        Me.m_yc6.Checked = sa

		' Columns 5 to 7 of ms1 are read in a second pass over the rows created at 136, so the row
		' count must not change in between.
		For n = 1 To ms1.Rows - 1
			Me.ms1.Row = n
			For i = 5 To 7
				Me.ms1.col = i
				Input(1, xt)
				Me.ms1.Text = xt
			Next i
		Next n

        For i = 1 To 4
            Input(1, sa)
            Me.sem.Item(i).Checked = sa
        Next i

        Input(1, sa)
        Me.lin1.Checked = sa

        Input(1, sa)
        Me.lin2.Checked = sa

        Input(1, xt)
        Me.t1.Item(26).Text = xt

        Input(1, sa)
        Me.Label6.Item(1).Visible = sa

        Input(1, sa)
        Me.t1.Item(12).Visible = sa

        Input(1, sa)
        Me.Check2.Enabled = sa

        Input(1, sa)
        Me.m_trenie.Enabled = sa

        Input(1, xt)
        Me.m_ves_betona.Text = xt

        Input(1, xt)
        Me.t1.Item(27).Text = xt

        Input(1, xt)
        Me.t1.Item(28).Text = xt

        ' Markers from 3 up, or WL markers, carry this block; older files get the defaults in the
        ' Else branch, and reading continues with the next field either way.
        If Val(xn) >= 3 Or VB.Left(xn, 2) = "WL" Then
            Input(1, xt)
            Me.Text20.Text = xt
            Input(1, xt)
            Me.Text21.Text = xt
            Input(1, sa)
            Me.Text21.ReadOnly = sa
            Input(1, sa)
            Me.t1.Item(6).ReadOnly = sa

            Me.Combo3.Items.Clear()
            ' The loop variable i is reused as the item count, so a count of 0 leaves Combo3
            ' empty; the value after the items is the selected index, where -1 means none.
            Input(1, i)
            For n = 1 To i
                Input(1, xt)
                Me.Combo3.Items.Add((xt))
            Next n
            Input(1, i)
            Me.Combo3.SelectedIndex = i
            Input(1, fkk)
        Else
            Me.Text20.Text = "0"
            Me.Text21.Text = "100"
            ' Index 4 needs Combo3 to hold at least five items already, since this branch does not
            ' fill the list.
            Me.Combo3.SelectedIndex = 4
        End If

        Input(1, sa)
        Me.m_bez_ml.Checked = sa

        Input(1, sa)
        Me.Check3.CheckState = CShort(sa)

        Input(1, sa)
        Me.Text20.Visible = sa

        Input(1, sa)
        Me.Text21.Visible = sa

        Input(1, sa)
        Me.t1.Item(29).Visible = sa

        Input(1, sa)
        Me.Label35.Visible = sa

        Input(1, xt)
        Me.t1.Item(29).Text = xt

        Input(1, stext20)
		Input(1, stext21)


		Input(1, sa)
		Me.m_e0.Checked = sa

		Input(1, sa)
		Me.stgl.Checked = sa

        Input(1, sa)
        Me.stgl1.Checked = sa

        Input(1, sa)
        Me.stgl2.Checked = sa

		If (Me.m_e0.Checked = True) Then Me.m_e1.Checked = False : Me.m_e2.Checked = False

        Input(1, sa)
        Me.m_e1.Checked = sa

        Input(1, sa)
        Me.m_e2.Checked = sa

		' The m_e0 group, m_spravka_e0 and ToolStripSeparator15 are shown only while m_e2 is unchecked.
		If (Me.m_e2.Checked = False) Then
			Me.m_e0.Visible = True
            Me.m_e1.Visible = True
            Me.m_e2.Visible = True
            Me.m_spravka_e0.Visible = True
            Me.ToolStripSeparator15.Visible = True
		Else
			Me.m_e0.Visible = False
            Me.m_e1.Visible = False
            Me.m_e2.Visible = False
            Me.m_spravka_e0.Visible = False
            Me.ToolStripSeparator15.Visible = False
		End If

		For i = 0 To 8
            Input(1, fki(i))
        Next i
        fki_make()

        Input(1, sa)
        Me.erer.Checked = sa
		Input(1, sa)
        Me.m_oprokid.Checked = sa
		Input(1, sa)
		Me.Op1.Checked = sa
		Input(1, sa)
		Me.Op2.Checked = sa

        ' The indexes are read as numbers straight into i; one outside a combo's items raises an
        ' error that goes to L3.
        Input(1, i)
        Me.Combo4.SelectedIndex = i

        Input(1, i)
        Me.Combo5.SelectedIndex = i

        Input(1, i)
        Me.Combo7.SelectedIndex = i

        Input(1, i)
        Me.Combo8.SelectedIndex = i

        Input(1, i)
        Me.Combo9.SelectedIndex = i

        Input(1, i)
        Me.Combo10.SelectedIndex = i

        Input(1, xt)
        Me.Text8.Item(3).Text = xt

        Input(1, xt)
        Me.Text8.Item(2).Text = xt

        Input(1, xt)
        Me.Text8.Item(0).Text = xt

        Input(1, xt)
        Me.Text23.Text = xt

        Input(1, xt)
        Me.Text24.Text = xt

        Input(1, sa)
        ' Colours are stored as OLE colour numbers and turned back into Color values with
        ' ColorTranslator.FromOle.
        Me.Text8.Item(3).BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        Me.Text8.Item(2).BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        Me.Text8.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        Me.Text23.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        Me.Text24.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

		Input(1, sa)
		Me.kprklkf1.Checked = sa

        Input(1, sa)
        Me.m_f065.Checked = sa

        Input(1, sa)
        Me.m_f07.Checked = sa

        Input(1, sa)
        Me.m_sp1.Checked = sa

        Input(1, sa)
        Me.m_sp2.Checked = sa

        ' A file with m_sp2 checked is reported and switched to m_sp1, so m_sp2 never stays
        ' checked after loading.
        If Me.m_sp2.Checked = True Then MsgBox("В загруженном файле включен расчет по СП52, в текущей версии возможен расчет только по СП63.") : Me.m_sp2.Checked = False : Me.m_sp1.Checked = True


        Input(1, xt)
        Me.m_sp.Text = xt

        Input(1, sa)
        Me.Combo3.Enabled = sa

        Input(1, sa)
        Me.m_bok_pos.Checked = sa

        Input(1, sa)
        Me.m_bok_sp.Checked = sa

        ' tb1 to tb3 are taken as saved, replacing the value computed at 55.
        Input(1, xt)
        Me.tb1.Text = xt

        Input(1, xt)
        Me.tb2.Text = xt

        Input(1, xt)
        Me.tb3.Text = xt

        Input(1, xt)
        ' From here on the values go to controls on the grunt form.
        grunt.t1_10.Text = xt

        Input(1, xt)
        grunt.Text20.Text = xt

        Input(1, xt)
        grunt.Text21.Text = xt

        Input(1, xt)
        grunt.TextBox1.Text = xt

        Input(1, xt)
        grunt.TextBox2.Text = xt

        Input(1, xt)
        grunt._t1_24.Text = xt

        Input(1, xt)
        grunt._t1_29.Text = xt
        Input(1, xt)
        grunt._t1_6.Text = xt

        Input(1, sa)
        grunt.Check3.Checked = CBool(sa)
        grunt.Combo3.Items.Clear()

        Input(1, i)
        For n = 1 To i
            Input(1, xt)
            grunt.Combo3.Items.Add((xt))
        Next n

        Input(1, i)
        grunt.Combo3.SelectedIndex = i
       
        Input(1, sa)
        grunt.Combo3.Enabled = sa

        Input(1, sa)
        grunt.Text20.Visible = sa
       
        Input(1, sa)
        grunt.Text21.Visible = sa
       
        Input(1, sa)
        grunt._t1_29.Visible = sa
        
        Input(1, sa)
        grunt.Label35.Visible = sa
        Input(1, i)
        ' dgv1 is sized from the file before its cells are read, and t1_10 then gets the row
        ' count, replacing the value read at 463.
        grunt.dgv1.ColumnCount = i
        Input(1, i)
        grunt.dgv1.RowCount = i

        grunt.t1_10.Text = Format(i, "0")

        ' Cells are stored column by column. With i_krepy nonzero each value is still read,
        ' keeping the following fields in step, but the grid keeps its current contents.
        For n = 0 To grunt.dgv1.ColumnCount - 1
            For i = 0 To grunt.dgv1.RowCount - 1
                Input(1, xt)
                If i_krepy = 0 Then grunt.dgv1.Item(n, i).Value = xt
            Next i
        Next n

        Input(1, sa)
        grunt.m_yn12_.Checked = sa

        Input(1, sa)
        grunt.m_yn115_.Checked = sa

        Input(1, sa)
        grunt.m_yn11_.Checked = sa

        Input(1, sa)
        grunt.stgl_.Checked = sa

        Input(1, sa)
        grunt.stgl1_.Checked = sa

        Input(1, sa)
        grunt._sem1.Checked = sa
        Input(1, sa)
        grunt._sem2.Checked = sa
        Input(1, sa)
        grunt._sem3.Checked = sa
        Input(1, sa)
        grunt._sem4.Checked = sa

   
        Input(1, sa)
        grunt.CheckBox1.Checked = sa

        Input(1, xt)
        grunt.TextBox3.Text = xt


        Input(1, sa)
        grunt.m_udel.Checked = sa

        Input(1, sa)
        grunt.rb1.Checked = sa

        Input(1, sa)
        grunt.rb2.Checked = sa

        Input(1, sa)
        grunt.m_shirina_prod.Checked = sa
        Input(1, sa)
        grunt.m_shirina_nepr.Checked = sa
        Input(1, xt)
        grunt.m_kf_nagr.Text = xt

        Input(1, n)
        grunt.Combo1.SelectedIndex = n

        Input(1, xt)
        grunt._Text2_24.Text = xt

        Input(1, xt)
        grunt._Text2_25.Text = xt
        Input(1, xt)
        grunt._Text2_32.Text = xt
        Input(1, xt)
        grunt._Text2_33.Text = xt
        Input(1, xt)
        grunt._Text2_34.Text = xt

        Input(1, n)
        grunt.Combo2.SelectedIndex = n
        Input(1, n)
        grunt.Combo6.SelectedIndex = n
        Input(1, n)
        grunt.Combo5.SelectedIndex = n
        Input(1, xt)
        grunt._Text2_3.Text = xt

        ' Only the third of these values is kept, in _Text1_20; the first two are read just to
        ' move past them.
        Input(1, xt)
        Input(1, xt)
        Input(1, xt)

        grunt._Text1_20.Text = xt

        Input(1, xt)
        grunt._Text1_1.Text = xt
        Input(1, xt)
        grunt._Text1_4.Text = xt

        Input(1, n)
        grunt.Combo8.SelectedIndex = n

        Input(1, xt)
        grunt._Text1_0.Text = xt
        Input(1, xt)
        grunt._Text1_3.Text = xt
        Input(1, n)
        grunt.Combo4.SelectedIndex = n

        Input(1, xt)
        Input(1, xt)

        Input(1, sa)
        grunt.CheckBox3.Checked = sa

        Input(1, sa)
        grunt.Check4.Checked = sa

        Input(1, xt)
        grunt._Text8_1.Text = xt
        Input(1, xt)
        grunt._Text8_0.Text = xt
        Input(1, xt)
        grunt._Text8_3.Text = xt
        Input(1, xt)
        grunt._Text8_2.Text = xt
        Input(1, xt)
        grunt.Text24.Text = xt
        Input(1, xt)
        grunt.Text23.Text = xt

        Input(1, sa)
        grunt._Text8_1.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        grunt._Text8_0.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        grunt._Text8_3.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        grunt._Text8_2.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        grunt.Text24.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        grunt.Text23.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, xt)
        grunt.TextBox4.Text = xt
        Input(1, sa)
        grunt.TextBox4.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, sa)
        Input(1, xt)
        grunt.Label9.Text = xt

        Input(1, sa)
        grunt.RadioButton1.Checked = sa

        Input(1, sa)
        grunt.RadioButton2.Checked = sa

        Input(1, sa)
        grunt.RadioButton3.Checked = sa

        Input(1, sa)
        grunt.RadioButton4.Checked = sa

        Input(1, sa)
        grunt.RadioButton5.Checked = sa

        Input(1, xt)
        grunt.TextBox7.Text = xt

        Input(1, xt)
        grunt.Label11.Text = xt

        Input(1, xt)
        grunt.Label12.Text = xt

        Input(1, xt)
        grunt.TextBox5.Text = xt

        Input(1, sa)
        grunt.CheckBox4.Checked = sa

        Input(1, sa)
        grunt.RadioButton6.Checked = sa

        Input(1, sa)
        grunt.RadioButton7.Checked = sa

        Input(1, n)
        grunt.ComboBox1.SelectedIndex = n

        Input(1, xt)
        grunt.TextBox11.Text = xt

        Input(1, xt)
        grunt.TextBox12.Text = xt

        Input(1, xt)
        grunt.TextBox13.Text = xt

        Input(1, xt)
        grunt.TextBox14.Text = xt

        Input(1, xt)
        grunt.TextBox15.Text = xt
        Input(1, xt)
        grunt.TextBox16.Text = xt

        Input(1, xt)
        grunt.TextBox10.Text = xt

        Input(1, xt)
        grunt.Label15.Text = xt
        Input(1, xt)
        grunt.Label16.Text = xt

        Input(1, sa)
        grunt.TextBox11.BackColor = System.Drawing.ColorTranslator.FromOle(sa)
        Input(1, sa)
        grunt.TextBox12.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        Input(1, ifr)
        Input(1, ifr_row)

        Input(1, sa)
        grunt.CheckBox6.Checked = sa
        Input(1, xt)
        grunt.TextBox17.Text = xt

        Input(1, sa)
        grunt.TextBox17.BackColor = System.Drawing.ColorTranslator.FromOle(sa)

        ' These values override the ones set together with m_yn12 to m_yn11 above.
        Input(1, sa)
        m_geotegh1.Checked = sa
        Input(1, sa)
        m_geotegh2.Checked = sa
        Input(1, sa)
        m_geotegh3.Checked = sa

        Input(1, fkk_)

        Input(1, sa)
        m_sdvig_ydk.Checked = sa

        ' Error trapping is switched off once the last field is read, so errors from here on are
        ' not sent to L3.
        On Error GoTo 0

L1:
        ' L1 is reached after a full read, after a header-less or pre-2 file, and after an error
        ' through L3; in each case file 1 is closed here.
        FileClose(1)

		' With Check3 unchecked and Text21 hidden, Check3_CheckStateChanged is run twice in a row
		' without Check3 changing in between.
		If (Check3.CheckState = 0 And Text21.Visible = False) Then
            Check3_CheckStateChanged(Check3, New System.EventArgs())
            Check3_CheckStateChanged(Check3, New System.EventArgs())
		End If
		
		' These text boxes are emptied after every load, whatever the file held, so earlier
		' contents do not remain next to the loaded values.
		Text10.Text = ""
		Text11.Text = ""
		Text9.Text = ""
        Me.sys9 = sys8
        Text7.Text = ""
		Text12.Text = ""
		Text8.Item(1).Text = ""
		Text15.Text = ""
		Text16.Text = ""
		Text17.Text = ""
		Text14.Text = ""
		
L2:
97:
        ' Return ends the Sub here, so the code below runs only through the On Error jumps.
        Return
L3:
        ' Files with a WL marker get no message; others are told the file was saved by an earlier
        ' version of the program.
        If VB.Left(xn, 2) <> "WL" Then
            MsgBox("Вы открыли файл, сохраненный в предыдущей версии программы.", MsgBoxStyle.Critical, "Чтение файла")
        End If
        ' Resume L1 clears the error and continues at L1, so the file is closed and the fields
        ' read so far are kept.
        Resume L1
L4:
987:
        ' Errors around the file dialog resume at L2, which returns without reading anything.
        Resume L2
	End Sub
End Class
