' Saves the project's inputs by writing the state of this form's controls, and then of the grunt
' form's controls, to file number 1 with WriteLine. sohr_Click asks for a file name only while sf
' is empty. When i_krepy is set, it skips that step and writes to a temporary file in stempdir_
' instead. The order of the WriteLine calls is the whole file layout: a version tag first, then
' fixed fields, with each list and grid preceded by its counts, so a reader must take the values
' in exactly this order. sohrk_Click reuses sohr_Click by clearing sf to force the dialog.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Scripting
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each WriteLine call puts its values on one line, with strings quoted and booleans marked,
	''' and a value's position is its only identity in the file. Inserting, removing or reordering
	''' any call shifts every value after it.
	''' </summary>
	Public Sub sohr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sohr.Click
		
		
		' When Frame3 is showing, Command7_Click runs before anything is written, so whatever it
		' changes is what gets saved.
		If Frame3.Visible Then Command7_Click(Command3, New System.EventArgs())
		' With i_krepy set, control jumps straight to label 44. The dialog is skipped, sf is
		' neither asked for nor changed, and the data goes to the temporary file.
		If i_krepy Then GoTo 44
		
		' The dialog appears only when there is no current name; a known sf is overwritten without
		' asking.
		If sf = "" Then
			With getfileOpen
				.Title = "Cохранение файла"
			End With
			
			With getfileSave
				.Title = "Cохранение файла"
			End With
			
			With getfileOpen
				.Filter = "Фаилы (*.rps)|*.rps|Все файлы (*.*)|*.*"
			End With
			With getfileSave
				.Filter = "Фаилы (*.rps)|*.rps|Все файлы (*.*)|*.*"
			End With
			
			' A failure while the dialog is shown goes to label 999, which resumes at 99 and
			' leaves without touching any file.
			On Error GoTo 999
			If getfileSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
			getfileOpen.FileName = getfileSave.FileName
			sys9 = sys8
			On Error GoTo WriteE
			
			
			
			sf = getfileOpen.FileName
			' An empty name writes nothing, and the next save asks again.
			If sf = "" Then Exit Sub
			Me.Text = "ZENMETRO - Расчет подпорной стены ( " & sf & " )"
		End If
		
4:
		' Output mode truncates an existing file, so a save that stops partway leaves only the
		' values written before the error.
		FileOpen(1, sf, OpenMode.Output)
44:
		' This line is reached in two ways. After opening sf, the test is false and nothing more
		' happens. From the jump at the i_krepy check, it opens the temporary file in stempdir_
		' instead.
		If i_krepy Then FileOpen(1, stempdir_ & "kr$$$.temp", OpenMode.Output)
		
		' From here on, any write error shows a message and resumes at WriteD, which still closes
		' file 1.
		On Error GoTo WriteE
		
		Dim vers As String
		
		Dim ts As Short
		Dim ww As Short
		
		vers = "WL_3.1.1"
		
		' Trims the version to its first two parts. Each pass drops the last character and stops
		' once a dot has been removed, so "WL_3.1.1" becomes "WL_3.1." and then "WL_3.1", which is
		' what gets written.
		For ww = 1 To 10
			vers = Strings.Left(vers, Len(vers) - 1)
			If Strings.Right(vers, 1) = "." Then vers = Strings.Left(vers, Len(vers) - 1) : Exit For
		Next ww
		
		WriteLine(1, vers)
		
		For ts = 0 To 20
			WriteLine(1, t1(ts).Text)
		Next ts
		WriteLine(1, Check2.CheckState)
		' These five values share one line, separated by commas, so a reader must take all five
		' from a single record.
		WriteLine(1, Text2(0).Text, Text3.Text, Text4.Text, Text5.Text, Text6.Text)
		For ts = 24 To 25
			WriteLine(1, Text2(ts).Text)
		Next ts
		
		' Str gives a non-negative index a leading space, so 2 is written as " 2", while no
		' selection gives "-1".
		WriteLine(1, Str(Combo1.SelectedIndex))
		
		WriteLine(1, Text1(1).Text)
		WriteLine(1, Text1(2).Text)
		
		WriteLine(1, Combo2.Text)
		WriteLine(1, Text1(20).Text)
		
		WriteLine(1, m_f03.Checked)
		WriteLine(1, m_f025.Checked)
		WriteLine(1, m_f04.Checked)
		WriteLine(1, m_f035.Checked)
		WriteLine(1, m_f05.Checked)
		WriteLine(1, m_f045.Checked)
		WriteLine(1, m_f06.Checked)
		WriteLine(1, m_f055.Checked)
		WriteLine(1, m_q_opt.Checked)
		
		WriteLine(1, t1(21).Text)
		
		' Row 0 is skipped. For each following row, a cell is chosen by setting Row and Col before
		' reading Text, and columns 0 to 4 are written row by row.
		For ww = 1 To ms1.Rows - 1
			ms1.Row = ww
			For ts = 0 To 4
				ms1.Col = ts
				WriteLine(1, ms1.Text)
			Next ts
		Next ww
		
		WriteLine(1, t1(22).Text)
		WriteLine(1, Label18.Visible)
		
		For ts = 6 To 10
			WriteLine(1, Text2(ts).Text)
		Next ts
		
		WriteLine(1, m_shirina_nepr.Text)
		WriteLine(1, m_shirina_prod.Text)
		WriteLine(1, m_kf_nagr.Text)
		
		WriteLine(1, m_tr_raschet.Checked)
		
		WriteLine(1, t1(23).Text)
		WriteLine(1, t1(24).Text)
		WriteLine(1, Text2(3).Text)
		WriteLine(1, Text2(4).Text)
		WriteLine(1, Text2(5).Text)
		WriteLine(1, Combo6.Text)
		WriteLine(1, m_otpor.Checked)
		
		WriteLine(1, t1(25).Text)
		
		WriteLine(1, m_yc1.Checked)
		WriteLine(1, m_yc2.Checked)
		WriteLine(1, m_yc3.Checked)
		WriteLine(1, m_yc4.Checked)
		WriteLine(1, m_yc5.Checked)
		WriteLine(1, m_yn12.Checked)
		WriteLine(1, m_yn115.Checked)
		WriteLine(1, m_yn11.Checked)
		WriteLine(1, m_f075.Checked)
		WriteLine(1, m_yc6.Checked)
		
		' A second pass over the same rows writes columns 5 to 7, so the two parts of a row lie
		' far apart in the file. A grid with 4 rows adds 3 × 3 = 9 lines here, after the 3 × 5 =
		' 15 lines of the first pass.
		For ww = 1 To ms1.Rows - 1
			ms1.Row = ww
			For ts = 5 To 7
				ms1.Col = ts
				
				WriteLine(1, ms1.Text)
			Next ts
		Next ww
		
		For ts = 1 To 4
			WriteLine(1, sem.Item(ts).Checked)
		Next ts
		
		WriteLine(1, lin1.Checked)
		WriteLine(1, lin2.Checked)
		
		WriteLine(1, t1(26).Text)
		WriteLine(1, Label6.Item(1).Visible)
		WriteLine(1, t1(12).Visible)
		WriteLine(1, Check2.Enabled)
		WriteLine(1, m_trenie.Enabled)
		WriteLine(1, m_ves_betona.Text)
		
		
		WriteLine(1, t1(27).Text)
		
		WriteLine(1, t1(28).Text)
		
		WriteLine(1, Text20.Text)
		WriteLine(1, Text21.Text)
		WriteLine(1, Text21.ReadOnly)
		WriteLine(1, t1(6).ReadOnly)
		
		' The item count comes before the items so a reader knows how many lines belong to the
		' list, and the selected index follows them. For example, 3 items give the count, three
		' item lines, then the index.
		WriteLine(1, Combo3.Items.Count)
		
		
		For ts = 0 To Combo3.Items.Count - 1
			WriteLine(1, GetItemString(Combo3, ts))
		Next ts
		
		WriteLine(1, Combo3.SelectedIndex)
		WriteLine(1, fkk)
		
		WriteLine(1, m_bez_ml.Checked)
		
		WriteLine(1, Check3.CheckState)
		WriteLine(1, Text20.Visible)
		WriteLine(1, Text21.Visible)
		WriteLine(1, t1(29).Visible)
		WriteLine(1, Label35.Visible)
		
		WriteLine(1, t1(29).Text)
		WriteLine(1, stext20, stext21)
		
		WriteLine(1, m_e0.Checked)
		
		WriteLine(1, stgl.Checked)
		WriteLine(1, stgl1.Checked)
		
		WriteLine(1, stgl2.Checked)
		
		WriteLine(1, m_e1.Checked)
		WriteLine(1, m_e2.Checked)
		
		For ts = 0 To 8
			WriteLine(1, fki(ts))
		Next ts
		
		WriteLine(1, erer.Checked)
		WriteLine(1, m_oprokid.Checked)
		
		WriteLine(1, Op1.Checked)
		WriteLine(1, Op2.Checked)
		
		WriteLine(1, Combo4.SelectedIndex)
		WriteLine(1, Combo5.SelectedIndex)
		WriteLine(1, Combo7.SelectedIndex)
		WriteLine(1, Combo8.SelectedIndex)
		WriteLine(1, Combo9.SelectedIndex)
		WriteLine(1, Combo10.SelectedIndex)
		
		WriteLine(1, Text8(3).Text)
		WriteLine(1, Text8(2).Text)
		WriteLine(1, Text8(0).Text)
		
		WriteLine(1, Text23.Text)
		WriteLine(1, Text24.Text)
		
		' Back colours are stored as OLE colour integers through ColorTranslator.ToOle, in the
		' same order as the texts above.
		WriteLine(1, ColorTranslator.ToOle(Text8(3).BackColor))
		WriteLine(1, ColorTranslator.ToOle(Text8(2).BackColor))
		WriteLine(1, ColorTranslator.ToOle(Text8(0).BackColor))
		WriteLine(1, ColorTranslator.ToOle(Text23.BackColor))
		WriteLine(1, ColorTranslator.ToOle(Text24.BackColor))
		
		WriteLine(1, kprklkf1.Checked)
		
		WriteLine(1, m_f065.Checked)
		WriteLine(1, m_f07.Checked)
		WriteLine(1, m_sp1.Checked)
		WriteLine(1, m_sp2.Checked)
		WriteLine(1, m_sp.Text)
		
		WriteLine(1, Combo3.Enabled)
		
		WriteLine(1, m_bok_pos.Checked)
		WriteLine(1, m_bok_sp.Checked)
		
		WriteLine(1, tb1.Text)
		WriteLine(1, tb2.Text)
		WriteLine(1, tb3.Text)
		
		' From here on the values come from the grunt form, still in the same file and sequence.
		WriteLine(1, grunt.t1_10.Text)
		WriteLine(1, grunt.Text20.Text)
		WriteLine(1, grunt.Text21.Text)
		
		WriteLine(1, grunt.TextBox1.Text)
		WriteLine(1, grunt.TextBox2.Text)
		
		WriteLine(1, grunt._t1_24.Text)
		
		WriteLine(1, grunt._t1_29.Text)
		WriteLine(1, grunt._t1_6.Text)
		
		WriteLine(1, grunt.Check3.CheckState)
		' This uses the same count, items, index layout as Combo3 above, but each item is written
		' as the list object itself rather than through GetItemString.
		WriteLine(1, grunt.Combo3.Items.Count)
		
		For ts = 0 To grunt.Combo3.Items.Count - 1
			WriteLine(1, grunt.Combo3.Items(ts))
		Next ts
		
		WriteLine(1, grunt.Combo3.SelectedIndex)
		WriteLine(1, grunt.Combo3.Enabled)
		WriteLine(1, grunt.Text20.Visible)
		WriteLine(1, grunt.Text21.Visible)
		WriteLine(1, grunt._t1_29.Visible)
		WriteLine(1, grunt.Label35.Visible)
		
		' The grid is written as its column count, its row count, then every cell column by
		' column. With 3 columns and 4 rows, the 12 cells follow as column 0's four rows, then
		' column 1's, then column 2's.
		WriteLine(1, grunt.dgv1.ColumnCount)
		WriteLine(1, grunt.dgv1.RowCount)
		For ts = 0 To grunt.dgv1.ColumnCount - 1
			For ww = 0 To grunt.dgv1.RowCount - 1
				' DBNull cells, and cells whose value compares equal to Nothing under late
				' binding, are written as empty strings. Each cell therefore still takes exactly
				' one line, and the reader's count stays columns × rows.
				If Not IsDBNull(grunt.dgv1.Item(ts, ww).Value) AndAlso grunt.dgv1.Item(ts, ww).Value <> Nothing Then
					WriteLine(1, grunt.dgv1.Item(ts, ww).Value.ToString)
				Else
					WriteLine(1, "")
				End If
			Next
		Next
		
		
		WriteLine(1, grunt.m_yn12_.Checked)
		WriteLine(1, grunt.m_yn115_.Checked)
		WriteLine(1, grunt.m_yn11_.Checked)
		
		WriteLine(1, grunt.stgl_.Checked)
		WriteLine(1, grunt.stgl1_.Checked)
		
		WriteLine(1, grunt._sem1.Checked)
		WriteLine(1, grunt._sem2.Checked)
		WriteLine(1, grunt._sem3.Checked)
		WriteLine(1, grunt._sem4.Checked)
		
		WriteLine(1, grunt.CheckBox1.Checked)
		WriteLine(1, grunt.TextBox3.Text)
		WriteLine(1, grunt.m_udel.Checked)
		WriteLine(1, grunt.rb1.Checked)
		WriteLine(1, grunt.rb2.Checked)
		WriteLine(1, grunt.m_shirina_prod.Checked)
		WriteLine(1, grunt.m_shirina_nepr.Checked)
		WriteLine(1, grunt.m_kf_nagr.Text)
		WriteLine(1, grunt.Combo1.SelectedIndex)
		
		WriteLine(1, grunt._Text2_24.Text)
		WriteLine(1, grunt._Text2_25.Text)
		
		WriteLine(1, grunt._Text2_32.Text)
		WriteLine(1, grunt._Text2_33.Text)
		WriteLine(1, grunt._Text2_34.Text)
		
		WriteLine(1, grunt.Combo2.SelectedIndex)
		WriteLine(1, grunt.Combo6.SelectedIndex)
		WriteLine(1, grunt.Combo5.SelectedIndex)
		WriteLine(1, grunt._Text2_3.Text)
		' Constant 1s are written in these two slots, and again below, whatever the forms hold;
		' the values after them rely on those slots being there.
		WriteLine(1, 1)
		WriteLine(1, 1)
		WriteLine(1, grunt._Text1_20.Text)
		WriteLine(1, grunt._Text1_1.Text)
		WriteLine(1, grunt._Text1_4.Text)
		WriteLine(1, grunt.Combo8.SelectedIndex)
		WriteLine(1, grunt._Text1_0.Text)
		WriteLine(1, grunt._Text1_3.Text)
		WriteLine(1, grunt.Combo4.SelectedIndex)
		WriteLine(1, 1)
		WriteLine(1, 1)
		WriteLine(1, grunt.CheckBox3.Checked)
		WriteLine(1, grunt.Check4.Checked)
		WriteLine(1, grunt._Text8_1.Text)
		WriteLine(1, grunt._Text8_0.Text)
		WriteLine(1, grunt._Text8_3.Text)
		WriteLine(1, grunt._Text8_2.Text)
		WriteLine(1, grunt.Text24.Text)
		WriteLine(1, grunt.Text23.Text)
		WriteLine(1, ColorTranslator.ToOle(grunt._Text8_1.BackColor))
		WriteLine(1, ColorTranslator.ToOle(grunt._Text8_0.BackColor))
		WriteLine(1, ColorTranslator.ToOle(grunt._Text8_3.BackColor))
		WriteLine(1, ColorTranslator.ToOle(grunt._Text8_2.BackColor))
		WriteLine(1, ColorTranslator.ToOle(grunt.Text24.BackColor))
		WriteLine(1, ColorTranslator.ToOle(grunt.Text23.BackColor))
		WriteLine(1, grunt.TextBox4.Text)
		WriteLine(1, ColorTranslator.ToOle(grunt.TextBox4.BackColor))
		WriteLine(1, grunt.Label9.Visible)
		WriteLine(1, grunt.Label9.Text)
		WriteLine(1, grunt.RadioButton1.Checked)
		WriteLine(1, grunt.RadioButton2.Checked)
		WriteLine(1, grunt.RadioButton3.Checked)
		WriteLine(1, grunt.RadioButton4.Checked)
		WriteLine(1, grunt.RadioButton5.Checked)
		WriteLine(1, grunt.TextBox7.Text)
		WriteLine(1, grunt.Label11.Text)
		WriteLine(1, grunt.Label12.Text)
		WriteLine(1, grunt.TextBox5.Text)
		WriteLine(1, grunt.CheckBox4.Checked)
		WriteLine(1, grunt.RadioButton6.Checked)
		WriteLine(1, grunt.RadioButton7.Checked)
		WriteLine(1, grunt.ComboBox1.SelectedIndex)
		WriteLine(1, grunt.TextBox11.Text)
		WriteLine(1, grunt.TextBox12.Text)
		WriteLine(1, grunt.TextBox13.Text)
		WriteLine(1, grunt.TextBox14.Text)
		WriteLine(1, grunt.TextBox15.Text)
		WriteLine(1, grunt.TextBox16.Text)
		WriteLine(1, grunt.TextBox10.Text)
		WriteLine(1, grunt.Label15.Text)
		WriteLine(1, grunt.Label16.Text)
		WriteLine(1, ColorTranslator.ToOle(grunt.TextBox11.BackColor))
		WriteLine(1, ColorTranslator.ToOle(grunt.TextBox12.BackColor))
		WriteLine(1, ifr)
		WriteLine(1, ifr_row)
		
		WriteLine(1, grunt.CheckBox6.Checked)
		WriteLine(1, grunt.TextBox17.Text)
		WriteLine(1, ColorTranslator.ToOle(grunt.TextBox17.BackColor))
		WriteLine(1, m_geotegh1.Checked)
		WriteLine(1, m_geotegh2.Checked)
		WriteLine(1, m_geotegh3.Checked)
		WriteLine(1, fkk_)
		WriteLine(1, m_sdvig_ydk.Checked)
		' Error trapping is switched off before closing, so a failure in FileClose on the normal
		' path is not routed to WriteE.
		On Error GoTo 0
WriteD: 
		FileClose(1)
99:
		Exit Sub
' Write errors land here. After the message, Resume WriteD closes file 1 and the method ends,
' leaving sf and the caption as already set.
WriteE: 
		MsgBox("Ошибка записи файла", MsgBoxStyle.Critical, "Сохранение данных")
		Resume WriteD
999:
		' This is reached only from a dialog failure; it clears the error and leaves through label
		' 99 without closing a file.
		Resume 99
	End Sub

	''' <summary>
	''' Save as: sohr asks for a name while sf is empty; a cancelled dialog keeps the current one.
	''' </summary>
	Private Sub sohrk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sohrk.Click
		' The old name is kept so it can be put back, and clearing sf makes sohr_Click show the
		' save dialog.
		Dim sf_ As String = sf
		sf = ""
		sohr_Click(sohr, New System.EventArgs())
		' sf is still empty here when no name was chosen, or when i_krepy made sohr_Click skip the
		' dialog, and in both cases the old name returns. After a write error, the newly chosen
		' name stays.
		If sf = "" Then sf = sf_
	End Sub
End Class
