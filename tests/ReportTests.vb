Imports System.Drawing
Imports wall

Public Class ReportTests
    Private Shared calculated As Boolean

    ''' <summary>Once per run: types a plain wall (no tooth, no water, one soil layer) into Form1,
    ''' asks for the full report and clicks "Расчет".</summary>
    Private Shared Function CalculatedWall() As Form1
        Dim f = wall.My.MyProject.Forms.Form1
        f.Show()
        Assert.True(UI.PumpUntil(Function() f.Frame1.Enabled, 15))
        If calculated AndAlso f.t2.Text.Contains("*** Расчет ***") AndAlso f.Command14.Enabled Then Return f
        Dim v = Split("0.4 3 0.5 2.5 0.5 1 2 1.6 2.1 1.8 1 30 0.5 - - - - 0.5 0.3 0.2 0 0 10 0.5 0.5 1.9 32 0 0 0")
        For i = 0 To 29
            If v(i) <> "-" Then f.t1(i).Text = v(i)
        Next
        f.Check2.Checked = True
        f.Check3.Checked = False
        f.Text1(20).Text = "5"
        f.Text20.Text = "0.5" : f.Text21.Text = "2" : f.tb1.Text = "10"
        f.Text2(0).Text = "0" : f.Text3.Text = "0" : f.Text4.Text = "0" : f.Text5.Text = "0" : f.Text6.Text = "0"
        f.ms1.Rows = 2 : f.ms1.Row = 1
        Dim soil = Split("- Суглинок 5 30 1.8 1.9 30 0")
        For c = 1 To 7
            f.ms1.Col = c : f.ms1.Text = soil(c)
        Next
        f.Check1.Checked = True
        f.Command3.PerformClick()
        calculated = True
        Return f
    End Function

    <Fact>
    Public Sub SchemeDrawsTheCalculatedWall()
        UI.Run(Sub()
                   Dim f = CalculatedWall()
                   ' The results view hides the inputs' frame that holds "Схема".
                   If Not f.Command14.CanSelect Then f.Command9.PerformClick()
                   f.Command14.PerformClick()
                   Dim gr = wall.My.MyProject.Forms.Form_gr
                   ' The window manager activates it, which draws it.
                   Assert.True(UI.PumpUntil(Function() Form.ActiveForm Is gr, 5))
                   Dim b = CType(gr.p1.Image, Bitmap)
                   Dim inked = 0
                   For x = 0 To b.Width - 1 Step 2
                       For y = 0 To b.Height - 1 Step 2
                           If b.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then inked += 1
                       Next
                   Next
                   Assert.True(inked > 500, inked & " inked pixels")
                   gr.Close()
                   Assert.False(gr.Visible)
                   ' Water in the front soil (Hw = 2.2 between h2-h1 and h2) splits the left diagram
                   ' at the water level; the calculated ordinates stay for the next drawing.
                   calculated = False
                   f.tb1.Text = "2.2"
                   f.Command3.PerformClick()
                   Dim dx1 = Module1.dx1s
                   If Not f.Command14.CanSelect Then f.Command9.PerformClick()
                   f.Command14.PerformClick()
                   ' The diagrams' button draws them (twice if they are on already).
                   If gr.ToolStripButton3.Checked Then gr.ToolStripButton3.PerformClick()
                   gr.ToolStripButton3.PerformClick()
                   Assert.Equal(dx1, Module1.dx1s)
                   gr.Close()
                   ' With Q2 10⁹ m away its wedge cannot be drawn: the message comes once, not again
                   ' on the activation that closing it brings.
                   f.tb1.Text = "10" : f.Text20.Text = "1e9"
                   f.Command3.PerformClick()
                   f.Command14.PerformClick()
                   If gr.ToolStripButton7.Checked Then gr.ToolStripButton7.PerformClick()
                   UI.Dialogs.Clear()
                   gr.ToolStripButton7.PerformClick()
                   UI.PumpUntil(Function() False, 4)
                   Assert.Equal(1, UI.Dialogs.Where(Function(d) d.Contains("Ошибка отрисовки")).Count())
                   gr.Close()
                   f.Text20.Text = "0.5"
               End Sub)
    End Sub

    ''' <summary>"Отчет" on the calculated wall, with a report window left open closed first.</summary>
    Private Shared Function Report() As Form3
        Dim f = CalculatedWall()
        If wall.My.MyProject.Forms.Form3.Visible Then wall.My.MyProject.Forms.Form3.Close()
        f.Command1.PerformClick()
        Return wall.My.MyProject.Forms.Form3
    End Function

    Friend Shared Function Style(ByVal r As RichTextBox, ByVal marker As String) As String
        r.Select(r.Text.IndexOf(marker) + 1, 2)
        Return r.SelectionFont.Style.ToString() & "/" & r.SelectionColor.Name
    End Function

    ''' <summary>Selects several lines of the report as a user does: a click into the text, then
    ''' the keys.</summary>
    Private Shared Sub KeySelect(ByVal f3 As Form3, ByVal keys As String)
        f3.Activate()
        Assert.True(UI.PumpUntil(Function() Form.ActiveForm Is f3, 5))
        f3.R1.Focus()
        SendKeys.SendWait(keys)
        Dim r = f3.R1
        Assert.True(r.GetLineFromCharIndex(r.SelectionStart + r.SelectionLength) > r.GetLineFromCharIndex(r.SelectionStart))
    End Sub

    <Fact>
    Public Sub ReportShowsTheCalculationAndReloads()
        UI.Run(Sub()
                   Dim f3 = Report()
                   Assert.True(f3.Visible)
                   Assert.False(f3.m_raschet_krepi.Enabled)
                   Dim r = f3.R1
                   Assert.Contains("Рис.3 Схема нагрузок на стену по I группе ПС", r.Text)
                   Assert.Equal("Bold/Black", Style(r, "{Расчет"))
                   Assert.Equal("Bold/Blue", Style(r, "*** Расчет ***"))
                   Assert.Equal("Underline/Black", Style(r, "Рис.3"))
                   Assert.StartsWith("Regular/", Style(r, "Исходные данные"))

                   Dim rrr = Module1.stempdir_ & "sys$$$.rrr"
                   Assert.True(File.Exists(rrr))
                   r.Text = ""
                   f3.m_stena.PerformClick()
                   ' Mono writes the .rrr as plain text with "?" for Cyrillic; the rest comes back.
                   Assert.Contains("*** ", r.Text)
                   Assert.Equal("Расчет стены", f3.Frame1.Text)
                   f3.Close()

                   ' Closed as a user closes it, the report opens again with its emphasis.
                   f3 = Report()
                   Assert.True(f3.Visible)
                   Assert.Equal("Bold/Blue", Style(f3.R1, "*** Расчет ***"))
                   Assert.True(wall.My.MyProject.Forms.Form1.Visible)
                   ' With lines selected by keyboard (upwards from the end, or all), a new report
                   ' replaces the text, a sheet loads and the window closes.
                   KeySelect(f3, "^{END}+{UP}+{UP}+{UP}")
                   wall.My.MyProject.Forms.Form1.Command1.PerformClick()
                   Assert.Equal("Bold/Blue", Style(f3.R1, "*** Расчет ***"))
                   KeySelect(f3, "^a")
                   UI.Dialogs.Clear()
                   f3.m_stena.PerformClick()
                   Assert.Empty(UI.Dialogs)
                   KeySelect(f3, "^a")
                   f3.Close()
                   UI.PumpUntil(Function() False, 1)
                   Assert.True(wall.My.MyProject.Forms.Form1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub FontSizeKeepsTheTextAndEmphasis()
        UI.Run(Sub()
                   Dim f3 = Report()
                   Dim r = f3.R1
                   Dim t = r.Text
                   f3.shr14.PerformClick()
                   Assert.Equal(t, r.Text)
                   Assert.Equal(14, r.Font.Size)
                   Assert.True(f3.shr14.Checked And Not f3.shr10.Checked)
                   Assert.Equal("Bold/Blue", Style(r, "*** Расчет ***"))
                   f3.Close()
               End Sub)
    End Sub

    ''' <summary>The report is saved as RTF beside the project file whose name Form1's title
    ''' shows after Save as: the path is cut out of the title at the right places.</summary>
    <Fact>
    Public Sub SaveReportWritesTheRtfBesideTheProject()
        UI.Run(Sub()
                   Dim f = CalculatedWall()
                   Dim rps = Path.Combine(Path.GetTempPath(), "стена1.rps")
                   Dim rtf = Path.ChangeExtension(rps, "rtf")
                   File.Delete(rtf)
                   UI.Answers.Enqueue(rps)
                   f.sohrk.PerformClick()
                   Dim f3 = Report()
                   Assert.Equal("Отчеты ( " & rtf & " )", f3.Text)
                   f3.sohr.PerformClick()
                   Assert.True(UI.PumpUntil(Function() UI.Dialogs.LastOrDefault() = "Сохранение отчета: Отчет сохранен !", 3))
                   Assert.True(File.Exists(rtf))
                   f3.Close()
               End Sub)
    End Sub
End Class
