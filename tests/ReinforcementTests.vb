Imports wall

''' <summary>The reinforcement job: Form1's Command8 and grunt's Button4 start balka.exe and read 1.rmo.</summary>
Public Class ReinforcementTests
    ''' <summary>Required tension area of a 1 m strip, h and a as Form1 holds them (m, cm), by СП 63.</summary>
    Private Shared Function AreaOf(ByVal M As Double, ByVal h As Double, ByVal a As Double, ByVal Rb As Double, ByVal Rs As Double) As String
        Dim h0 = h * 100 - a, am = M * 100000 / (Rb * 100 * h0 ^ 2)
        Return Format(Rb * 100 * (1 - Math.Sqrt(1 - 2 * am)) * h0 / Rs, "0.00").Replace(",", ".")
    End Function

    ''' <summary>The boxes shown, less the demo mode's reminder, which its timer shows at any time.</summary>
    Private Shared Function Boxes() As String()
        Return UI.Dialogs.Where(Function(d) Not d.Contains("демонстрационном режиме")).ToArray()
    End Function

    ''' <summary>A wall that passes its checks (0.4 m stem 3 m high, base 2.1 m, loam), B20 and
    ''' A400, a = 4 cm; the panel opened, the wall calculated and reinforced; waits for Timer1.</summary>
    Private Shared Function Reinforce(ByVal f As Form1) As Boolean
        f.Show()
        UI.PumpUntil(Function() f.Frame1.Enabled AndAlso f.Frame2.Enabled, 15)
        Dim v() As String = {"0.3", "2.5", "0.6", "2.5", "0.4", "0", "1", "1.3", "2.1", "1.8", "1", "28", "0.4", "0", "0", "0", "0", "0", "0", "0", "0", "0.9", "10", "1", "1", "1.9", "30", "0", "0", "0"}
        f.Check2.Checked = True
        f.Check3.Checked = False
        f.Combo3.SelectedIndex = 4
        For i = 0 To 29
            f.t1(i).Text = v(i)
        Next
        f.Text20.Text = "0.5"
        f.Text21.Text = "3"
        f.Text2(0).Text = "0"
        For i = 6 To 10
            f.Text2(i).Text = "1"
        Next
        f.Text3.Text = "0" : f.Text4.Text = "0" : f.Text5.Text = "0" : f.Text6.Text = "0"
        f.tb1.Text = "10" : f.tb2.Text = "1" : f.tb3.Text = "1"
        Dim row() As String = {"1", "Суглинок", "5", "25", "1.8", "1.9", "28", "1.5"}
        f.ms1.Row = 1
        For i = 0 To 7
            f.ms1.Col = i
            f.ms1.Text = row(i)
        Next
        f.Check1.Checked = True
        For Each item In {f.stgl1, f.m_e1, f.m_yc1, f.m_geotegh2, f.sem(1), f.lin2}
            item.PerformClick()
        Next
        If Not f.m_bok_pos.Checked Then f.m_bok_pos.PerformClick()
        If Not f.m_otpor.Checked Then f.m_otpor.PerformClick()
        If Not f.m_oprokid.Checked Then f.m_oprokid.PerformClick()
        If f.m_bez_ml.Checked Then f.m_bez_ml.PerformClick()
        If f.m_q_opt.Checked Then f.m_q_opt.PerformClick()
        f.m_ves_betona.Text = "2.5 - Удельный вес бетона, т/м3"
        f.m_kf_nagr.Text = "1.2 - Коэффициент привидения расчетных нагрузок к нормативным"
        f.Command2.PerformClick()
        f.Combo1.SelectedIndex = 2
        f.Combo2.SelectedIndex = 1
        f.Text1(20).Text = "4"
        UI.Dialogs.Clear()
        f.Command8.PerformClick()
        Return UI.PumpUntil(Function() Not f.Timer1.Enabled, 60)
    End Function

    <Fact>
    Public Sub Command8FillsTheMeshesFromTheModulesAnswer()
        UI.Run(Sub()
                   Dim f = wall.My.MyProject.Forms.Form1
                   Assert.True(Reinforce(f))
                   Assert.True(f.Frame3.Visible)
                   Assert.Empty(Boxes())
                   ' Mesh S3 is the slab's section 3-3, whose moment raschet leaves in dm3_3.
                   Assert.Equal(AreaOf(Math.Abs(dm3_3), Val(f.t1(4).Text), Val(f.Text1(20).Text), Val(f.Text2(24).Text) / 10, Val(f.Combo2.Text)), f.Text7.Text)
                   For Each box In {f.Text10, f.Text11, f.Text12, f.Text15}
                       Assert.NotEqual("", box.Text)
                   Next
                   ' The S1 report follows its heading, not a number.
                   Dim t = f.t2.Text, s1 = t.LastIndexOf("Сетка S1")
                   Dim part = t.Substring(s1, t.IndexOf("Сетка S2", s1) - s1)
                   Assert.True(part.Contains("Требуемая площадь") Or part.Contains("нет расчетного усилия"), part)

                   ' The crack check (m_tr_raschet) with a long-lasting limit of 0.1 mm (m_shirina_prod): a 0.15 m
                   ' stem cracks (S2, bars from Combo4), its widths grow with the bars from 10 to
                   ' 12 mm and pass the limit; the 0.4 m slab (S3) stays below Mcrc.
                   f.Check1.Checked = False
                   f.m_tr_raschet.PerformClick()
                   UI.Answers.Enqueue("0.1")
                   f.m_shirina_prod.PerformClick()
                   f.t1(0).Text = "0.15"
                   Dim widths As New List(Of Double)
                   For Each i In {0, 1}
                       f.Combo4.SelectedIndex = i
                       f.Command8.PerformClick()
                       Assert.True(UI.PumpUntil(Function() Not f.Timer1.Enabled, 60))
                       Assert.StartsWith("Acrc:", f.Text23.Text)
                       widths.Add(Val(f.Text23.Text.Substring(5)))
                   Next
                   Assert.True(widths(1) > widths(0) AndAlso widths(0) > 1, String.Join(" ", widths))
                   Assert.Equal(System.Drawing.Color.Red, f.Text23.BackColor)
                   t = f.t2.Text
                   Dim s3 = t.LastIndexOf("Сетка S3")
                   part = t.Substring(s3, t.IndexOf("Сетка S4", s3) - s3)
                   Assert.Contains("(М < Mcrc)", part)
                   Assert.DoesNotContain("acrc", part)
                   f.m_tr_raschet.PerformClick()
                   f.Command7.PerformClick()
                   Assert.False(f.Frame3.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnAnswerThatArrivesLateIsReadAndOneThatNeverArrivesIsReported()
        UI.Run(Sub()
                   Dim f = wall.My.MyProject.Forms.Form1
                   Assert.True(Reinforce(f))
                   Dim answer = IO.File.ReadAllBytes(stempdir_ & "1.rmo"), S3 = f.Text7.Text
                   Dim interval = f.Timer1.Interval
                   f.Timer1.Interval = 20
                   Try
                       UI.Dialogs.Clear()
                       f.Text7.Text = ""
                       ' The module has written only the start of its answer when the timer first reads it.
                       IO.File.WriteAllBytes(stempdir_ & "1.rmo", answer.Take(answer.Length \ 3).ToArray())
                       f.Timer1.Enabled = True
                       UI.PumpUntil(Function() False, 0.2)
                       IO.File.WriteAllBytes(stempdir_ & "1.rmo", answer)
                       Assert.True(UI.PumpUntil(Function() Not f.Timer1.Enabled, 5))
                       Assert.Equal(S3, f.Text7.Text)
                       Assert.Empty(Boxes())

                       IO.File.Delete(stempdir_ & "1.rmo")
                       f.Timer1.Enabled = True
                       Assert.True(UI.PumpUntil(Function() Not f.Timer1.Enabled, 10))
                       Assert.Equal({"Расчет армирования: Не получен ответ от расчетного модуля !"}, Boxes())
                   Finally
                       f.Timer1.Interval = interval
                       f.Command7.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' grunt's pile tab: two sand layers under the demo's 2 mm excavation with a surcharge of
    ''' 10 т/м2, a B25 pile of 500 mm with 8 bars of 20 mm (A400) and hoops of 8 mm. Button4 runs
    ''' the supports calculation and the module; the shear box holds Q1 over the concrete's
    ''' Qb = 0.5·Rbt·b·h0 of the square of the pile's area (a = 50 mm).
    ''' </summary>
    <Fact>
    Public Sub Button4ReinforcesThePile()
        UI.Run(Sub()
                   Dim f = wall.My.MyProject.Forms.Form1, g = wall.My.MyProject.Forms.grunt
                   f.Show()
                   UI.PumpUntil(Function() f.Frame1.Enabled AndAlso f.m_raschet.Visible, 15)
                   f.m_krep.PerformClick()
                   ' The window manager activates grunt, which fills in the concrete (grunt_Activated).
                   UI.PumpUntil(Function() Form.ActiveForm Is g, 5)
                   Try
                       g.t1_10.Text = "2"
                       g.Command6.PerformClick()
                       For r = 0 To 1
                           Dim row = {"ИГЭ" & (r + 1), If(r = 0, "1000", "10000"), "1.8", "1.8", "0", "0", "30", "30", "", "", ""}
                           For c = 0 To 10
                               g.dgv1.Item(c, r).Value = row(c)
                           Next
                       Next
                       g.TextBox1.Text = "2"
                       g.CheckBox1.Checked = False
                       g.CheckBox4.Checked = False
                       g.Check3.Checked = False
                       g.Combo3.SelectedIndex = 4
                       g.stgl_.PerformClick()
                       g._t1_6.Text = "10" : g.Text20.Text = "0" : g.Text21.Text = "5000"
                       g.Tab1.SelectedTab = g.TabPage2
                       g.Check2.Checked = False
                       g.Check4.Checked = True
                       g.Combo1.SelectedIndex = 8
                       g.Combo2.SelectedIndex = 1
                       g.Combo5.SelectedIndex = 1
                       g.Combo8.SelectedIndex = 4
                       g.Combo4.SelectedIndex = 1
                       UI.Dialogs.Clear()
                       g.Button4.PerformClick()
                       Assert.True(UI.PumpUntil(Function() Not g.Timer1.Enabled, 40))
                       Assert.Empty(Boxes())
                       Dim q1 = Val(Replace(Mid(g.Label12.Text, InStr(g.Label12.Text, "Q1 = ") + 5), ",", ".")) * 1000
                       Dim b = 50 * Math.Sqrt(Math.PI) / 2, qb = 0.5 * Val(g._Text2_25.Text) / 10 * b * (b - 5)
                       Assert.Equal("Qb:" & Format(q1 / qb, "0.0###"), g._Text8_3.Text)
                       Assert.Matches("^M:0[,.]\d+$", g._Text8_1.Text)
                       Assert.Equal("---", g._Text8_0.Text)

                       ' The crack check, piles 3 m apart: a width within the limits; with 30 т/м2 on
                       ' top and bars of 12 mm the steel's stress passes Rs,ser.
                       g.CheckBox3.Checked = True
                       g.TextBox7.Text = "3000"
                       g.Button4.PerformClick()
                       Assert.True(UI.PumpUntil(Function() Not g.Timer1.Enabled, 40))
                       Assert.Matches("^Acrc:0[,.]\d*[1-9]\d* \(продолж\.\)$", g.Text23.Text)
                       Assert.Matches("^Acrc:0[,.]\d*[1-9]\d* \(непродолж\.\)$", g.Text24.Text)
                       g.Tab1.SelectedIndex = 0
                       g._t1_6.Text = "30"
                       g.Tab1.SelectedTab = g.TabPage2
                       g.Combo8.SelectedIndex = 0
                       g.Button4.PerformClick()
                       Assert.True(UI.PumpUntil(Function() Not g.Timer1.Enabled, 40))
                       Assert.Equal("Acrc:Gs! (продолж.)", g.Text23.Text)
                       Assert.Equal(System.Drawing.Color.Red, g.Text23.BackColor)
                   Finally
                       g.Close()
                   End Try
               End Sub)
    End Sub
End Class
