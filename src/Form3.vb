' Shows calculation reports in the rich text box R1 and saves or opens them as an RTF file whose
' path is carried in the form's title. On load and on each activation the title is rebuilt from
' Form1's title. It becomes a path ending in "rtf )" when Form1 holds a project, and plain "Отчет"
' otherwise. The save and open handlers read the path back out of that title and refuse to work
' while it is plain "Отчет". Menu handlers load one report at a time into R1 from files named by
' Form1.Text1(0).Text plus a fixed name and label Frame1 to match, while the size items set R1's
' font size. Closing clears R1 and hands focus back to grunt or Form1.
Partial Friend Class Form3
    Public Sub sohr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sohr.Click
        On Error GoTo err_
        ' A title of exactly "Отчет" means Form3_Load or Form3_Activated found no project name in
        ' Form1's title, so there is no target path and nothing is written.
        If Me.Text = "Отчет" Then
            Dim ches As Short = MsgBox("Сохраните предварительно расчет !", MsgBoxStyle.Exclamation, "Сохранение отчета")
            Exit Sub
        End If

        ' LCase makes the suffix test case-insensitive. Mid strips the 9-character prefix "Отчеты
        ' ( " and the trailing " )": for the 19-character title "Отчеты ( C:\a.rtf )", Mid from 10
        ' for 19 - 11 = 8 characters yields "C:\a.rtf". SaveFile given only a path writes R1's
        ' content as RTF.
        If LCase(Microsoft.VisualBasic.Right(Me.Text, 5)) = "rtf )" Then
            R1.SaveFile(Microsoft.VisualBasic.Mid(Me.Text, 10, Microsoft.VisualBasic.Len(Me.Text) - 11))
        End If
        Dim fline As Short = MsgBox("Отчет сохранен !", MsgBoxStyle.Information, "Сохранение отчета")
        Exit Sub
' Any error raised above, such as a failed write, lands here and is reported with Err.Description;
' nothing is retried.
err_:
        MsgBox("Не могу сохранить отчет! " & Err.Description, MsgBoxStyle.Critical, "Отчет")
    End Sub
    Public Sub o_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles o.Click
        On Error GoTo err_
        If Me.Text = "Отчет" Then
            Dim ches As Short = MsgBox("Сохраните предварительно расчет !", MsgBoxStyle.Exclamation, "Сохранение отчета")
            Exit Sub
        End If
        If LCase(Microsoft.VisualBasic.Right(Me.Text, 5)) = "rtf )" Then
            ' The path is taken from the title in the same way as in sohr_Click, so both handlers
            ' write the same file.
            Dim at As String = Microsoft.VisualBasic.Mid(Me.Text, 10, Microsoft.VisualBasic.Len(Me.Text) - 11)
            R1.SaveFile(at)
            ' Process.Start on the just-saved path opens it with the application the system
            ' associates with .rtf files; saving first makes the opened file match what R1 shows.
            Process.Start(at)
        End If
        Exit Sub
err_:
        MsgBox("Не могу открыть отчет! " & Err.Description, MsgBoxStyle.Critical, "Отчет")
    End Sub
    ''' <summary>
    ''' Runs each time the form gains focus, so the title follows the project currently named in
    ''' Form1 even if that changed while Form3 stayed open.
    ''' </summary>
    Private Sub Form3_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Dim ff As String = Form1.Text
        If LCase(Microsoft.VisualBasic.Right(Form1.Text, 5)) = "rps )" Then
            ' Builds the title from the main window's title when it ends in "rps )". Mid from
            ' character 33 drops the first 32 characters (of the 36-character prefix that Open
            ' and Save in Form1.OpenProject and Form1.SaveProject write, "ы ( " stays), and the
            ' length Len - 37 also drops the trailing "rps )", which is then replaced by "rtf )":
            ' "Отчеты ( <path>.rtf )".
            Me.Text = "Отчет" & Microsoft.VisualBasic.Mid(Form1.Text, 33, Microsoft.VisualBasic.Len(Form1.Text) - 37) & "rtf )"
        Else
            ' Without the "rps )" suffix the title falls back to plain "Отчет", which sohr_Click
            ' and o_Click treat as having no target file.
            Me.Text = "Отчет"
        End If
    End Sub
    ''' <summary>
    ''' Same title rule as Form3_Activated, applied when the form is first loaded so the title is
    ''' already set before the first activation.
    ''' </summary>
    Private Sub Form3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If LCase(Microsoft.VisualBasic.Right(Form1.Text, 5)) = "rps )" Then
            Me.Text = "Отчет" & Microsoft.VisualBasic.Mid(Form1.Text, 33, Microsoft.VisualBasic.Len(Form1.Text) - 37) & "rtf )"
        Else
            Me.Text = "Отчет"
        End If
    End Sub
    Private Sub Form3_Resize(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Resize
    End Sub
    Private Sub Form3_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub
    Public Sub m_stena_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_stena.Click
        On Error GoTo err_
        ' The file name is appended with no separator inserted. LoadFile(String) reads the file as
        ' RTF, so each of these files must hold RTF whatever its extension. Mono fails to replace the
        ' text while the focused box holds a selection of several lines (Windows does not): the
        ' selection is dropped first, here and wherever the text is replaced.
        R1.Select(0, 0)
        R1.LoadFile(Form1.Text1(0).Text & "sys$$$.rrr")
        ' The caption is changed only after LoadFile succeeds; on failure control jumps to err_,
        ' so Frame1 still names the report shown before.
        Frame1.Text = "Расчет стены"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет стены ! " & Err.Description, MsgBoxStyle.Critical, "Расчет")
    End Sub

    ''' <summary>
    ''' The S2 to S5 handlers differ only in the file suffix, the Frame1 caption and the error text;
    ''' each reads from the same folder prefix taken from Form1.Text1(0).Text.
    ''' </summary>
    Public Sub s1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles s1.Click
        On Error GoTo err_
        R1.Select(0, 0)
        R1.LoadFile(Form1.Text1(0).Text & "sys$$$s2.rrr")
        Frame1.Text = "Сетка S2"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет сетки S2 ! " & Err.Description, MsgBoxStyle.Critical, "Армирование")
    End Sub
    Public Sub s3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles s3.Click
        On Error GoTo err_
        R1.Select(0, 0)
        R1.LoadFile(Form1.Text1(0).Text & "sys$$$s3.rrr")
        Frame1.Text = "Сетка S3"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет сетки S3 ! " & Err.Description, MsgBoxStyle.Critical, "Армирование")
    End Sub
    Public Sub s4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles s4.Click
        On Error GoTo err_
        R1.Select(0, 0)
        R1.LoadFile(Form1.Text1(0).Text & "sys$$$s4.rrr")
        Frame1.Text = "Сетка S4"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет сетки S4 ! " & Err.Description, MsgBoxStyle.Critical, "Армирование")
    End Sub
    Public Sub s5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles s5.Click
        On Error GoTo err_
        R1.Select(0, 0)
        R1.LoadFile(Form1.Text1(0).Text & "sys$$$s5.rrr")
        Frame1.Text = "Сетка S5"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет сетки S5 ! " & Err.Description, MsgBoxStyle.Critical, "Армирование")
    End Sub
    Public Sub shr8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shr8.Click
        ' The six size items act as a radio group: each handler clears the other five and checks
        ' its own, so exactly one is checked after any of them runs.
        shr8.Checked = True
        shr9.Checked = False
        shr10.Checked = False
        shr11.Checked = False
        shr12.Checked = False
        shr14.Checked = False

        ' FontChangeSize returns a font like R1.Font but at the given point size, and that font is
        ' assigned back to R1; redss is called only after the new font is in place.
        R1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(R1.Font, 8)

        redss()
    End Sub
    Public Sub shr9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shr9.Click
        shr8.Checked = False
        shr9.Checked = True
        shr10.Checked = False
        shr11.Checked = False
        shr12.Checked = False
        shr14.Checked = False

        R1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(R1.Font, 9)

        redss()
    End Sub
    Public Sub shr10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shr10.Click
        shr8.Checked = False
        shr9.Checked = False
        shr10.Checked = True
        shr11.Checked = False
        shr12.Checked = False
        shr14.Checked = False

        R1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(R1.Font, 10)

        redss()
    End Sub
    Public Sub shr11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shr11.Click
        shr8.Checked = False
        shr9.Checked = False
        shr10.Checked = False
        shr11.Checked = True
        shr12.Checked = False
        shr14.Checked = False

        R1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(R1.Font, 11)

        redss()
    End Sub
    Public Sub shr12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shr12.Click
        shr8.Checked = False
        shr9.Checked = False
        shr10.Checked = False
        shr11.Checked = False
        shr12.Checked = True
        shr14.Checked = False

        R1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(R1.Font, 12)

        redss()
    End Sub
    Public Sub shr14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles shr14.Click
        shr8.Checked = False
        shr9.Checked = False
        shr10.Checked = False
        shr11.Checked = False
        shr12.Checked = False
        shr14.Checked = True

        R1.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(R1.Font, 14)

        redss()
    End Sub

    Private Sub m_armirovanie_Click(sender As Object, e As EventArgs) Handles m_armirovanie.Click

    End Sub

    Private Sub m_sv_ndm1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub m_sv_ndm_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub erkr1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub erkr0_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub m_kr_jb_Click(sender As Object, e As EventArgs) Handles m_kr_jb.Click
        ' R1 is made visible before the error handler is armed, so it becomes visible even when
        ' the load then fails; m_sv_ndm_Click_1 does the same, while the other load handlers leave
        ' visibility as it is.
        R1.Visible = True
        On Error GoTo err_
        R1.Select(0, 0)
        R1.LoadFile(Form1.Text1(0).Text & "sysvamax.rrr")

        Frame1.Text = "Расчет ж/б элемента крепи"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет ж/б элемента крепи! " & Err.Description, MsgBoxStyle.Critical, "Расчет ж/б элемента крепи")
    End Sub

    Private Sub m_sv_ndm_Click_1(sender As Object, e As EventArgs) Handles m_sv_ndm.Click
        R1.Visible = True
        On Error GoTo err_
        R1.Select(0, 0)
        ' Unlike the other reports this one is read from an .rtf file, still under the
        ' Form1.Text1(0).Text prefix.
        R1.LoadFile(Form1.Text1(0).Text & "ndmax_sv_sys$$$.rtf")

        Frame1.Text = "Расчет ж/б элемента крепи по НДМ"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет ж/б элемента крепи по НДМ! " & Err.Description, MsgBoxStyle.Critical, "Расчет ж/б элемента крепи")
    End Sub

    Private Sub m_krep_Click(sender As Object, e As EventArgs) Handles m_krep.Click
        On Error GoTo err_
        R1.Select(0, 0)
        ' m_krep_Click and m_stal_Click follow the same load, caption and error pattern with
        ' sys1$$$.rrr and sys2$$$.rrr.
        R1.LoadFile(Form1.Text1(0).Text & "sys1$$$.rrr")

        Frame1.Text = "Расчет заделки"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет заделки! " & Err.Description, MsgBoxStyle.Critical, "Расчет")
    End Sub


    Private Sub m_stal_Click(sender As Object, e As EventArgs) Handles m_stal.Click
        On Error GoTo err_
        R1.Select(0, 0)
        R1.LoadFile(Form1.Text1(0).Text & "sys2$$$.rrr")

        Frame1.Text = "Расчет cтального элемента"

        Exit Sub
err_:
        MsgBox("Не могу загрузить расчет стального сечения! " & Err.Description, MsgBoxStyle.Critical, "Расчет")
    End Sub

    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the text, its selection dropped first (see m_stena_Click), before closing. Focus
        ' then returns to grunt when m_raschet_krepi is enabled, otherwise to Form1.
        R1.Select(0, 0)
        R1.Text = ""
        If m_raschet_krepi.Enabled = True Then
            grunt.Activate()
        Else : Form1.Activate()
        End If
    End Sub


End Class
