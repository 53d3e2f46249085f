' Form1's timer handlers stage startup and key checks, each timer doing one step and usually
' switching itself off before starting the next. Timer10 counts down in the caption of kl, then
' unlocks the frames and menu items and shows licence and update messages. Timer2 collects four
' control values, builds a checksum from them and checks it against the file "pro", and can
' rewrite that file when dsys2 matches. Timer5, Timer6 and Timer7 pass a value along sys6, sys7,
' sys8 and sys9, then start Timer8. Timer11 holds a locked temp file and sends a failed open to
' Timer12, which shuts the application down.
Option Strict Off
Option Explicit On
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Val only reads a dot as the decimal separator, so the first comma (and only the first) in
    ''' each of the eight strings becomes a dot. Each skf1x value then replaces its skfx partner
    ''' when its number is larger, e.g. skf1 "ab 1,5" becomes "ab 1.5" and gives 1.5 from the text
    ''' after its first 3 characters.
    ''' </summary>
    Private Sub k_89()
        Dim ppp As Short
        ppp = InStr(1, skf1, ",", CompareMethod.Text)
        If ppp > 0 Then skf1 = Microsoft.VisualBasic.Left(skf1, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf1, Len(skf1) - ppp)
        ppp = InStr(1, skf2, ",", CompareMethod.Text)
        If ppp > 0 Then skf2 = Microsoft.VisualBasic.Left(skf2, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf2, Len(skf2) - ppp)
        ppp = InStr(1, skf3, ",", CompareMethod.Text)
        If ppp > 0 Then skf3 = Microsoft.VisualBasic.Left(skf3, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf3, Len(skf3) - ppp)
        ppp = InStr(1, skf4, ",", CompareMethod.Text)
        If ppp > 0 Then skf4 = Microsoft.VisualBasic.Left(skf4, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf4, Len(skf4) - ppp)


        ppp = InStr(1, skf11, ",", CompareMethod.Text)
        If ppp > 0 Then skf11 = Microsoft.VisualBasic.Left(skf11, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf11, Len(skf11) - ppp)
        ppp = InStr(1, skf12, ",", CompareMethod.Text)
        If ppp > 0 Then skf12 = Microsoft.VisualBasic.Left(skf12, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf12, Len(skf12) - ppp)
        ppp = InStr(1, skf13, ",", CompareMethod.Text)
        If ppp > 0 Then skf13 = Microsoft.VisualBasic.Left(skf13, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf13, Len(skf13) - ppp)
        ppp = InStr(1, skf14, ",", CompareMethod.Text)
        If ppp > 0 Then skf14 = Microsoft.VisualBasic.Left(skf14, ppp - 1) & "." & Microsoft.VisualBasic.Right(skf14, Len(skf14) - ppp)


        ' The later Right(..., Len - 5) needs at least 5 characters, so "---" is padded to
        ' "-----", which leaves an empty tail that Val reads as 0.
        If skf13 = "---" Then skf13 = "-----"
        If skf14 = "---" Then skf14 = "-----"
        If skf3 = "---" Then skf3 = "-----"
        If skf4 = "---" Then skf4 = "-----"
        If Val(Microsoft.VisualBasic.Right(skf11, Len(skf11) - 3)) > Val(Microsoft.VisualBasic.Right(skf1, Len(skf1) - 3)) Then skf1 = skf11
        If Val(Microsoft.VisualBasic.Right(skf12, Len(skf12) - 3)) > Val(Microsoft.VisualBasic.Right(skf2, Len(skf2) - 3)) Then skf2 = skf12
        If Val(Microsoft.VisualBasic.Right(skf13, Len(skf13) - 5)) > Val(Microsoft.VisualBasic.Right(skf3, Len(skf3) - 5)) Then skf3 = skf13
        If Val(Microsoft.VisualBasic.Right(skf14, Len(skf14) - 5)) > Val(Microsoft.VisualBasic.Right(skf4, Len(skf4) - 5)) Then skf4 = skf14

    End Sub

    Private Sub Timer10_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer10.Tick
        ' While dott is above zero each tick shows the count and lowers it, so dott = 3 shows 3,
        ' 2, 1 and unlocks the form on the fourth tick.
        If dott = 0 Then
            Timer10.Enabled = False
            kl.Text = "Ключ"
            Frame1.Enabled = True
            Frame2.Enabled = True
            Frame1.Enabled = True
            Frame2.Enabled = True
            f.Visible = True
            m_trenie.Visible = True
            m_dop.Visible = True
            spra1.Visible = True
            opr.Visible = True
            m_tr.Visible = True
            m_yc.Visible = True
            m_yn.Visible = True
            m_seism.Visible = True
            m_sdvig.Visible = True
            m_raschet.Visible = True


            If b_licenz_napomin1 Then
                ' A negative DateDiff means the reminder date has passed: the key button is shown
                ' and Timer3 gives the demo-mode message. Otherwise a warning with the date
                ' appears only when b_licenz_napomin is set.
                If DateDiff(DateInterval.Day, Now, d_licenz_napomin) < 0 Then
                    MsgBox("Внимание! Действие лицензии закончилось.", MsgBoxStyle.Information, "Лицензия")
                    kl.Visible = True
                    Timer3.Enabled = True
                Else
                    If b_licenz_napomin Then MsgBox("Внимание! Действие лицензии заканчивается " & d_licenz_napomin.ToString("d"), MsgBoxStyle.Information, "Лицензия")
                End If
            End If



            ' The update status is shown once and then cleared so a later pass does not repeat it.
            If s_status <> "" Then
                MsgBox(s_status, MsgBoxStyle.Information, "Обновление")
                s_status = ""
            End If

        Else
            ' Str puts a leading space before a positive number, which is why the caption reads
            ' "Ключ ( 3 )".
            kl.Text = "Ключ (" & Str(dott) & " )"
            dott = dott - 1
        End If
    End Sub
    ''' <summary>
    ''' Output mode with OpenShare.LockWrite keeps file 11 open and write-locked after Return. Any
    ''' error from the open goes to label 5, which starts Timer12 instead.
    ''' </summary>
    Private Sub Timer11_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer11.Tick
        Timer11.Enabled = False
        On Error GoTo 5
        FileOpen(11, stempdir_ & "zag", OpenMode.Output, , OpenShare.LockWrite)
        Return
5:      Timer12.Enabled = True
    End Sub

    ''' <summary>
    ''' sys9 takes sys8, two forms are closed, and End then stops the whole process, so nothing
    ''' after this handler runs.
    ''' </summary>
    Private Sub Timer12_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer12.Tick
        sys9 = sys8
        Form12.Close()

        Form2.Close()

        End
    End Sub

    Private Sub Timer13_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer13.Tick
        Timer13.Enabled = False
        tmr8()
    End Sub
    ''' <summary>
    ''' s11sys is dsys * 2 + 345963 as an integer string with its middle digits reversed and the
    ''' first two and last two kept. For dsys = 1000 this gives "347963", then "34" &amp; "97" &amp;
    ''' "63" = "349763".
    ''' </summary>
    Private Sub tmr8()
        Dim s_2 As String
        Dim yy As Short

        s11sys = Format(dsys * 2 + 345763 + 200, "0")
        s11sys1 = "1"
        s_2 = Microsoft.VisualBasic.Left(s11sys, 2)
        For yy = Len(s11sys) - 2 To 3 Step -1
            s_2 = s_2 & Mid(s11sys, yy, 1)
        Next yy
        s11sys = s_2 & Microsoft.VisualBasic.Right(s11sys, 2)
    End Sub
    Private Sub Timer2_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer2.Tick

        Dim dsysss1 As String
        Dim dsysss11, dsysss2, dsysss3 As String
        Dim y As Short
        Dim yy As Short
        Dim s_str As String
        Dim s_str1 As String
        Dim s_1 As String

        ' Runs once. lblValue.Text is read straight after each change of txtKey or txtSubkey, so
        ' the order of the assignments below decides which value ends up in dsysss1, dsysss11,
        ' dsysss2 and dsysss3.
        Timer2.Enabled = False

        dsys1 = 0
        s_1 = ""
        sys9 = sys8
        cboHKey.SelectedIndex = 0
        s_str = cboHKey.Text

        ' Each literal is turned into text by adding a fixed amount to every character code, and
        ' that amount differs from loop to loop.
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 3)
        Next y
        cboHKey.Text = s_1

        s_1 = ""
        s_str = "plcqt^obYjf`olplcqYtfkaltp" & ChrW(29) & "kqY`roobkqsbopflk"
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 3)
        Next y
        txtKey.Text = s_1

        s_1 = ""

        s_str = "rxrsdlqnns"
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 1)
        Next y
        txtSubkey.Text = s_1

        dsysss1 = lblValue.Text


        s_1 = ""
        s_str = "asppclrrwnc"
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 2)
        Next y
        txtSubkey.Text = s_1
        dsysss11 = lblValue.Text

        s_1 = ""
        s_str = "lnk`q_pj]ia"
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 4)
        Next y
        txtSubkey.Text = s_1
        dsysss2 = lblValue.Text

        s_1 = ""
        s_str = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+"
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 5)
        Next y
        txtKey.Text = s_1

        s_1 = ""

        s_str = "oqnbdrrnqm`ldrsqhmf"
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 1)
        Next y
        txtSubkey.Text = s_1


        dsysss3 = lblValue.Text


        ' From here on any error, including a missing file in the folder from dsysss1 or a missing
        ' "pro", goes to label 1. That sets dsys1 = -1 and continues with the next line, so the
        ' check goes on and ends up marked as failed.
        On Error GoTo 1
        s_1 = dsysss1 & "\"

        s_str = "fjm+aii"
        For y = 1 To Len(s_str)
            s_1 = s_1 & Chr(Asc(Mid(s_str, y, 1)) + 3)
        Next y
        FileOpen(1, s_1, OpenMode.Input)
        FileClose(1)


        dsysss2 = dsysss2 & dsysss11 & dsysss2
        dsysss3 = dsysss3 & dsysss1
        dsys = 0

        ' The fingerprint joins the four values and sdir_, and adds the drive serial only when the
        ' application path starts with a drive letter such as "C:".
        sys = dsysss1 & dsysss11 & dsysss2 & dsysss3 & sdir_

        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then fdrv = fso.GetDrive(fso.GetDriveName(Microsoft.VisualBasic.Left(My.Application.Info.DirectoryPath, 2)))
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then sys = sys & Str(fdrv.SerialNumber)

        sys1 = dsysss1
        sys2 = dsysss11
        sys3 = dsysss2
        sys4 = dsysss3

        ' dsys is the sum of all character codes times 573611, e.g. "AB" gives (65 + 66) * 573611
        ' = 75143041.
        For y = 1 To Len(sys)
            s_str1 = Str(Asc(Mid(sys, y, 1)))
            dsys = dsys + Val(s_str1) * 573611
        Next y

        sys11 = dsysss1
        sys22 = dsysss11
        sys33 = dsysss2
        sys44 = dsysss3

        ' The last digit is dropped and replaced with "0", so 75143041 becomes 75143040, the value
        ' compared with the first entry of "pro".
        s_str1 = Str(dsys)
        s_str1 = Microsoft.VisualBasic.Left(s_str1, Len(s_str1) - 1)
        s_str1 = s_str1 & "0"
        dsys = Val(s_str1)

        FileOpen(1, "pro", OpenMode.Input)
        Input(1, ss)
        FileClose(1)

        If Val(ss) <> dsys Then dsys1 = -1
578:    If dsys2 <> 0 Then
            If dsys3 = 0 Then yy = 0
            If dsys3 <> 0 Then yy = Asc(Mid(sys3, dsys3, 1))
        End If

        ' A dsys2 that fits the fixed linear relation to dsys makes the code rewrite "pro" with
        ' the new checksum. Errors in deleting the files are ignored through label 2, while a
        ' failed write goes to label 3 and shows an error message.
        If dsys2 <> 0 And ((dsys2 / 6) - 172881.5) = dsys Then
            dsys2 = 0
            On Error GoTo 2
            Kill("pro")
            On Error GoTo 3
            FileOpen(1, "pro", OpenMode.Output)
            WriteLine(1, Str(dsys))
            FileClose(1)
            On Error GoTo 2
            Kill(dsysss1 & "\impimp.dll")
            On Error GoTo 5

            Timer4.Enabled = True
            kl.Visible = True

            Exit Sub


        Else
            ' A dsys2 that does not match is dropped, and only the key button is shown.
            If dsys2 <> 0 Then
                dsys2 = 0
                kl.Visible = True
            End If
        End If

        dsys4 = 4
        dsys44 = 4
        If dsys1 = (-1) Then

567:        kl.Visible = True
            kl.Visible = True
        Else
            kl.Visible = True
        End If

        Exit Sub
1:      dsys1 = -1
        Resume Next
2:      Resume Next
3:      y = (MsgBox("Не могу зарегистрировать ключ !", MsgBoxStyle.Critical, "Ключ"))
        kl.Visible = True
        dsys2 = 0
        Exit Sub
5:      y = (MsgBox("Ошибка при регистрации DLL !", MsgBoxStyle.Critical, "Ключ"))
        kl.Visible = True
        dsys2 = 0
        Exit Sub
    End Sub
    ''' <summary>
    ''' Runs once: the demo-mode warning.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer3.Tick
        Dim y As Short

        Timer3.Enabled = False
        y = (MsgBox("Программа работает в демонстрационном режиме !", MsgBoxStyle.Exclamation, "Сообщение программы"))
    End Sub

    ''' <summary>
    ''' Runs after a successful key write: the key button is hidden and sys9 takes sys8.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer4.Tick
        Timer4.Enabled = False


        sys9 = sys8
        kl.Visible = False
    End Sub

    ''' <summary>
    ''' Both branches give the same copy. sys6 goes to sys7, then Timer9 and Timer6 start together.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer5.Tick
        Timer5.Enabled = False
        If sys6 = sys6 Then
            sys7 = sys6
        Else : sys7 = sys6
        End If
        Timer9.Enabled = True
        Timer6.Enabled = True
    End Sub

    Private Sub Timer6_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer6.Tick
        If sys7 = sys7 Then
            sys8 = sys7
        Else : sys8 = sys7
        End If
        Timer6.Enabled = False
        Timer7.Enabled = True
    End Sub

    Private Sub Timer7_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Timer7.Tick
        Dim x As Double
        Dim y, yy As Short
        Dim s_str As String

        ' Since sys8 = sys8 is always true here, sys9 takes sys8 whenever sys8 is not empty.
        If sys8 = sys8 And sys8 <> "" Then sys9 = sys8
        Timer7.Enabled = False
        If sys8 <> "" Then
            yy = 0
            s_str = ""
            ' Each digit has a cycling offset 0 to 9 subtracted modulo 10, e.g. "5312" becomes
            ' "5299", and dsys9 = 529 - 43 = 486. sys9 is then replaced by sys4.
            For y = 1 To Len(sys9)
                If yy > 9 Then yy = 0
                x = Val(Mid(sys9, y, 1))
                d1 = x - yy
                If d1 < 0 Then d1 = d1 + 10
                s_str = s_str & Format(d1, "0")
                yy = yy + 1
            Next y
            sys9 = s_str

            dsys9 = Val(Microsoft.VisualBasic.Left(sys9, 3)) - 43

            sys9 = sys4
        End If
        ' This runs only when sys8 is empty. It changes sys9 by Len(sys4) minus twice the code of
        ' sys4's third-from-last character, and a fixed string is used when both are empty.
        If sys8 = "" And sys9 <> "" Then sys9 = Str(Val(sys9) + Len(sys4) - (2 * Asc(Microsoft.VisualBasic.Right(sys4, 3))))

        If sys8 = "" And sys9 = "" Then sys9 = "9832498937"
        Timer8.Enabled = True
    End Sub

End Class
