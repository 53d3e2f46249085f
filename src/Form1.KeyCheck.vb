' Computes a hardware fingerprint number and checks it against a stored key value. The fingerprint
' comes from the motherboard ID, the processor name from the registry, sdir_, and either extra IDs
' or the drive serial or size. Timer8_Tick loads the key from skey1/skey or from the file "pro",
' compares it with sys9$, and can write a new "pro" entry when dsys2# holds a matching code.
' Timer9 fills sys9$ from sys8$, and xxx repeats the fingerprint step to refresh dsyss/dsysss.
' Results go out through shared fields, kl's visibility and the timers that get enabled.
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Position in sys3$ (the OS name) whose character code feeds the registration check; zero
    ''' makes that code 0.
    ''' </summary>
    Dim dsys9#
    ''' <summary>
    ''' Copy of sys9$ taken once the key comparison has run.
    ''' </summary>
    Dim sys99$

    ''' <summary>
    ''' Runs once per enabling, because it switches Timer8 off. The first run only stores the loaded
    ''' key in sys9$; a later run does the comparison.
    ''' </summary>
    Private Sub Timer8_Tick(eventSender As System.Object, eventArgs As System.EventArgs) Handles Timer8.Tick
        Dim w_regmain As String
        Dim subWin32CpuKey As Integer

        w_regmain = "HARDWARE\DESCRIPTION\System\CentralProcessor"
        subWin32CpuKey = My.Computer.Registry.LocalMachine.OpenSubKey(w_regmain, False).SubKeyCount
        Dim WinKey As Object
        WinKey = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\SYSTEM\\CentralProcessor\\0", False)
        Timer8.Enabled = False
        dsys1 = 0


        Dim sss$, s0$, s2$, s3$, s4$, ss3$
        Dim n As Short, s$

        s$ = ""
        ' Selects the first combo item and replaces its text with each character code raised by 3.
        Me.cboHKey.SelectedIndex = 0
        s0$ = Me.cboHKey.Text
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 3) : Next
        Me.cboHKey.Text = s$

        s$ = ""
        s0$ = "plcqt^obYjf`olplcqYtfkaltp" + Chr(29) + "kqY`roobkqsbopflk"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 3) : Next

        s$ = ""
        s0$ = "rxrsdlqnns"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 1) : Next
        Me.txtSubkey.Text = s$

        ' ss3$ is the folder later used to delete impimp.dll, and it is also copied to sys1$ and
        ' sys11.
        ss3$ = Me.lblValue.Text

        s$ = ""

        s0$ = "asppclrrwnc"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 2) : Next
        Me.txtSubkey.Text = s$

        s2$ = GetMotherBoardID()
        s$ = ""
        s0$ = "lnk`q_pj]ia"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 4) : Next
        Me.txtSubkey.Text = s$

        s3$ = My.Computer.Info.OSFullName
        s_os = s3$

        s$ = ""
        s0$ = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 5) : Next

        s$ = ""
        s0$ = "oqnbdrrnqm`ldrsqhmf"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 1) : Next
        Me.txtSubkey.Text = s$

        With WinKey
            ' Processor name from the registry key for the first processor.
            s4$ = .GetValue("ProcessorNameString")
        End With

        ' Timer5 starts only while no key has been stored yet.
        If sys9$ = "" Then
            Me.Timer5.Enabled = True
        End If
        ' From here on, any runtime error sets dsys1# = -1 through ss56 and resumes at the next
        ' statement, so a failed read marks the check as failed instead of stopping it.
        On Error GoTo ss56
        dsys# = 0
        ' Base fingerprint: motherboard ID twice, lowercased sdir_, then processor name twice.
        sys$ = s2$ + s2$ + LCase(sdir_) + s4$ + s4$

        Dim s7$, ds$ : s7$ = ""
        ' Only runs when the program sits on a drive-letter path; on other paths fdrv is left as
        ' it was.
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then _
            fdrv = fso.GetDrive(fso.GetDriveName(Strings.Left(My.Application.Info.DirectoryPath, 2)))
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then _
            s7$ = GetMotherBoardID() + GetProcessorID()

        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            If Len(s7$) > 0 Then
                ds$ = s7$
                s7$ = ""
                For n = 1 To Len(ds$)
                    ' Keeps only printable ASCII 33–126, so "AB 12" becomes "AB12".
                    If Asc(Mid(ds$, n, 1)) >= 33 And Asc(Mid(ds$, n, 1)) <= 126 Then s7$ = s7$ + Mid(ds$, n, 1)
                Next n
                ' If nothing printable is left, fall back to the drive's total size.
                If s7$ = "" Then GoTo 234
                sys$ = sys$ + s7$
            Else
                ' With no IDs returned, the drive serial number is used instead.
                sys$ = sys$ + Str(fdrv.SerialNumber)
            End If
        Else
234:            sys$ = sys$ + Str(fdrv.TotalSize)
        End If
        sys1$ = ss3$
        sys2$ = s2$
        sys3$ = s3$
        sys4$ = s4$
        ' dsys# is the sum of all character codes times 573611; for "AB" that is (65+66)*573611 =
        ' 75143041.
        For n = 1 To Len(sys$)
            sss$ = Str(Asc(Mid(sys$, n, 1)))
            dsys# = dsys# + Val(sss$) * 573611


        Next n
        sys11 = ss3$
        sys22 = s2$
        sys33 = s3$
        sys44 = s4$
        ' Str adds a leading space. Dropping the last character and appending "0" zeroes the final
        ' digit: 75143041 becomes 75143040.
        sss$ = Str(dsys#)
        sss$ = Strings.Left(sss$, Len(sss$) - 1)
        sss$ = sss$ + "0"
        dsys# = Val(sss$)


        ' Key from memory: start at skey1 and subtract each character code of skey; "1000" with
        ' "AB" gives 1000-65-66 = 869.
        If skey1 <> "" And skey <> "" Then
            ss$ = skey1

            For n = 1 To Len(skey)
                ss$ = Str(Val(ss$) - Asc(Mid$(skey, n, 1)))
            Next n
            syscheck = "_"
        Else
            syscheck = "_"
            ' Otherwise the first field of the "pro" file is read; a missing file goes to ss56 and
            ' marks failure.
            FileOpen(1, stempdir_ & "pro", OpenMode.Input)
            Input(1, ss$)
            FileClose(1)
        End If

5677:       If sys9$ = "" Then
            ' The first pass only stores the loaded key and exits.
            sys9$ = ss$ : Exit Sub
        Else
            ' A stored value within ±1 of the fingerprint passes; anything else sets dsys1# to -1.
            If Val(sys9$) <> dsys# And Val(sys9$) <> dsys# - 1 And Val(sys9$) <> dsys# + 1 Then dsys1# = -1
        End If


578:        sys99$ = sys9$ : dsyss# = dsys# : sys999 = sys9$ : dsysss = dsys#
        ' A nonzero dsys2# means a registration code is waiting to be checked.
        If dsys2# <> 0 Then

            If dsys9# = 0 Then n = 0
            If dsys9# <> 0 Then
                n = Asc(Mid(sys3$, dsys9#, 1))
            End If
        End If

        ' Accepts the code when dsys2# = 6*dsys# + 1039843 + n, since 6*172881.5 = 1037289 and
        ' 4566-2012 = 2554.
        If dsys2# <> 0 And (dsys2# + 2012 - n - 4566) / 6 - 172881.5 = dsys# Then
            dsys2# = 0
            On Error GoTo ss7
            ' A missing old file is ignored through ss7.
            Kill(stempdir_ + "pro")
            On Error GoTo 0
            On Error GoTo ss8
            FileOpen(1, stempdir_ + "pro", OpenMode.Output)
            ' Writes dsys# minus the length of sys9$ plus twice the code of the third-to-last
            ' character of sys9$. A write error shows the message under ss8.
            WriteLine(1, Str(dsys# - Len(sys9$) + 2 * Asc(Strings.Right(sys9$, 3))))
            FileClose(1)
            On Error GoTo ss7
            ' DLL deletion errors are ignored.
            Kill(ss3$ + "\impimp.dll")
            On Error GoTo 0

            On Error GoTo ss9
            ' Success: Timer4 continues the flow and kl is hidden.
            Me.Timer4.Enabled = True
            kl.Visible = False : Exit Sub
        End If

        ' The code did not match, so it is cleared and kl is shown.
        If dsys2# <> 0 Then
            dsys2# = 0 : kl.Visible = True
        End If


        dsys7# = 4 : dsys77 = 4
        ' A failed check starts Timer3 with kl shown; a passing one starts Timer33 and toggles kl.
        If dsys1# = -1 Then
567:            kl.Visible = True
            Timer3.Enabled = True : kl.Visible = True : Exit Sub
        Else
            Timer33.Enabled = True : kl.Visible = Not kl.Visible
            Exit Sub
        End If

ss56:
1:          dsys1# = -1
        Resume Next

ss7:
2:          Resume Next
ss8:
3:          n = MsgBox("Не могу зарегистрировать ключ !", vbCritical, "Ключ")
        kl.Visible = True
        dsys2# = 0
        Exit Sub

ss9:
5:          n = MsgBox("Ошибка при регистрации DLL !", vbCritical, "Ключ")
        kl.Visible = True
        dsys2# = 0
    End Sub

    ''' <summary>
    ''' Copies sys8$ into sys9$ while it is empty; on the next tick after that, it disables itself.
    ''' </summary>
    Private Sub Timer9_Tick(eventSender As System.Object, eventArgs As System.EventArgs) Handles Timer9.Tick
        If sys9$ = "" Then
            sys9$ = sys8$ : Exit Sub
        Else
            If sys9$ <> "" Then Timer9.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Repeats the fingerprint computation without disabling a timer. It seeds sys9$ from sys8$ and
    ''' updates dsyss/dsysss instead of comparing keys.
    ''' </summary>
    Private Sub xxx()
        Dim w_regmain As String
        Dim subWin32CpuKey As Integer

        w_regmain = "HARDWARE\DESCRIPTION\System\CentralProcessor"
        subWin32CpuKey = My.Computer.Registry.LocalMachine.OpenSubKey(w_regmain, False).SubKeyCount
        Dim WinKey As Object
        WinKey = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\SYSTEM\\CentralProcessor\\0", False)

        dsys1# = 0


        Dim sss$, s0$, s2$, s3$, s4$, ss3$
        Dim n As Short, s$

        s$ = ""
        Me.cboHKey.SelectedIndex = 0
        s0$ = Me.cboHKey.Text
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 3) : Next
        Me.cboHKey.Text = s$

        sys9$ = sys8$
        s$ = ""
        s0$ = "plcqt^obYjf`olplcqYtfkaltp" + Chr(29) + "kqY`roobkqsbopflk"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 3) : Next

        s$ = ""
        s0$ = "rxrsdlqnns"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 1) : Next
        Me.txtSubkey.Text = s$

        ss3$ = Me.lblValue.Text

        s$ = ""

        s0$ = "asppclrrwnc"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 2) : Next
        Me.txtSubkey.Text = s$

        s2$ = GetMotherBoardID()
        s$ = ""
        s0$ = "lnk`q_pj]ia"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 4) : Next
        Me.txtSubkey.Text = s$

        s3$ = My.Computer.Info.OSFullName


        s$ = ""
        s0$ = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 5) : Next

        s$ = ""
        s0$ = "oqnbdrrnqm`ldrsqhmf"
        For n = 1 To Len(s0$)
            s$ = s$ & Chr(Asc(Mid$(s0$, n, 1)) + 1) : Next
        Me.txtSubkey.Text = s$

        With WinKey
            s4$ = .GetValue("ProcessorNameString")
        End With

        On Error GoTo ss56
        dsys# = 0
        sys$ = s2$ + s2$ + LCase(sdir_) + s4$ + s4$


        Dim s7$, ds$ : s7$ = ""
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then _
            fdrv = fso.GetDrive(fso.GetDriveName(Strings.Left(My.Application.Info.DirectoryPath, 2)))
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then _
            s7$ = GetMotherBoardID() + GetProcessorID()

        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then
            If Len(s7$) > 0 Then
                ds$ = s7$
                s7$ = ""
                For n = 1 To Len(ds$)
                    If Asc(Mid(ds$, n, 1)) >= 33 And Asc(Mid(ds$, n, 1)) <= 126 Then s7$ = s7$ + Mid(ds$, n, 1)
                Next n
                If s7$ = "" Then GoTo 234
                sys$ = sys$ + s7$
            Else
                sys$ = sys$ + Str(fdrv.SerialNumber)
            End If
        Else
234:            sys$ = sys$ + Str(fdrv.TotalSize)
        End If
        sys1$ = ss3$
        sys2$ = s2$
        sys3$ = s3$
        sys4$ = s4$
        For n = 1 To Len(sys$)
            sss$ = Str(Asc(Mid(sys$, n, 1)))
            dsys# = dsys# + Val(sss$) * 573611


        Next n
        sys11 = ss3$
        sys22 = s2$
        sys33 = s3$
        sys44 = s4$
        sss$ = Str(dsys#)
        sss$ = Strings.Left(sss$, Len(sss$) - 1)
        sss$ = sss$ + "0"
        dsys# = Val(sss$)

        ' dsyss is only replaced when the new fingerprint is more than 1 away, e.g. 75143040
        ' against a stored 75143041 keeps the old value.
        If dsys# <> dsyss And dsys# - 1 <> dsyss And dsys# + 1 <> dsyss Then
            dsyss# = dsys# : dsysss = dsys#
        End If


        If skey1 <> "" And skey <> "" Then
            ss$ = skey1

            For n = 1 To Len(skey)
                ss$ = Str(Val(ss$) - Asc(Mid$(skey, n, 1)))
            Next n
            syscheck = "_"
        Else
            syscheck = "_"
            FileOpen(1, stempdir_ & "pro", OpenMode.Input)
            Input(1, ss$)
            FileClose(1)
        End If



5677:       dsys6# = 1 : dsys66 = 1
        ' Normal end of the routine after the key has been loaded into ss$.
        Exit Sub

578:        dsys5# = 5 : dsys55 = 5
        If dsys1# = -1 Then
567:            Exit Sub
        Else
            Exit Sub
        End If


ss56:
1:          dsys1# = -1
        Resume Next

ss7:
2:          Resume Next
ss8:
3:          n = MsgBox("Не могу зарегистрировать ключ !", vbCritical, "Ключ")
    End Sub


End Class
