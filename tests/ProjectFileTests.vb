Imports wall

Public Class ProjectFileTests
    ''' <summary>Runs the body on the started program and gives the other tests back the window's
    ''' inputs as they were, through the program's own Save as and Open.</summary>
    Private Shared Sub OnForm1(ByVal body As Action(Of Form1))
        UI.Run(Sub()
                   Dim f = wall.My.MyProject.Forms.Form1
                   If Not f.Visible Then f.Show()
                   Assert.True(UI.PumpUntil(Function() f.Frame1.Enabled, 15))
                   Dim kept = Path.Combine(Path.GetTempPath(), "wall_kept.rps")
                   UI.Answers.Enqueue(kept)
                   f.sohrk.PerformClick()
                   Try
                       body(f)
                   Finally
                       UI.Answers.Enqueue(kept)
                       f.o.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Save as, then open into a changed window: the inputs and options come back, a second save
    ''' writes the same file, and Cancel in the Open dialog leaves the window as it is.
    ''' </summary>
    <Fact>
    Public Sub SavedWallOpensAsItWas()
        OnForm1(Sub(f)
                   Dim first = Path.Combine(Path.GetTempPath(), "wall_first.rps"), second = Path.Combine(Path.GetTempPath(), "wall_second.rps")
                   File.Delete(first) : File.Delete(second)
                   f.t1(0).Text = "0.45"
                   f.t1(1).Text = "2.7"
                   f.Text20.Text = "0.3"
                   f.m_f07.PerformClick()
                   f.sem(3).PerformClick()
                   f.m_q_opt.PerformClick()
                   Dim m_q_opt = f.m_q_opt.Checked
                   f.m_krep.PerformClick()
                   Dim g = wall.My.MyProject.Forms.grunt
                   g.t1_10.Text = "2"
                   g.Command6.PerformClick()
                   g.dgv1.Item(1, 0).Value = "Песок"
                   g.dgv1.Item(2, 0).Value = DBNull.Value
                   g.Close()
                   UI.Answers.Enqueue(first)
                   f.sohrk.PerformClick()
                   Assert.True(File.Exists(first))

                   f.t1(0).Text = "0.2"
                   f.t1(1).Text = "1.9"
                   f.Text20.Text = "0.9"
                   f.m_f025.PerformClick()
                   f.sem(1).PerformClick()
                   f.m_q_opt.PerformClick()
                   UI.Answers.Enqueue(Nothing)
                   f.o.PerformClick()
                   Assert.Equal("0.2", f.t1(0).Text)

                   UI.Answers.Enqueue(first)
                   f.o.PerformClick()
                   Assert.Equal({"0.45", "2.7", "0.3"}, {f.t1(0).Text, f.t1(1).Text, f.Text20.Text})
                   Assert.True(f.m_f07.Checked AndAlso Not f.m_f065.Checked AndAlso Not f.m_f075.Checked AndAlso Not f.m_f025.Checked)
                   Assert.True(f.sem(3).Checked AndAlso Not f.sem(1).Checked)
                   Assert.Equal(m_q_opt, f.m_q_opt.Checked)
                   Assert.Equal("Песок", g.dgv1.Item(1, 0).Value)

                   UI.Answers.Enqueue(second)
                   f.sohrk.PerformClick()
                   Assert.Equal(File.ReadAllBytes(first), File.ReadAllBytes(second))
                   ' A folder that is not there: the code's message, and the program goes on.
                   UI.Answers.Enqueue(Path.Combine(Path.GetTempPath(), "wall_no_folder", "x.rps"))
                   f.sohrk.PerformClick()
                   Assert.True(UI.Dialogs.Any(Function(d) d.EndsWith("Ошибка записи файла")), String.Join(" | ", UI.Dialogs))
               End Sub)
    End Sub

    ''' <summary>A file of an older version, without the header, opens with the code's message.</summary>
    <Fact>
    Public Sub OlderFileWithoutHeaderOpensWithMessage()
        OnForm1(Sub(f)
                   Dim old = Path.Combine(Path.GetTempPath(), "wall_old.rps")
                   File.WriteAllLines(old, Enumerable.Repeat("""0.5""", 21).Concat({"0", "1,2,3,4,5"}))
                   UI.Answers.Enqueue(old)
                   f.o.PerformClick()
                   Assert.Equal("0.5", f.t1(0).Text)
                   Assert.Contains("Чтение файла: Вы открыли файл, сохраненный в предыдущей версии программы.", UI.Dialogs)
               End Sub)
    End Sub
End Class
