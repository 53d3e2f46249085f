Imports wall

Public Class StartTests
    ''' <summary>
    ''' The start as the program runs it: the window opens locked, the countdown unlocks the inputs
    ''' and menus, the licence check finds no key (demo mode: the key menu stays, B is cut to 2.1 m),
    ''' and the work folder is there for the files and reports.
    ''' </summary>
    <Fact>
    Public Sub StartUnlocksAfterCountdownInDemoMode()
        UI.Run(Sub()
                   Dim f = wall.My.MyProject.Forms.Form1
                   f.Show()
                   Assert.True(UI.PumpUntil(Function() f.Frame1.Enabled AndAlso f.Frame2.Enabled AndAlso f.m_raschet.Visible, 15))
                   Assert.True(f.f.Visible AndAlso f.m_trenie.Visible AndAlso f.m_dop.Visible AndAlso f.spra1.Visible AndAlso f.opr.Available)
                   Assert.True(f.m_tr.Visible AndAlso f.m_yc.Visible AndAlso f.m_yn.Visible AndAlso f.m_seism.Visible AndAlso f.m_sdvig.Visible)
                   Assert.True(f.kl.Visible)
                   Assert.Equal("Ключ", f.kl.Text)

                   Assert.True(Directory.Exists(Module1.stempdir_))
                   Assert.EndsWith(Path.DirectorySeparatorChar, Module1.stempdir_)
                   Assert.StartsWith(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), Module1.stempdir_)
                   Assert.Equal(Module1.stempdir_, f.Text1(0).Text)

                   Dim b = f.t1(8).Text
                   f.t1(8).Text = "3"
                   Assert.Equal(2.1, Val(f.t1(8).Text))
                   Assert.True(UI.PumpUntil(Function() UI.Dialogs.Contains("Сообщение программы: Программа работает в демонстрационном режиме !"), 3))
                   f.t1(8).Text = b
               End Sub)
    End Sub
End Class
