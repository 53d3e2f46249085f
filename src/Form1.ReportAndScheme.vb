Imports Microsoft.VisualBasic.Compatibility.VB6.Support

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>Scheme: Form_gr draws the wall from the values raschet stored.</summary>
    Private Sub Command14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Click
        Form_gr.Show()
        Form_gr.Activate()
    End Sub

    ''' <summary>
    ''' Report: the text raschet wrote to t2 goes to Form3.R1 with its emphasis, the figures of
    ''' Form_gr's presets (i_gra 1 to 4) are pasted before their captions, and the report is saved
    ''' as stempdir_ &amp; "sys$$$.rrr", the file Form3's "Расчет стены" reloads.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim lij1, i As Int16
        Dim ris_() As String = {"", "Рис.1 ", "Рис.3 Схема нагрузок на стену по I группе ПС", "Рис.4 Схема нагрузок на стену по II группе ПС", "Рис.5 Усилия в сечениях по I группе ПС"}
        Dim bt(7) As Boolean
        Dim bpr As Boolean = Form_gr.Option1.Checked
        For i = 1 To 7
            bt(i) = CType(Form_gr.Tb1.Items("ToolStripButton" & i), ToolStripButton).Checked
        Next

        ' Mono keeps the old formatting when the same text is set again (Windows replaces it), and
        ' SelectionFont is then Nothing for mixed fonts: the box is emptied first. Mono also fails to
        ' replace the text while the focused box holds a selection of several lines: the selection
        ' is dropped first.
        Form3.R1.Select(0, 0)
        Form3.R1.Clear()
        Form3.R1.Text = t2.Text
        Form3.R1.Refresh()
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = Len(Form3.R1.Text)
        Form3.R1.SelectionColor = Color.Black
        Form3.R1.SelectionFont = FontChangeBold(Form3.R1.SelectionFont, False)
        Form3.R1.SelectionFont = FontChangeUnderline(Form3.R1.SelectionFont, False)
        redss()
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0
        Form3.R1.Font = FontChangeSize(Form3.R1.Font, 10)
        redss()

        On Error GoTo L2
        For i = 1 To 4
            i_gra = i
            Form_gr.Timer1.Enabled = True
            Do While i_gra <> 0
                Application.DoEvents()
            Loop
            lij1 = InStr(1, Form3.R1.Text, ris_(i))
            If lij1 > 0 Then
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetImage(Form_gr.p1.Image)
                Form3.R1.SelectionStart = lij1 - 2
                Form3.R1.SelectionLength = 0
                Form3.R1.Paste()
            End If
        Next
L0:
        Form3.R1.SelectionStart = 1
        Form3.R1.SelectionLength = 0
        Form3.m_stena.Enabled = True
        Form3.m_armirovanie.Enabled = True
        Form3.m_raschet_krepi.Enabled = False

        On Error GoTo L3
        Form3.R1.SaveFile(stempdir_ & "sys" & "$$$" & ".rrr")
        Form3.Show()
        Form3.Activate()
L1:
        My.Computer.Clipboard.Clear()
        Form_gr.Option1.Checked = bpr
        Form_gr.Option2.Checked = Not bpr
        For i = 1 To 7
            CType(Form_gr.Tb1.Items("ToolStripButton" & i), ToolStripButton).Checked = bt(i)
        Next
        On Error GoTo 0
        Exit Sub
L2:
        i = MsgBox(Err.Description & " Ошибка доступа к буферу обмена.", vbCritical, "Ошибка")
        Resume L0
L3:
        i = MsgBox("Ошибка сохранения отчета " & stempdir_ & "sys" & "$$$" & ".rrr. " & Err.Description, vbCritical, "Ошибка")
        Resume L1
    End Sub
End Class
