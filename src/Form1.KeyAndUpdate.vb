Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports ImportExport = Microsoft.Office.Interop.Excel
Imports core = Microsoft.Office.Core
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Net.NetworkInformation


Partial Friend Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a number from several lblValue readings and compares it with the stored value in
    ''' "pro". dsys1 ends as -1 on a mismatch or on any error after On Error is set, and kl.Visible
    ''' shows the result. Each lblValue read comes right after txtKey or txtSubkey is changed, so
    ''' the order of these steps must be kept.
    ''' </summary>
    Private Sub yyy()
        '
        dsys1 = 0
        ' s3 first holds the Str text of each character code, then the rounded total used for the
        ' comparison.
        Dim s3 As String

        Dim s1 As String = ""
        Dim s55, s66, s77, st, s6 As String
        ' i and d are Short, so a string longer than 32767 characters would overflow the loop
        ' counter.
        Dim i, d As Short
        '
        cboHKey.SelectedIndex = 0
        ' Setting SelectedIndex to 0 needs the combo box to hold at least one item, or an error is
        ' raised before any error handler is active.
        s55 = cboHKey.Text

        d = Len(s55)

        i = 1
        Do While i <= d
            ' Each character code is raised by 3. For example, "A" (65) becomes "D" (68).
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 3)
            i = i + 1
        Loop

        cboHKey.Text = s1
        '
        sys9 = sys8
        '
        s1 = ""
        s55 = "plcqt^obYjf`olplcqYtfkaltp" & Chr(&H1D) & "kqY`roobkqsbopflk"

        d = Len(s55)

        i = 1
        Do While i <= d
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 3)
            i = i + 1
        Loop

        txtKey.Text = s1

        '
        s1 = ""
        ' Each loop uses its own offset: 3 here, then 1, 2, 4, 5 and 1. Changing one offset
        ' changes only that string.
        s55 = "rxrsdlqnns"

        d = Len(s55)

        i = 1
        Do While i <= d
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 1)
            i = i + 1
        Loop

        txtSubkey.Text = s1
        '
        s6 = lblValue.Text
        '
        s1 = ""
        s55 = "asppclrrwnc"

        d = Len(s55)

        i = 1
        Do While i <= d
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 2)
            i = i + 1
        Loop

        txtSubkey.Text = s1
        '
        s66 = lblValue.Text
        '
        s1 = ""
        s55 = "lnk`q_pj]ia"

        d = Len(s55)

        i = 1
        Do While i <= d
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 4)
            i = i + 1
        Loop

        txtSubkey.Text = s1
        '
        s77 = lblValue.Text
        '
        s1 = ""
        s55 = "c\m_r\m`W_`n^mdkodjiWntno`hW^`iom\gkmj^`nnjmW+"

        d = Len(s55)

        i = 1
        Do While i <= d
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 5)
            i = i + 1
        Loop

        txtKey.Text = s1
        '
        s1 = ""
        s55 = "oqnbdrrnqm`ldrsqhmf"

        d = Len(s55)

        i = 1
        Do While i <= d
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 1)
            i = i + 1
        Loop

        txtSubkey.Text = s1
        '
        st = lblValue.Text
        '
        On Error GoTo 1

        ' The path is the folder text in s6 plus a backslash and a shifted file name. Opening it
        ' only tests that the file exists and can be read; nothing is read before it is closed.
        s1 = s6 + "\"
        s55 = "fjm+aii"

        d = Len(s55)

        i = 1
        Do While i <= d
            s1 = s1 & Chr(Asc(Mid(s55, i, 1)) + 3)
            i = i + 1
        Loop

        FileOpen(1, s1, OpenMode.Input)
        FileClose(1)

        ' After these two lines, sys becomes old s66 + old s6 + s77 + st + s77 + st + sdir_, so
        ' s77 and st are counted twice.
        s6 = s66 + s6
        s66 = s77 + st
        '
        dsys = 0

        sys = s6 + s66 + s77 + st + sdir_

        ' fdrv is only looked up when the application path starts with a drive letter, such as
        ' "C:". Otherwise no serial number is added to sys.
        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then fdrv = fso.GetDrive(fso.GetDriveName(Strings.Left(My.Application.Info.DirectoryPath, 2)))

        If Mid(My.Application.Info.DirectoryPath, 2, 1) = ":" Then sys = sys & Str(fdrv.SerialNumber)

        ' sys1 to sys4 and sys11 to sys44 get the values after the concatenations above, not the
        ' raw label readings.
        sys1 = s6
        sys2 = s66
        sys3 = s77
        sys4 = st

        i = 1
        Do While i <= Len(sys)
            s3 = Str(Asc((Mid(sys, i, 1))))
            ' Each character adds its code times 573611. For example, "a" (97) adds 55640267.
            dsys = dsys + Val(s3) * 573611.0#
            i = i + 1
        Loop

        sys11 = s6
        sys22 = s66
        sys33 = s77
        sys44 = st

        '
        s3 = Str(dsys)
        ' Str adds a leading space. Dropping the last character and appending "0" zeroes the last
        ' digit, so 55640267 becomes 55640260.
        s3 = Strings.Left(s3, Len(s3) - 1)
        s3 = s3 + "0"
        '
        dsys = Val(s3)
        '
        On Error GoTo 1
        ' "pro" has no folder, so it is resolved against the current working directory. Input
        ' reads only its first field into ss.
        FileOpen(1, "pro", OpenMode.Input)
        Input(1, ss)
        FileClose(1)
        '
        If Val(ss) + 87264.0# <> dsys Then dsys1 = -1
        '
578:
        ' dsys5 and dsys55 are set to 5 whether or not the values matched.
        dsys5 = 5
        dsys55 = 5
        '
        If dsys1 = -1 Then
567:
            ' On a mismatch kl is shown and the sub ends.
            kl.Visible = True
            '
            kl.Visible = True
            '
            Exit Sub
            '
        End If
        ' kl is hidden only when no error occurred and the stored value plus 87264 equals dsys.
        kl.Visible = False
        '
        Exit Sub
1:
        ' Resume Next continues after the failing statement, so a failed file open still lets the
        ' later steps run.
        dsys1 = -1
        Resume Next
2:
        Resume Next
3:
        i = MsgBox("Не могу зарегистрировать ключ !", MsgBoxStyle.Critical, "Ключ")
        '
        kl.Visible = True
        '
    End Sub

    ''' <summary>
    ''' Uses the "new" subfolder of stempdir_ to choose the updater mode. If files are waiting
    ''' there, the updater runs with "new_wl|", with or without elevation, and the application ends.
    ''' With no files it runs with "search_wl|".
    ''' </summary>
    Private Sub obnov()
        Dim objLocalComputer As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()

        ' If setting File1.Path fails because the folder is missing, label 1 creates it and falls
        ' into label 2, which exits. On that run no updater starts.
        On Error GoTo 1
        File1.Path = stempdir_ & "new"
        File1.Refresh()
        '
        b_admin = IsAdministrator()

        Dim s_domen, s_niv As String


        ' The domain name is compared case-insensitively against a fixed list of spellings. A
        ' match sets s_niv to "S" or "Z", and either one lets the updater start without asking.
        s_domen = objLocalComputer.DomainName
        s_niv = "Other"
        If LCase(s_domen) = LCase("CO1Б") Or LCase(s_domen) = LCase("CO1B") Or
            LCase(s_domen) = LCase("CO1Б") Or LCase(s_domen) = LCase("СО1Б") Or
            LCase(s_domen) = LCase("СО1B") Or LCase(s_domen) = LCase("CO1B") Then
            s_niv = "S"
        End If
        '
        If LCase(s_domen) = LCase("СО1а") Or LCase(s_domen) = LCase("CO1a") Then
            s_niv = "Z"
        End If
        '
        On Error GoTo 2
        ' And does not short-circuit, so FileLen is always evaluated. If the updater file is
        ' missing, label 2 exits quietly.
        If File1.Items.Count > 0 And FileLen(sdir_ & "obnov_2021.exe") > 0 Then
            '
            If s_niv <> "Other" Or b_admin Then
5:
                ' Shell style 1 opens a normal window with focus. The argument is the mode text
                ' followed by stempdir_.
                Shell(sdir_ & "obnov_2021.exe " & "new_wl|" & stempdir_, 1)
                '
            Else
                ' The styles add up to 2 + 1 + 32 = 35, which shows Yes/No/Cancel buttons. The
                ' dialog returns 6 for Yes, 7 for No and 2 for Cancel.
                Dim t As Short = MsgBox("Доступно обновление программы. Запустить процесс обновления с правами администратора (рекомендуется)?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Обновление")
                '
                If t = 2 Then Exit Sub
                '
                If t = 6 Then
                    ' Yes starts the updater with the "runas" verb, which asks Windows for
                    ' elevation.
                    Dim p = New System.Diagnostics.ProcessStartInfo()
                    p.FileName = sdir_ & "obnov_2021.exe"
                    p.Arguments = "new_wl|" & stempdir_
                    p.Verb = "runas"

                    ' After Yes, or after No through label 5, execution reaches End, which
                    ' terminates the whole application at once. Cancel returns before End.
                    System.Diagnostics.Process.Start(p)
                End If
                '
                If t = 7 Then GoTo 5
                '
            End If
            '
            End
        End If
        '
        If File1.Items.Count = 0 And FileLen(sdir_ & "obnov_2021.exe") > 0 Then
            ' With an empty "new" folder, the updater runs in search mode and the application
            ' keeps running.
            Shell(sdir_ & "obnov_2021.exe " & "search_wl|" & stempdir_, 1)
            '
        End If
        '
        Exit Sub
1:
        ' MkDir runs only after the first failure, then execution falls through to label 2 and
        ' exits.
        MkDir(stempdir_ & "new")
2:
        Exit Sub
    End Sub

    ''' <summary>
    ''' When i_status is 1, the prompt and download are skipped and only the cached zenmetro_new.txt
    ''' is read. Otherwise keyhttp fetches the list while this handler waits in a DoEvents loop.
    ''' </summary>
    Sub m_obnov_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_obnov.Click
        '
        Dim s55 As String
        Dim s66 As String

        Dim i As Short
        Dim s As String
        Dim ss_ver As String
        Dim s51, s512 As String

        Dim s52 As String
        Dim s53 As String
        Dim s54 As String
        '
        If i_status = 1 Then GoTo 43
        '
        i = MsgBox("Будет выполнена проверка наличия обновлений. Требуется работающее соединение с интернет.", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Проверка обновлений")
        '
        If i = 2 Then Exit Sub
        '
        Me.Enabled = False
        '
        i_keyform = 1
        '
        keyhttp.Visible = True
        ' The loop at label 467 spins until keyhttp changes i_keyform from 1. A value of 2 means
        ' the list was not received; any other value goes on to read the file.
        keyhttp.Focus()
467:
        '
        System.Windows.Forms.Application.DoEvents()
        '
        If i_keyform = 1 Then GoTo 467
        '
        If i_keyform = 2 Then
            MsgBox("Не получен список обновлений.", MsgBoxStyle.Critical, "Проверка обновлений")
            Exit Sub
        End If
        '
43:
        ' Removing the first 3 characters leaves "3.1.1". The loop below splits it at the dots
        ' into vr "3", vr1 "1" and vr2 "1".
        ss_ver = "WL_3.1.1"
        ss_ver = Strings.Right(ss_ver, Len(ss_ver) - 3)
        '
        Dim vr As String = ""
        Dim vr1 As String = ""
        Dim vr2 As String = ""
        Dim st_nomer As Short = 0
        '
        For i = 1 To Len(ss_ver)
            s = Mid(ss_ver, i, 1)
            '
            If s = "." Then
                st_nomer = st_nomer + 1
            Else
                '
                If st_nomer = 0 Then vr = vr + s
                If st_nomer = 1 Then vr1 = vr1 + s
                If st_nomer = 2 Then vr2 = vr2 + s
            End If
5633:
        Next i
        '
        On Error GoTo 1
        '
        Dim s_new As String = ""
        '
        FileOpen(1, stempdir_ & "zenmetro_new.txt", OpenMode.Input)
        ' Each record has seven fields: product tag, major, minor, patch, then three more. A first
        ' field of "end" stops the scan. A read error goes to label 4, which closes the file.
        On Error GoTo 4
        '
544:
        '
        Input(1, s51)
        '
        If s51 = "end" Then GoTo 2
        '
        Input(1, s52)
        Input(1, s53)
        Input(1, s54)
        Input(1, s55)
        Input(1, s66)
        ' Example with current version 3.1.1: record WL 3 1 2 gives s_new "2" (free update), and
        ' WL 4 0 0 or WL 3 2 0 gives "1" (paid). A "2" record ends the scan at once. A "1" record
        ' also jumps to label 2, so a paid record listed before a free one ends the scan with "1".
        Input(1, s512)
        '
        If s51 = "WL" And Val(vr) = Val(s52) And
            Val(vr1) = Val(s53) And Val(vr2) < Val(s54) Then
            '
            s_new = "2"
            '
            If i_status = 1 Then
                ' In the silent check, finding a free update moves i_status from 1 to 2.
                i_status = 2
            End If
            '
            GoTo 2
        End If
        '
        If s51 = "WL" And (Val(vr) < Val(s52) Or
            Val(vr) = Val(s52) And Val(vr1) < Val(s53)) And
            s_new = "" Then
            s_new = "1"
            '
            GoTo 2
        End If
        '
        GoTo 544
        '
1:
5657:
        '
        MsgBox("Ошибка открытия файла zenmetro_new.txt.", MsgBoxStyle.Critical,
            "Загрузка обновлений")
        '
        Exit Sub
2:
        '
4222:
        '
        FileClose(1)
        '
        If s_new = "" And i_status <> 0 Then
            ' In the silent check (i_status not 0), finding nothing resets i_status to 0. Either
            ' way the handler returns without showing any dialog.
            i_status = 0
            '
            Exit Sub
        End If
        '
        If i_status <> 0 Then Exit Sub
        '
        If s_new = "" Then
            MsgBox("Текущая версия программы является самой последней.", MsgBoxStyle.Information, "Обновление программы")
            '
            Exit Sub
            '
        End If
        '
        If s_new = "1" Then
            '
            i = MsgBox("На текущий момент на сайте доступны только платные обновления для вашей версии программы. Открыть историю версий программы ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Обновление программы")
            '
            If i = 7 Then
                ' 7 is the No button.
                Exit Sub
            Else
                '
                s55 = stempdir
                ' The document is opened through cmd's start command, with stempdir as its working
                ' folder. Shell style 2 starts it minimized.
                s66 = "cmd /q /c start /b /d" & Chr(34) & s55 & Chr(34) & " " & Chr(34) &
                    "http:\\updates.example/Program/history.pdf" & Chr(34) & " " &
                    Chr(34) & "http:\\updates.example/Program/history.pdf" & Chr(34)
                '
                Shell(s66, 2)
                '
            End If
            '
        End If
        '
        If s_new = "2" Then
            '
            i = MsgBox("Текущая версия программы: " & "WL_3.1.1" & Chr(13) & Chr(10) & "Доступно бесплатное обновление: WL_" & s52 & "." & s53 & "." & s54 & Chr(13) & Chr(10) & "Загрузить файлы новой версии программы ?",
                 MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Обновление программы")
            '
            If i = 7 Then
                Exit Sub
            Else
                '
                s_newver = s52 & s53 & s54
                '
                Me.Enabled = False
                ' s_newver joins the three parts without dots, for example "312". keyhttp is shown
                ' with i_keyform 4, and the loop below waits until it changes that value.
                i_keyform = 4
                keyhttp.Show()
4676:
                '
                System.Windows.Forms.Application.DoEvents()
                '
                If i_keyform = 4 Then GoTo 4676
                '
                Exit Sub
            End If
        End If
        '
        Exit Sub
4:
42223:
        ' Label 4 is reached only after the file was opened, so closing it here is needed.
        FileClose(1)
        '
        MsgBox("Ошибка чтения файла zenmetro_new.txt.", MsgBoxStyle.Critical,
            "Загрузка обновлений")
        Exit Sub
    End Sub

    Public Sub m_spravka_e0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_spravka_e0.Click
        '
        MsgBox("Значение угла Е=0 не следует применять для расчета уголковых подпорных стен. Данной настройкой следует пользоваться только для получения боковой нагрузки на обычные вертикальные стены.", MsgBoxStyle.Information, "Справка")
        '
    End Sub


    ''' <summary>
    ''' m_yc1 to m_yc6 act as one exclusive group: each handler checks its own item and clears the
    ''' other five. Items 1 to 3 show t1(12) only when lin1 is checked.
    ''' </summary>
    Sub m_yc1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yc1.Click
        '
        m_yc1.Checked = True
        m_yc2.Checked = False
        m_yc3.Checked = False
        m_yc4.Checked = False
        m_yc5.Checked = False
        m_yc6.Checked = False
        '
        If lin1.Checked = True Then
            Label6.Item(1).Visible = True
            t1(12).Visible = True
            '
            Check2.Enabled = True
            m_trenie.Enabled = True
        Else
            Label6.Item(1).Visible = False
            t1(12).Visible = False
            '
            m_trenie.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same body as m_yc1_Click apart from which item is checked, so any change must be made to all
    ''' three handlers.
    ''' </summary>
    Sub m_yc2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yc2.Click
        '
        m_yc2.Checked = True
        m_yc1.Checked = False
        m_yc3.Checked = False
        m_yc4.Checked = False
        m_yc5.Checked = False
        m_yc6.Checked = False
        '
        If lin1.Checked = True Then
            Label6.Item(1).Visible = True
            t1(12).Visible = True
            '
            Check2.Enabled = True
            m_trenie.Enabled = True
        Else
            Label6.Item(1).Visible = False
            t1(12).Visible = False
            '
            m_trenie.Enabled = False
        End If

    End Sub

    Sub m_yc3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yc3.Click
        '
        m_yc3.Checked = True
        m_yc1.Checked = False
        m_yc2.Checked = False
        m_yc4.Checked = False
        m_yc5.Checked = False
        m_yc6.Checked = False
        '
        If lin1.Checked = True Then
            Label6.Item(1).Visible = True
            t1(12).Visible = True
            '
            Check2.Enabled = True
            m_trenie.Enabled = True
        Else
            Label6.Item(1).Visible = False
            t1(12).Visible = False
            '
            m_trenie.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Items 4 to 6 always show t1(12). They also lock Check2 as checked and disabled and reset
    ''' t1(20) to "0", whatever lin1 says.
    ''' </summary>
    Sub m_yc4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yc4.Click
        '
        m_yc4.Checked = True
        m_yc1.Checked = False
        m_yc2.Checked = False
        m_yc3.Checked = False
        m_yc5.Checked = False
        m_yc6.Checked = False
        '
        Label6.Item(1).Visible = True
        t1(12).Visible = True
        '
        m_trenie.Enabled = True
        Check2.Enabled = False
        Check2.CheckState = CheckState.Checked
        ' Check2.Enabled is not set back to True here; m_yc1 to m_yc3 re-enable it only when lin1
        ' is checked.
        t1(20).Text = "0"

    End Sub

    Sub m_yc5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yc5.Click
        '
        m_yc5.Checked = True
        m_yc1.Checked = False
        m_yc2.Checked = False
        m_yc3.Checked = False
        m_yc4.Checked = False
        m_yc6.Checked = False
        '
        Label6.Item(1).Visible = True
        t1(12).Visible = True
        '
        m_trenie.Enabled = True
        Check2.Enabled = False
        Check2.CheckState = CheckState.Checked
        t1(20).Text = "0"

    End Sub

    ''' <summary>
    ''' Same behaviour as m_yc4 and m_yc5.
    ''' </summary>
    Sub m_yc6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m_yc6.Click
        '
        m_yc6.Checked = True
        m_yc1.Checked = False
        m_yc2.Checked = False
        m_yc3.Checked = False
        m_yc4.Checked = False
        m_yc5.Checked = False
        '
        Label6.Item(1).Visible = True
        t1(12).Visible = True
        '
        m_trenie.Enabled = True
        Check2.Enabled = False
        Check2.CheckState = CheckState.Checked
        t1(20).Text = "0"
    End Sub

End Class
