Imports wall

''' <summary>
''' The jobs around the calculation, tried as the program runs here: unregistered (demo mode).
''' </summary>
Public Class LicenceTests
    ''' <summary>Form1 shown as the program starts it, after the countdown has unlocked it.</summary>
    Private Shared Function Shown() As Form1
        ' The countdown is over once Frame1 is enabled and kl reads "Ключ"; the wait allows up to
        ' 15 s and fails the test if it runs out.
        Dim f = wall.My.MyProject.Forms.Form1
        f.Show()
        Assert.True(UI.PumpUntil(Function() f.Frame1.Enabled AndAlso f.kl.Text = "Ключ", 15))
        Return f
    End Function

    ''' <summary>
    ''' The agreement's record is a text file in the work folder, named by the processor ID that
    ''' Form1 reports, so each machine has its own.
    ''' </summary>
    Private Shared Function Record(ByVal f As Form1) As String
        Return Module1.stempdir_ & f.GetProcessorID() & ".txt"
    End Function

    ''' <summary>Types on the keyboard (SendKeys) into the box, which has the focus.</summary>
    Private Shared Sub Type(ByVal box As TextBox, ByVal text As String)
        ' SendWait goes to whichever control has the focus, so the keys are sent only once the box
        ' has it.
        Assert.True(UI.PumpUntil(Function() box.Focused, 5))
        SendKeys.SendWait(text)
        ' The result of this wait is not asserted; the caller checks the text itself.
        UI.PumpUntil(Function() box.Text = text, 5)
    End Sub

    ''' <summary>Picks the file in the next file dialog the program opens, as a user would.</summary>
    <Fact>
    Public Sub AcceptingTheAgreementWritesItsRecord()
        UI.Run(Sub()
                   Dim f = Shown()
                   ' The record is removed first, so the reads below can only pass if accepting
                   ' writes it again.
                   File.Delete(Record(f))
                   f.ToolStripMenuItem3.PerformClick()
                   Dim s = wall.My.MyProject.Forms.sogl
                   ' While the agreement is open Form1 stays disabled; Button1 accepts, gives
                   ' Form1 back and disposes the agreement form.
                   Assert.False(f.Enabled)
                   Assert.True(s.Visible)
                   s.Button1.PerformClick()
                   Assert.True(f.Enabled)
                   Assert.True(s.IsDisposed)
                   Dim t = File.ReadAllText(Record(f))
                   Assert.Contains("Соглашение принято", t)
                   Assert.Contains(" - [Код регистрации]", t)
               End Sub)
    End Sub

    ''' <summary>
    ''' Declining deletes the record and closes Form1, which ends the program; the test keeps its
    ''' process by refusing that close after Form1's own closing handler has run.
    ''' </summary>
    <Fact>
    Public Sub DecliningTheAgreementClosesTheProgram()
        UI.Run(Sub()
                   Dim f = Shown()
                   ' An empty record exists beforehand, so its absence afterwards shows that
                   ' declining deleted it.
                   File.WriteAllText(Record(f), "")
                   Dim closing = False
                   Dim keep As FormClosingEventHandler = Sub(o, e)
                                                             closing = True
                                                             e.Cancel = True
                                                         End Sub
                   f.ToolStripMenuItem3.PerformClick()
                   Dim s = wall.My.MyProject.Forms.sogl
                   Assert.False(f.Enabled)
                   ' The handler is attached only around Button2 and removed in Finally, so later
                   ' tests can still close Form1.
                   AddHandler f.FormClosing, keep
                   Try
                       s.Button2.PerformClick()
                   Finally
                       RemoveHandler f.FormClosing, keep
                   End Try
                   Assert.Contains("Соглашение: Для работы с программой необходимо принять соглашение.", UI.Dialogs)
                   Assert.False(File.Exists(Record(f)))
                   Assert.False(Module1.b_sogla)
                   Assert.True(closing)
                   Assert.True(s.IsDisposed)
                   ' Declining leaves b_sogla False; it is set back to True for the tests that
                   ' follow.
                   Module1.b_sogla = True
               End Sub)
    End Sub

    ''' <summary>
    ''' A ten-digit key is taken as a number by Command29, found not to fit, and cleared back to 0,
    ''' leaving kl shown and no "pro" file.
    ''' </summary>
    <Fact>
    Public Sub TypedKeyThatDoesNotFitLeavesTheProgramUnregistered()
        UI.Run(Sub()
                   Dim f = Shown()
                   f.m_kl_loc.PerformClick()
                   Assert.True(f.Frame8.Visible)
                   Type(f.Text19, "1234567890")
                   Assert.Equal("1234567890", f.Text19.Text)
                   Dim n = UI.Dialogs.Count
                   ' dsys2 is a private instance field of Form1, so it is read through reflection.
                   Dim key = GetType(Form1).GetField("dsys2", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   f.Command29.PerformClick()
                   ' Straight after Command29 the field holds the typed digits as a Double.
                   Assert.Equal(1234567890.0, key.GetValue(f))
                   Assert.False(f.Frame8.Visible)
                   ' Only dialogs after the first n count, so an earlier demo message cannot
                   ' satisfy the wait.
                   Assert.True(UI.PumpUntil(Function() UI.Dialogs.Skip(n).Contains("Сообщение программы: Программа работает в демонстрационном режиме !"), 10))
                   Assert.Equal(0.0, key.GetValue(f))
                   Assert.True(f.kl.Visible)
                   Assert.False(File.Exists(Module1.stempdir_ & "pro"))
                   ' Text19 emptied again, past its handler (which ends the program on any edit).
                   Dim init = GetType(Form1).GetField("IsInitializing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   init.SetValue(f, False)
                   f.Text19.Text = ""
                   init.SetValue(f, True)
               End Sub)
    End Sub

    ''' <summary>
    ''' A key file is refused unless its name ends as the message asks; then it is copied to the work
    ''' folder as key.key (read at the next start). The ending is taken from the refusal.
    ''' </summary>
    <Fact>
    Public Sub InternetKeyFileIsCopiedOnlyWhenNamedAsAsked()
        UI.Run(Sub()
                   Dim f = Shown()
                   Dim dir = Path.Combine(Path.GetTempPath(), "wall-keys")
                   Directory.CreateDirectory(dir)
                   File.WriteAllText(Path.Combine(dir, "a.key"), "")
                   ' Each queued answer is the path the next file dialog returns; this empty a.key
                   ' draws the refusal.
                   UI.Answers.Enqueue(Path.Combine(dir, "a.key"))
                   f.m_kl_reg.PerformClick()
                   Dim refusal = UI.Dialogs.Last()
                   Assert.StartsWith("Интернет-ключ: В названии файла должно быть ", refusal)
                   ' Index 44 is the length of the refusal's fixed opening, so the rest is the
                   ' required ending with its final full stop trimmed; a message ending in "X."
                   ' gives the name "aX".
                   Dim name = Path.Combine(dir, "a" & refusal.Substring(44).TrimEnd("."c))
                   File.WriteAllText(name, "key")
                   UI.Answers.Enqueue(name)
                   f.m_kl_reg.PerformClick()
                   Assert.Equal("Интернет-ключ: Ключ скопирован успешно. Для завершения регистрации перезапустите программу.", UI.Dialogs.Last())
                   ' The copy must carry the picked file's content unchanged; the copy and the
                   ' folder are then removed.
                   Assert.Equal("key", File.ReadAllText(Module1.stempdir_ & "key.key"))
                   File.Delete(Module1.stempdir_ & "key.key")
                   Directory.Delete(dir, True)
               End Sub)
    End Sub

    ''' <summary>
    ''' Without an internet key the menu item shows a message and opens licenz with both boxes
    ''' reading "Нет информации" and Button4 disabled.
    ''' </summary>
    <Fact>
    Public Sub LicenceInformationWithoutInternetKeyHasNone()
        UI.Run(Sub()
                   Dim f = Shown()
                   f.m_info_lic.PerformClick()
                   Dim l = wall.My.MyProject.Forms.licenz
                   Assert.Contains("Лицензия: Просмотр информации о лицензии возможен при запуске программы с использованием интернет-ключа.", UI.Dialogs)
                   Assert.Equal("Нет информации", l.TextBox2.Text)
                   Assert.Equal("Нет информации", l.TextBox4.Text)
                   Assert.False(l.Button4.Enabled)
                   l.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OutgoingKeyIsShownAndWrittenForLicenz()
        UI.Run(Sub()
                   Dim f = Shown()
                   ' The outgoing key in s11sys may not be set yet, so the test waits for it
                   ' before using the menu.
                   Assert.True(UI.PumpUntil(Function() Module1.s11sys <> "", 5))
                   f.m_kl_ish.PerformClick()
                   Dim p = Module1.stempdir_ & "WL_3.1.1.pkl"
                   Assert.Contains("Ключ: Исходящий ключ: " & Module1.s11sys & vbCrLf & "Ключ сохранен в файле " & p, UI.Dialogs)
                   Dim s As String = ""
                   ' The file is read back with VB's sequential Input, which yields its first
                   ' field: the key followed by "WL_3.1.1".
                   FileOpen(1, p, OpenMode.Input)
                   Input(1, s)
                   FileClose(1)
                   Assert.Equal(Module1.s11sys & "WL_3.1.1", s)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProxySettingsAreKeptAndFormOneIsGivenBack()
        UI.Run(Sub()
                   Dim f = Shown()
                   f.m_proxy.PerformClick()
                   Dim p = wall.My.MyProject.Forms.proxy
                   ' The proxy form disables Form1 until Button1 stores the settings in Module1
                   ' and gives Form1 back.
                   Assert.False(f.Enabled)
                   p.CheckBox1.Checked = True
                   p.TextBox1.Text = "127.0.0.1"
                   p.TextBox2.Text = "3128"
                   p.Button1.PerformClick()
                   Assert.True(f.Enabled)
                   Assert.True(Module1.b_proxy)
                   Assert.Equal("127.0.0.1", Module1.s_proxy_adress)
                   Assert.Equal("3128", Module1.s_proxy_port)
                   ' b_proxy is cleared so the tests that follow run without the proxy.
                   Module1.b_proxy = False
               End Sub)
    End Sub

    ''' <summary>The folder and help items start their Windows programs (stand-ins here) without an error.</summary>
    <Fact>
    Public Sub FolderAndHelpItemsStartTheirPrograms()
        UI.Run(Sub()
                   Dim f = Shown()
                   ' Of the five items only the About box (opr) adds a dialog; the exact array
                   ' proves the other four show none.
                   Dim n = UI.Dialogs.Count
                   f.m_papka.PerformClick()
                   f.m_kl_dir.PerformClick()
                   f.spra.PerformClick()
                   f.m_sait.PerformClick()
                   f.opr.PerformClick()
                   Assert.Equal({"О программе: Расчет подпорной стены" & vbCrLf & "Версия 3.1.1"}, UI.Dialogs.Skip(n))
               End Sub)
    End Sub
End Class
