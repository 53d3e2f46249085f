Imports wall

''' <summary>grunt's steel tab: the catalogues from data.mdb and Button8's check of a section.</summary>
Public Class CatalogueTests

    ''' <summary>Opens grunt from Form1's menu (kl hidden, so the depth is not cut to 2 mm) with two
    ''' layers, γ = 1.8, φ = 20°, c = 0, under a 2000 mm excavation (the unregistered limit) and no
    ''' surcharge, goes to
    ''' its steel tab, runs the body, then closes grunt (it only hides) and puts back kl and the
    ''' catalogue choice.</summary>
    Private Shared Sub OnSteelTab(ByVal body As Action(Of grunt))
        UI.Run(Sub()
                   Dim f1 = wall.My.MyProject.Forms.Form1
                   Dim g = wall.My.MyProject.Forms.grunt
                   f1.Show()
                   Dim kl = f1.kl.Visible
                   Try
                       f1.kl.Visible = False
                       f1.m_krep.PerformClick()
                       g.t1_10.Text = "2"
                       g.Command6.PerformClick()
                       For r = 0 To 1
                           Dim row = {"ИГЭ" & (r + 1), If(r = 0, "1000", "10000"), "1.8", "1.8", "0", "0", "20", "20", "", "", ""}
                           For c = 0 To 10 : g.dgv1.Item(c, r).Value = row(c) : Next
                       Next
                       g.TextBox1.Text = "2000"
                       g.CheckBox1.Checked = False : g.CheckBox4.Checked = False : g.Check3.Checked = False
                       g.Combo3.SelectedIndex = 4
                       g._t1_6.Text = ""
                       g.Tab1.SelectedIndex = 2
                       body(g)
                   Finally
                       g.RadioButton6.Checked = True : g.m_yn115_.PerformClick()
                       g.Close()
                       wall.My.MyProject.Forms.Form3.Hide()
                       f1.kl.Visible = kl
                       ifr = 0 : ifr_row = -1
                   End Try
               End Sub)
    End Sub

    ''' <summary>Clicks Button6 and, in the chooser Form10, the k-th document once the window
    ''' manager's activation has shown it.</summary>
    Private Shared Sub ChooseDocument(ByVal g As grunt, ByVal k As Integer)
        Dim t As New Timer With {.Interval = 50}
        ' Clicked on every tick while the chooser is open: a click before it is ready does nothing.
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.OfType(Of Form10)().FirstOrDefault()
                               If f Is Nothing OrElse Not f.Visible Then Return
                               Dim b = CType(f.Controls.Find("Button" & k, True)(0), Button)
                               If b.Visible Then b.PerformClick()
                           End Sub
        t.Start()
        g.Button6.PerformClick()
        t.Stop()
    End Sub

    ''' <summary>The design moment per metre of wall that grunt's Command3 left in nmspr.</summary>
    Private Shared Function M(ByVal g As grunt) As Single
        Return CSng(GetType(grunt).GetField("nmspr", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(g))
    End Function

    Private Shared Function RowOf(ByVal g As grunt, ByVal c0 As String, Optional ByVal c1 As String = Nothing) As Integer
        For i = 0 To g.DBGrid2.RowCount - 1
            If g.DBGrid2(0, i).Value.ToString = c0 AndAlso (c1 Is Nothing OrElse g.DBGrid2(1, i).Value.ToString = c1) Then Return i
        Next
        Return -1
    End Function

    <Fact>
    Public Sub PipeFromChooserIsCheckedIntoReportThenPicked()
        OnSteelTab(Sub(g)
                       ChooseDocument(g, 1)
                       Assert.Equal("Трубы стальные электросварные прямошовные ГОСТ 10704-91", g.GroupBox7.Text)
                       Assert.Equal({"Наружный диаметр, мм", "Cтенка, мм", "Масса 1м, кг"}, g.DBGrid2.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray())
                       g.ComboBox1.SelectedIndex = 1
                       g.RadioButton6.Checked = True
                       g.CheckBox6.Checked = True
                       g.CheckBox5.Checked = True
                       g.DBGrid2.CurrentCell = g.DBGrid2(0, RowOf(g, "219", "6"))
                       g.Button8.PerformClick()
                       ' 219x6, pitch = D: W = π(D⁴-d⁴)/32/D, Ry = 245 MPa / Ym in t/m2, Yc = Yn = 1.
                       Dim W = Math.PI * (0.219 ^ 4 - 0.207 ^ 4) / 32 / 0.219
                       Dim Ry = 245 * 101.9716212978 / 1.025
                       Assert.Equal(Format(M(g) * 0.219 / W / Ry, "0.0##"), g.TextBox12.Text)
                       Dim report = wall.My.MyProject.Forms.Form3.R1.Text
                       Assert.Contains("Сечение: Труба " & Format(219, "0.0") & "x" & Format(6, "0.0"), report)
                       Assert.Contains("Условие (41) СП16.13330.2017", report)

                       g.RadioButton7.Checked = True
                       g.Button8.PerformClick()
                       Dim picked = g.DBGrid2.CurrentCell.RowIndex
                       Assert.Contains("Подбор сечения: Подобрано сечение труба " & Format(Val(g.DBGrid2(0, picked).Value), "0.0") & "x" & Format(Val(g.DBGrid2(1, picked).Value), "0.0"), UI.Dialogs.Last())
                       Assert.True(CDbl(g.TextBox12.Text) <= 1 AndAlso CDbl(g.TextBox11.Text) <= 1)
                       g.RadioButton6.Checked = True
                       g.DBGrid2.CurrentCell = g.DBGrid2(0, picked - 1)
                       g.Button8.PerformClick()
                       Assert.True(CDbl(g.TextBox12.Text) > 1 OrElse CDbl(g.TextBox11.Text) > 1)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TroughSheetPileIsChecked()
        OnSteelTab(Sub(g)
                       g.Button7.PerformClick()
                       Assert.Equal("Шпунт корытного типа", g.GroupBox7.Text)
                       Assert.Equal(11, g.DBGrid2.RowCount)
                       Assert.False(g.TextBox10.Visible)
                       g.ComboBox1.SelectedIndex = 3
                       g.RadioButton6.Checked = True
                       g.CheckBox5.Checked = False
                       g.DBGrid2.CurrentCell = g.DBGrid2(0, RowOf(g, "Л5"))
                       g.Button8.PerformClick()
                       ' Л5: W = 3000 cm3 per metre, flange 21 mm, so С345 gives Ry = 305 MPa.
                       Assert.Equal(Format(M(g) / 0.003 / (305 * 101.9716212978 / 1.025), "0.0##"), g.TextBox12.Text)
                       Assert.NotEqual("---", g.TextBox17.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub WallOutsideTheGradesRangeIsRefused()
        OnSteelTab(Sub(g)
                       ChooseDocument(g, 4)
                       g.ComboBox1.SelectedIndex = 0
                       g.RadioButton6.Checked = True
                       g.CheckBox6.Checked = True
                       g.DBGrid2.CurrentCell = g.DBGrid2(0, RowOf(g, "108", "5"))
                       g.Button8.PerformClick()
                       Assert.Equal("Расчет сечения: Согласно приложения В.3 СП16.13330.2017 марка стали С235 для толщин элементов от 2мм до 4мм.", UI.Dialogs.Last())
                       Assert.Equal("---", g.TextBox12.Text)
                   End Sub)
    End Sub

    ''' <summary>Picking a sheet pile judges each row by its own profile: with the grid on Л5-УМ (flange
    ''' 23 mm, beyond С245's 20 mm) the next rows are still candidates.</summary>
    <Fact>
    Public Sub SheetPilePickReadsEachRowsProfile()
        OnSteelTab(Sub(g)
                       g.Button7.PerformClick()
                       g.ComboBox1.SelectedIndex = 1
                       g.RadioButton7.Checked = True
                       g.Button8.PerformClick()
                       Assert.Equal("Подбор сечения: Подобрано сечение " & g.DBGrid2(0, 1).Value.ToString & " по " & g.DBGrid2(1, 1).Value.ToString, UI.Dialogs.Last())
                   End Sub)
    End Sub

    ''' <summary>A pipe sheet pile takes its diameter and wall from the designation "ШТС 530x10".</summary>
    <Fact>
    Public Sub PipeSheetPileSizesComeFromItsDesignation()
        OnSteelTab(Sub(g)
                       g.Button9.PerformClick()
                       g.ComboBox1.SelectedIndex = 1
                       g.CheckBox6.Checked = True
                       g.DBGrid2.CurrentCell = g.DBGrid2(0, RowOf(g, "ШТС 530x10"))
                       g.Button8.PerformClick()
                       Dim W = Math.PI * (0.53 ^ 4 - 0.51 ^ 4) / 32 / 0.53
                       Assert.Equal(Format(M(g) * 0.53 / W / (245 * 101.9716212978 / 1.025), "0.0##"), g.TextBox12.Text)
                   End Sub)
    End Sub

    ''' <summary>The raised responsibility level ("Повышенный") counts with Yn = 1.1, as Form1's first level.</summary>
    <Fact>
    Public Sub RaisedResponsibilityLevelCountsYn()
        OnSteelTab(Sub(g)
                       g.Button7.PerformClick()
                       g.ComboBox1.SelectedIndex = 3
                       g.DBGrid2.CurrentCell = g.DBGrid2(0, RowOf(g, "Л5"))
                       g.m_yn12_.PerformClick()
                       g.Button8.PerformClick()
                       Assert.Equal(Format(1.1 * M(g) / 0.003 / (305 * 101.9716212978 / 1.025), "0.0##"), g.TextBox12.Text)
                   End Sub)
    End Sub
End Class
