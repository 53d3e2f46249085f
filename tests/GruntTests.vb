Imports System.Drawing
Imports wall

''' <summary>grunt's sheet-pile job: opened by Form1's menu m_raschet ▸ m_krep, as the program does.</summary>
Public Class GruntTests
    Private Shared ReadOnly Property F1 As Form1
        Get
            Return wall.My.MyProject.Forms.Form1
        End Get
    End Property
    Private Shared ReadOnly Property G As grunt
        Get
            Return wall.My.MyProject.Forms.grunt
        End Get
    End Property

    ''' <summary>Opens grunt behind the demo cap (kl hidden, as on a registered copy) with two sand
    ''' layers, γ = 1.8 т/м3, φ = 30°, c = 0, under an excavation of 2000 mm and no surcharge.</summary>
    Private Shared Sub OpenSand()
        F1.Show()
        ' The start-up countdown unlocks Form1 and shows its menus, as for a user.
        Assert.True(UI.PumpUntil(Function() F1.Frame1.Enabled AndAlso F1.m_raschet.Visible, 15))
        kl = F1.kl.Visible
        F1.kl.Visible = False
        ' Sliding by friction (lin1) and no backfill slope: the tooth, friction and Q2 inputs are enabled.
        F1.lin1.PerformClick()
        F1.Check3.Checked = False
        F1.m_krep.PerformClick()
        UI.PumpUntil(Function() G.Visible, 2)
        G.t1_10.Text = "2"
        G.Command6.PerformClick()
        For r = 0 To 1
            Dim row = {"ИГЭ" & (r + 1), If(r = 0, "1000", "10000"), "1.8", "1.8", "0", "0", "30", "30", "", "", ""}
            For c = 0 To 10
                G.dgv1.Item(c, r).Value = row(c)
            Next
        Next
        G.TextBox1.Text = "2000"
        G.CheckBox1.Checked = False
        G.CheckBox4.Checked = False
        G.Check3.Checked = False
        G.Combo3.SelectedIndex = 4
        G._t1_6.Text = ""
        G.stgl_.PerformClick()
    End Sub

    ''' <summary>kl as the start left it, put back after each test.</summary>
    Private Shared kl As Boolean = True

    Private Shared Sub CloseAll()
        G.Close()
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is Form_kr OrElse TypeOf x Is Form3).ToList()
            f.Hide()
        Next
        F1.kl.Visible = kl
    End Sub

    ''' <summary>
    ''' Hand calculation of the same method for a homogeneous sand: λa = tg²30° = 1/3, Kp = tg²60° = 3
    ''' (Form1's passive triangle). Zero moment about O at t0 below the bottom: λa(H + t0)³ = Kp·t0³,
    ''' t0 = 2/(9^(1/3) − 1) = 1.852 м, hz = 1.2·t0 = 2.222 м. Q = 0 at λa·z² = Kp(z − H)²: z = 3 м,
    ''' M1 = γ(λa·z³ − Kp(z − H)³)/6 = 1.8·(9 − 3)/6 = 1.8 тм.
    ''' </summary>
    <Fact>
    Public Sub SheetPileEmbedmentAndMoment()
        UI.Run(Sub()
                   Try
                       OpenSand()
                       G.CheckBox2.Checked = True
                       ' A cell never typed into (cII of the second layer, read as 0) prints blank
                       ' in the report's table.
                       G.dgv1.Item(5, 1).Value = Nothing
                       UI.Dialogs.Clear()
                       G.Command3.PerformClick()
                       Assert.DoesNotContain(UI.Dialogs, Function(d) d.Contains("Ошибка"))
                       Assert.InRange(Val(G.TextBox5.Text), 2219, 2225)
                       Dim m1 = Val(Replace(Mid(G.Label12.Text, InStr(G.Label12.Text, "M1 = ") + 5), ",", "."))
                       Assert.InRange(m1, 1.79, 1.81)
                       Assert.Equal("48.6", G.dgv1.Item(8, 1).Value)
                       Assert.Contains("hz = " & G.TextBox5.Text & " мм", wall.My.MyProject.Forms.Form3.R1.Text)
                       Assert.Equal("Bold/Blue", ReportTests.Style(wall.My.MyProject.Forms.Form3.R1, "*** Расчет ***"))
                       ' Closed as a user closes it, the report comes again with its emphasis.
                       wall.My.MyProject.Forms.Form3.Close()
                       G.Command3.PerformClick()
                       Assert.Equal("Bold/Blue", ReportTests.Style(wall.My.MyProject.Forms.Form3.R1, "*** Расчет ***"))
                       Assert.True(G.Visible And F1.Visible)
                       ' Form1's inputs, saved and restored around the passes, are as before grunt.
                       G.Close()
                       Assert.True(F1.Check2.Enabled And F1.m_trenie.Enabled And F1.Combo3.Enabled)
                   Finally
                       CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub GivenEmbedmentTooShortIsRed()
        UI.Run(Sub()
                   Try
                       OpenSand()
                       G.CheckBox2.Checked = False
                       G.CheckBox1.Checked = True
                       G.TextBox3.Text = "2000"
                       G.Command3.PerformClick()
                       Assert.Equal(Color.Red, G.TextBox4.BackColor)
                   Finally
                       G.CheckBox1.Checked = False
                       CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub MissingExcavationDepthIsRefused()
        UI.Run(Sub()
                   Try
                       OpenSand()
                       G.TextBox1.Text = ""
                       b_kr = False
                       UI.Dialogs.Clear()
                       G.Command3.PerformClick()
                       Assert.True(b_kr)
                       Assert.Contains("Расчет заделки: Не задана глубина котлована H.", UI.Dialogs)
                       ' The refusal does not carry over to the next calculation.
                       G.TextBox1.Text = "2000"
                       G.Command3.PerformClick()
                       Assert.False(b_kr)
                       Assert.InRange(Val(G.TextBox5.Text), 2219, 2225)
                       ' A negative number of layers leaves the table as it is.
                       G.t1_10.Text = "-2"
                       G.Command6.PerformClick()
                       Assert.Equal(2, G.dgv1.RowCount)
                   Finally
                       b_kr = False
                       CloseAll()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub SchemeDraws()
        UI.Run(Sub()
                   Try
                       OpenSand()
                       G.CheckBox2.Checked = False
                       G.Command3.PerformClick()
                       UI.Dialogs.Clear()
                       G.Command14.PerformClick()
                       Dim kr = wall.My.MyProject.Forms.Form_kr
                       ' Its activation by the window manager draws it.
                       Assert.True(UI.PumpUntil(Function() Form.ActiveForm Is kr, 5))
                       Assert.NotNull(kr.p1.Image)
                       Assert.Empty(UI.Dialogs)
                       ' One layer with groundwater, pressure diagrams on: the water band is drawn on
                       ' the diagrams' scale, though the layer's top ordinate is 0.
                       kr.Close()
                       G.t1_10.Text = "1"
                       G.Command6.PerformClick()
                       G.dgv1.Item(1, 0).Value = "10000"
                       G.CheckBox4.Checked = True
                       G.TextBox2.Text = "1000"
                       G.Command3.PerformClick()
                       G.Command14.PerformClick()
                       If kr.ToolStripButton3.Checked Then kr.ToolStripButton3.PerformClick()
                       UI.Dialogs.Clear()
                       kr.ToolStripButton3.PerformClick()
                       Assert.Empty(UI.Dialogs)
                       kr.ToolStripButton3.PerformClick()
                   Finally
                       CloseAll()
                   End Try
               End Sub)
    End Sub
End Class
