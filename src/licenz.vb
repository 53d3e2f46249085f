' A Windows Forms dialog that shows license details and sends re-registration requests by email.
' ldlic downloads a key file over HTTP, optionally through an authenticated proxy, and shows the
' text found between marker pairs in the text boxes. Button2 emails a random numeric code to an
' address taken from the key and keeps it in s_pass; Button1 and Button6 act only when TextBox9
' matches that code. Button4 switches to re-registration mode, and regg matches key files in a
' folder against the checked modules. Button6 emails those files and records the request time in a
' local file, so a second click within 48 hours offers a cancellation.
Imports System.Net
Imports System.IO
Imports System.Net.Mail

Public Class licenz
    ''' <summary>
    ''' Raw text of the last downloaded key; ldlic parses it and sets it to empty when there is no
    ''' internet key.
    ''' </summary>
    Dim s_key As String
    ''' <summary>
    ''' Folder picked in regg's dialog; it becomes the dialog's starting folder next time and the
    ''' directory part of every path stored in ListBox2.
    ''' </summary>
    Dim spat As String
    ''' <summary>
    ''' Code mailed by Button2; while it is empty, Button1 and Button6 refuse to run.
    ''' </summary>
    Dim s_pass As String = ""
    ''' <summary>
    ''' True on load, so ldlic reads the key at s_s55_; Button3 sets it False so ldlic builds the
    ''' address from the ListBox1 selection instead.
    ''' </summary>
    Dim b_var As Boolean = True
    ''' <summary>
    ''' True when regg must ask for a folder (Button5); False when it rescans the folder already
    ''' shown in File1.
    ''' </summary>
    Dim b_regg As Boolean

    Private Sub ldlic()
        Dim s_nom As String
        Dim s_l_mail As String
        Dim s_l_fiopoll As String
        Dim s_adres As String
        Dim a As Short
        Dim b As Short
        Dim d As Date


        ' Without an internet key, s_key is set to empty further down, so every field takes its
        ' "no information" branch.
        If Not b_key Then
            s_s55_ = ""
            Button4.Enabled = False
            MsgBox("Просмотр информации о лицензии возможен при запуске программы с использованием интернет-ключа.", MsgBoxStyle.Exclamation, "Лицензия")
        End If

        s_nom = ""
        ' Walks backward from just before the four-character extension and prepends characters
        ' until it reaches "/"; for ".../abc.key" this gives "abc".
        For a = Len(s_s55_) - 4 To 0 Step -1
            If Mid(s_s55_, a, 1) <> "/" Then
                s_nom = Mid(s_s55_, a, 1) & s_nom
            Else
                Exit For
            End If
        Next

        TextBox1.Text = s_nom

        If b_var Then
            s_adres = s_s55_
        Else
            s_adres = Strings.Left(s_s55_, Len(s_s55_) - Len(s_nom) - 4) & ListBox1.Items(ListBox1.SelectedIndex).ToString & ".key"

            TextBox1.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString
        End If
        ' Any failure while downloading is reported as a connection error at label 2.
        On Error GoTo 2
        If Not b_key Then
            s_key = ""
        Else
            Using MyWebClient As New WebClient
                ' With a proxy, the address, port (parsed with Val), login and password all come
                ' from shared globals; without a proxy, only a User-Agent header is added.
                If b_proxy = True Then
                    Dim wp_proxy As WebProxy
                    wp_proxy = New WebProxy(s_proxy_adress, CShort(Val(s_proxy_port)))
                    wp_proxy.BypassProxyOnLocal = False
                    wp_proxy.UseDefaultCredentials = False
                    wp_proxy.Credentials = New NetworkCredential(s_proxy_logo, s_proxy_pass)
                    MyWebClient.Proxy = wp_proxy
                Else
                    MyWebClient.Headers.Add("User-Agent", "MyApp")
                End If

                s_key = MyWebClient.DownloadString(s_adres)
            End Using
        End If
        ' From here on, failures such as a date field that cannot be converted are reported at
        ' label 22.
        On Error GoTo 22
        a = 0
        b = 0
        a = InStr(s_key, "@@@111firm")
        b = InStr(s_key, "@@@222firm")
        ' InStr returns 0 when a marker is missing, so both markers must be present before
        ' anything is extracted.
        If (a > 0 And b > 0) Then
            ' The value starts right after the 10-character opening marker and runs up to the
            ' closing marker. With a=5 and b=20 this is Mid(s_key,15,5).
            TextBox2.Text = Mid(s_key, a + 10, b - a - 10)
        Else
            TextBox2.Text = "Нет информации"
        End If

        a = 0
        b = 0
        a = InStr(s_key, "@@@111mail")
        b = InStr(s_key, "@@@222mail")
        ' The mail field holds addresses separated by "|". Each one becomes a ComboBox1 item, the
        ' text after the last "|" is added after the loop, and the first item becomes the current
        ' text. Items are appended here, so callers clear ComboBox1 first (Button3 does).
        If (a > 0 And b > 0) Then
            s_l_mail = Mid(s_key, a + 10, b - a - 10)
            s_l_fiopoll = ""
            For a = 1 To Len(s_l_mail)
                If (Mid(s_l_mail, a, 1) <> "|") Then
                    s_l_fiopoll = s_l_fiopoll & Mid(s_l_mail, a, 1)
                Else
                    ComboBox1.Items.Add(s_l_fiopoll)
                    s_l_fiopoll = ""
                End If
            Next
            If s_l_fiopoll <> "" Then
                ComboBox1.Items.Add(s_l_fiopoll)

            End If

            ComboBox1.Text = ComboBox1.Items(0).ToString

        Else
            ' With no addresses, Button2 is disabled, so no code can be mailed and s_pass stays
            ' empty.
            ComboBox1.Items.Clear()
            ComboBox1.Items.Add("Нет информации")
            ComboBox1.Text = "Нет информации"
            Button2.Enabled = False
        End If


        a = 0
        b = 0
        a = InStr(s_key, "@@@111date")
        b = InStr(s_key, "@@@222date")
        If (a > 0 And b > 0) Then
            ' The string is converted to a Date using the current culture and shown as a short
            ' date ("d"); a text that will not convert goes to label 22.
            d = Mid(s_key, a + 10, b - a - 10)
            TextBox5.Text = d.ToString("d")
        Else
            TextBox5.Text = "Нет информации"
        End If

        a = 0
        b = 0
        a = InStr(s_key, "@@@111srok")
        b = InStr(s_key, "@@@222srok")
        If (a > 0 And b > 0) Then
            d = Mid(s_key, a + 10, b - a - 10)
            TextBox4.Text = d.ToString("d")
        Else
            TextBox4.Text = "Нет информации"
        End If

        a = 0
        b = 0
        a = InStr(s_key, "@@@111par")
        b = InStr(s_key, "@@@222par")
        If (a > 0 And b > 0) Then
            ' The "par", "fio" and "mod" markers are nine characters long, hence the offset of 9
            ' instead of 10.
            TextBox6.Text = Mid(s_key, a + 9, b - a - 9)
        Else
            TextBox6.Text = "Нет информации"
        End If

        a = 0
        b = 0
        a = InStr(s_key, "@@@111fio")
        b = InStr(s_key, "@@@222fio")
        If (a > 0 And b > 0) Then

            TextBox7.Text = Mid(s_key, a + 9, b - a - 9)
        Else
            TextBox7.Text = "Нет информации"
        End If

        a = 0
        b = 0
        a = InStr(s_key, "@@@111mod")
        b = InStr(s_key, "@@@222mod")
        If (a > 0 And b > 0) Then
            ' TextBox8 receives the module list, which Button4 later splits into lines.
            TextBox8.Text = Mid(s_key, a + 9, b - a - 9)
        Else
            TextBox8.Text = "Нет информации"
        End If
        On Error GoTo 0
        Exit Sub
2:
        MsgBox(Err.Description & " Ошибка подключения к интернету !", MsgBoxStyle.Critical, "Информация о лицензии")
        On Error GoTo 0
        Exit Sub
22:
        MsgBox(Err.Description & " Ошибка вычислений !", MsgBoxStyle.Critical, "Информация о лицензии")
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Loads the key named by s_s55_ and restores the reminder checkbox from the global that
    ''' FormClosing writes back.
    ''' </summary>
    Private Sub licenz_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ldlic()
        CheckBox1.Checked = b_licenz_napomin
    End Sub


    ''' <summary>
    ''' Requires the mailed code in TextBox9, then downloads "lic.lic" from the key's directory and
    ''' lists one license name per line in ListBox1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim s_path As String
        Dim s_page As String
        Dim a As Short

        If s_pass = "" Then
            MsgBox("Для просмотра всех лицензий введите кодовое слово.", MsgBoxStyle.Exclamation, "Список всех лицензий")
            Exit Sub
        ElseIf s_pass <> TextBox9.Text Then
            MsgBox("Неверное кодовое слово.", MsgBoxStyle.Exclamation, "Список всех лицензий")
            Exit Sub
        End If

        On Error GoTo 2
        ListBox1.Items.Clear()
        ' Shows a placeholder and repaints right away, because the download below blocks the UI
        ' thread.
        ListBox1.Items.Add("Запрос списка лицензий....")
        ListBox1.Refresh()

        ' Finds the last "/" before the extension; Left(s_s55_, a) keeps the directory together
        ' with its trailing slash.
        For a = Len(s_s55_) - 4 To 0 Step -1
            If Mid(s_s55_, a, 1) = "/" Then
                Exit For
            End If
        Next
        s_path = Strings.Left(s_s55_, a) & "lic.lic"

        Using MyWebClient As New WebClient
            Dim wp_proxy As WebProxy
            If b_proxy = True Then
                wp_proxy = New WebProxy(s_proxy_adress, CShort(Val(s_proxy_port)))
                wp_proxy.BypassProxyOnLocal = False
                wp_proxy.UseDefaultCredentials = False
                wp_proxy.Credentials = New NetworkCredential(s_proxy_logo, s_proxy_pass)
                MyWebClient.Proxy = wp_proxy
            Else
                MyWebClient.Headers.Add("User-Agent", "MyApp")
            End If


            s_page = MyWebClient.DownloadString(s_path)
            s_path = ""
            ListBox1.Items.Clear()

            ' Any character with code 13 or less (CR, LF, tab) ends a name, and empty names are
            ' skipped, so "a" CR LF "b" gives the two items "a" and "b".
            For a = 1 To Len(s_page)
                If Asc(Mid(s_page, a, 1)) > 13 Then
                    s_path = s_path & Mid(s_page, a, 1)
                Else
                    If s_path <> "" Then
                        ListBox1.Items.Add(s_path)
                        s_path = ""
                    End If

                End If
            Next

            If s_path <> "" Then
                ListBox1.Items.Add(s_path)
                s_path = ""
            End If
        End Using
        On Error GoTo 0

        If ListBox1.Items.Count > 0 Then
            ' Button3 loads the selected license, so it becomes usable only once the list has
            ' entries.
            Button3.Enabled = True
        End If

        Exit Sub
2:

        MsgBox(Err.Description & " Ошибка подключения к интернету !", MsgBoxStyle.Critical, "Информация о лицензии")
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Mails a one-time numeric code to the ComboBox1 address; the user types it into TextBox9 to
    ''' unlock Button1 and Button6.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim pas As String = ""
        Dim a As Short

        Dim newMessage As New MailMessage

        TextBox9.Text = "Отправка ..."
        TextBox9.Refresh()

        ' Button3 stays disabled until Button1 loads a non-empty list again.
        Button3.Enabled = False

        Dim sPopClient As SmtpClient = New SmtpClient("smtp.inbox.ru")
        sPopClient.Port = 587
        sPopClient.EnableSsl = True
        sPopClient.DeliveryMethod = SmtpDeliveryMethod.Network
        sPopClient.UseDefaultCredentials = False

        ' The SMTP password is built from two shared strings by raising each character's code by
        ' one.
        For a = 1 To Len(spassmail)
            pas = pas & Chr(Asc(Mid(spassmail, a, 1)) + 1)
        Next
        For a = 1 To Len(spassmail1)
            pas = pas & Chr(Asc(Mid(spassmail1, a, 1)) + 1)
        Next

        Try
            sPopClient.Credentials = New System.Net.NetworkCredential("license.sender@mail.example", pas)
            newMessage.From = New MailAddress("license.sender@mail.example", "ZENMETRO-Лицензия")
            newMessage.To.Add(New MailAddress(ComboBox1.Text))


            ' Four random bytes read as a UInt32, taken modulo 100000, plus 1 give a code from 1
            ' to 100000; for example 1234567 becomes 34567 + 1 = 34568.
            Dim codeBytes(3) As Byte
            Using rng As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
                rng.GetBytes(codeBytes)
            End Using
            pas = CStr(BitConverter.ToUInt32(codeBytes, 0) Mod 100000UI + 1UI)
            s_pass = pas
            newMessage.Body = "Временный код:" & pas
            newMessage.Subject = "Временный код" 'тема письма.

            sPopClient.Send(newMessage)
            MsgBox("Временный код отправлен на почту " & ComboBox1.Text, MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message & " Временный код не был отправлен.", MsgBoxStyle.Critical)
        End Try
        ' TextBox9 is cleared whether or not the send succeeded, so the user has to enter the
        ' received code.
        TextBox9.Text = ""

    End Sub

    ''' <summary>
    ''' Clears the detail fields, including ComboBox1 because ldlic appends to it, then reloads
    ''' ldlic for the license selected in ListBox1.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If ListBox1.SelectedIndex >= 0 Then
            TextBox2.Text = ""
            ComboBox1.Items.Clear()
            TextBox5.Text = ""
            TextBox4.Text = ""
            TextBox6.Text = ""
            TextBox7.Text = ""
            TextBox8.Text = ""
            b_var = False

            ldlic()
        Else
            MsgBox("Выберите из списка лицензию.", MsgBoxStyle.Exclamation, "Информация о лицензии")
        End If
    End Sub

    ''' <summary>
    ''' Splits TextBox8's module list into lines the same way Button1 splits "lic.lic", and shows
    ''' them in chlb1 in place of TextBox8. It then switches the layout to re-registration mode,
    ''' where ListBox1 holds matched key files between Button5 and Button6.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim s As String
        Dim a As Short
        Dim s1 As String

        TextBox8.Visible = False
        chlb1.Visible = True
        chlb1.Width = TextBox8.Width
        chlb1.Height = TextBox8.Height

        s = TextBox8.Text
        s1 = ""
        chlb1.Items.Clear()
        For a = 1 To Len(s)
            If Asc(Mid(s, a, 1)) > 13 Then
                s1 = s1 & Mid(s, a, 1)
            Else
                If (s1 <> "") Then
                    chlb1.Items.Add(s1)
                    s1 = ""
                End If

            End If
        Next
        If (s1 <> "") Then
            chlb1.Items.Add(s1)
            s1 = ""
        End If

        If chlb1.Items.Count <= 0 Then
            MsgBox("Отсутствует список модулей в лицензии " & TextBox1.Text, MsgBoxStyle.Exclamation, "Перерегистрация")

            Exit Sub
        End If


        Label10.Visible = False
        Button1.Visible = False
        Button3.Visible = False

        Button5.Visible = True
        Button6.Visible = True
        ' ListBox1 is resized to fit the gap between Button5 and Button6, leaving 5 pixels on each
        ' side.
        ListBox1.Left = Button5.Left + Button5.Width + 5
        ListBox1.Width = Button6.Left - ListBox1.Left - 5


        ListBox1.Items.Clear()

        MsgBox("Укажите папку с исходящими ключами и затем выберите из списка модули для перерегистрации по лицензии " & TextBox1.Text, MsgBoxStyle.Information, "Перерегистрация")
    End Sub

    ''' <summary>
    ''' Reads the first value of each file in File1's folder, finds the module from its two-letter
    ''' tag and builds a title with the version. Titles that match a checked chlb1 item go to
    ''' ListBox1, with the full path at the same index in ListBox2. Titles not found in chlb1 at all
    ''' are collected into one warning, and matching but unchecked ones are skipped.
    ''' </summary>
    Private Sub regg()
        Dim b As Short
        Dim i As Short
        Dim a As Short
        Dim s1 As String
        Dim s As String
        Dim s2 As String


        ' Only Button5 asks for a folder; the other callers rescan the current File1 path.
        If b_regg Then
            If spat <> "" Then fbd.SelectedPath = spat
            fbd.ShowDialog()
            spat = fbd.SelectedPath
            File1.Path = spat
            File1.Refresh()
        End If

        ' An empty folder leaves ListBox1 and ListBox2 unchanged.
        If File1.Items.Count = 0 Then
            MsgBox("В папке нет исходящих ключей.", MsgBoxStyle.Exclamation, "Перерегистрация")
            Exit Sub
        End If

        ListBox1.Items.Clear()

        s1 = ""
        ListBox2.Items.Clear()
        For i = 1 To File1.Items.Count
            On Error GoTo 1
            ' File number 1 is also used by Button6. Open errors go to label 1 and read errors to
            ' label 2; both show a message and leave through label 44.
            FileOpen(1, spat & "\" & File1.Items(i - 1).ToString, OpenMode.Input)
            On Error GoTo 2
            ' Input reads only the first comma- or line-delimited value, which is held in Text5
            ' for the checks below.
            Input(1, s)
            Text5.Text = s
            FileClose(1)
            On Error GoTo 0
            ' The tag must occur after the first character (InStr > 1). Tags are tried in order
            ' and the first match wins; a file with no known tag stops the whole scan.
            If InStr(Text5.Text, "SV_") > 1 Then
                s2 = "ZENMETRO - Ростверк (версия "
            ElseIf InStr(Text5.Text, "BL_") > 1 Then
                s2 = "ZENMETRO - ЖБК (версия "
            ElseIf InStr(Text5.Text, "FD_") > 1 Then
                s2 = "ZENMETRO - Фундамент (версия "
            ElseIf InStr(Text5.Text, "OS_") > 1 Then
                s2 = "ZENMETRO - Осадка (версия "
            ElseIf InStr(Text5.Text, "WL_") > 1 Then
                s2 = "ZENMETRO - Подпорная стена (версия "
            ElseIf InStr(Text5.Text, "LD_") > 1 Then
                s2 = "ZENMETRO - Комбинатор нагрузок (версия "
            ElseIf InStr(Text5.Text, "RS_") > 1 Then
                s2 = "ZENMETRO - Стоимость строительства (версия "
            ElseIf InStr(Text5.Text, "SP_") > 1 Then
                s2 = "ZENMETRO - Спецификация (версия "
            ElseIf InStr(Text5.Text, "TN_") > 1 Then
                s2 = "ZENMETRO - Тоннель (версия "
            ElseIf InStr(Text5.Text, "KN_") > 1 Then
                s2 = "ZENMETRO - Книга (версия "
            Else
                MsgBox("В файле " & File1.Items(i - 1).ToString & " нет исходящего ключа.", MsgBoxStyle.Exclamation, "Перерегистрация")
                Exit Sub
            End If
456:
            ' The version is the text between the first "_" and the second ".". For "kSV_3.2.0":
            ' "_" is at 4 and the dots are at 6 and 8, so Mid(...,5,3) gives "3.2" and the title
            ' ends "(версия 3.2)".
            a = InStr(1, Text5.Text, ".")
            a = InStr(a + 1, Text5.Text, ".")
            b = InStr(1, Text5.Text, "_")

            s2 = s2 & Mid(Text5.Text, b + 1, a - b - 1) & ")"

            For b = 0 To chlb1.Items.Count - 1
                If chlb1.Items(b).ToString = s2 And chlb1.GetItemChecked(b) Then
                    ListBox1.Items.Add(s2)
                    ListBox2.Items.Add(spat & "\" & File1.Items(i - 1).ToString)
                    ' GoTo 45 lands on Next and moves on to the next file, skipping the warning
                    ' lines below.
                    GoTo 45
                ElseIf chlb1.Items(b).ToString = s2 Then
                    GoTo 45
                End If
            Next
            ' The warning header is added once, before the first title that has no match.
            If s1 = "" Then s1 = "В указанной папке присутствуют файлы ключей, несоответствующие выбранным модулям для перерегистрации:" & vbCrLf & vbCrLf
            s1 = s1 & s2 & vbCrLf
45:
        Next

        If s1 <> "" Then MsgBox(s1, MsgBoxStyle.Exclamation, "Перерегистрация")

44:

        On Error GoTo 0
        Exit Sub

1:
        MsgBox(Err.Description & " Ошибка открытия файла " & spat & "\" & File1.Items(i - 1).ToString, MsgBoxStyle.Critical, "Перерегистрация")
        GoTo 44

2:
        MsgBox(Err.Description & " Ошибка чтения файла " & spat & "\" & File1.Items(i - 1).ToString, MsgBoxStyle.Critical, "Перерегистрация")

        GoTo 44

    End Sub

    ''' <summary>
    ''' Rescans the folder, then reads the time of the last request from the marker file
    ''' "&lt;stempdir_common&gt;&lt;license&gt;.txt". If that time is less than 48 hours old, the
    ''' click becomes a cancellation (i = True); otherwise it is a new request. Both need the mailed
    ''' code. After the send, a request rewrites the marker and a cancellation deletes it; the user
    ''' may then send a copy to the ComboBox1 address.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim a As Short
        Dim pas As String
        Dim newMessage As New MailMessage
        Dim s_text As String


        Dim sPopClient As SmtpClient
        Dim b As Short
        Dim newat As Date

        Dim i As Boolean = False

        File1.Refresh()

        ' Rescans without a folder prompt, so ListBox1 and ListBox2 reflect the current check
        ' marks.
        b_regg = False
        Call regg()


        If IO.File.Exists(stempdir_common & TextBox1.Text & ".txt") Then ''проверка наличия файла с информацией по заявкам на перерегистрацию
            Try
                FileOpen(1, stempdir_common & TextBox1.Text & ".txt", OpenMode.Input)
            Catch ex As Exception
                MsgBox(Err.Description & " Ошибка открытия файла с информацией по заявке.", MsgBoxStyle.Critical, "Перерегистрация")
                Exit Sub
            End Try
            Try
                Input(1, newat)
            Catch ex As Exception
                MsgBox(Err.Description & " Ошибка чтения информации по заявке.", MsgBoxStyle.Critical, "Перерегистрация")
                FileClose(1)
                Exit Sub
            End Try
            FileClose(1)

            ' Counts whole hours: a request saved yesterday at 10:00 and checked today at 09:00
            ' gives 23, which is under 48, so cancellation is offered. An older marker falls
            ' through to a new request and is overwritten.
            If DateDiff(DateInterval.Hour, newat, Now) < 48 Then ''Проверка давности заявки на перерегистрацию
                ''---------Обработка заявки на отмену перерегистрации
                a = MsgBox("Заявка на перерегистрацию по лицензии " & TextBox1.Text & " была ранее уже отправлена. Отменить завку на перерегистрацию по данной лицензии ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Отмена завки")
                If a = MsgBoxResult.No Then Exit Sub
                If s_pass = "" Then
                    MsgBox("Для отмены заявки введите кодовое слово.", MsgBoxStyle.Exclamation, "Отмена завки")
                    Exit Sub
                ElseIf s_pass <> TextBox9.Text Then
                    MsgBox("Неверное кодовое слово.", MsgBoxStyle.Exclamation, "Отмена завки")
                    Exit Sub
                End If
                i = True
            End If
        End If
566:

        ''----------------------Обработка заявки на перерегистрацию------------------------
        If Not i Then
            If ListBox1.Items.Count = 0 Then
                MsgBox("Список исходящих ключей пустой.", MsgBoxStyle.Exclamation, "Перерегистрация")
                Exit Sub
            End If

            ' Stops when an entry equals the entry after it in ListBox1, which happens when two
            ' files in the folder map to the same module title.
            For a = 0 To ListBox1.Items.Count - 1
                For b = a + 1 To ListBox1.Items.Count - 1
                    If ListBox1.Items(a).ToString = ListBox1.Items(a + 1).ToString Then
                        MsgBox("В списке ключей есть дублирующие позиции. Папка с файлами ключей содержит ключи для одинаковых модулей.", MsgBoxStyle.Exclamation, "Перерегистрация")
                        Exit Sub
                    End If
                Next
            Next

            a = MsgBox("Отправить заявку на перерегистрацию ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Перерегистрация")
            If a = MsgBoxResult.No Then Exit Sub

            If s_pass = "" Then
                MsgBox("Для отпраления заявки введите кодовое слово.", MsgBoxStyle.Exclamation, "Перерегистрация")
                Exit Sub
            ElseIf s_pass <> TextBox9.Text Then
                MsgBox("Неверное кодовое слово.", MsgBoxStyle.Exclamation, "Перерегистрация")
                Exit Sub
            End If
        End If
78:

        If Not i Then
            a = MsgBox("Желаете добавить текстовый комментарий к заявке ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Перерегистрация")
            If a = MsgBoxResult.Yes Then
                s_text = InputBox("Напишите свой комментарий:", "Перерегистрация")
                If s_text <> "" Then s_text = "Комментарий к заявке:" & vbCrLf & s_text
            End If
        End If

        If i Then
            a = MsgBox("Желаете добавить текстовый комментарий к отмене заявки ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Отмена заявки")
            If a = MsgBoxResult.Yes Then
                s_text = InputBox("Напишите свой комментарий:", "Отмена заявки")
                If s_text <> "" Then s_text = "Комментарий к отмене заявки:" & vbCrLf & s_text
            End If
        End If
        ' The button is disabled while sending; label 45 restores its state and caption.
        Button6.Enabled = False
        Button6.Text = "Отправляю..."

        sPopClient = New SmtpClient("smtp.inbox.ru")
        sPopClient.Port = 587
        sPopClient.EnableSsl = True
        sPopClient.DeliveryMethod = SmtpDeliveryMethod.Network
        sPopClient.UseDefaultCredentials = False

        ' pas starts as Nothing, which VB's & operator treats as an empty string.
        For a = 1 To Len(spassmail)
            pas = pas & Chr(Asc(Mid(spassmail, a, 1)) + 1)
        Next
        For a = 1 To Len(spassmail1)
            pas = pas & Chr(Asc(Mid(spassmail1, a, 1)) + 1)
        Next

        Try
            sPopClient.Credentials = New System.Net.NetworkCredential("license.sender@mail.example", pas)
            newMessage.From = New MailAddress("license.sender@mail.example", "ZENMETRO-Перерегистрация")
            newMessage.To.Add(New MailAddress("license.requests@mail.example"))
            If Not i Then newMessage.Subject = "Заявка на перерегистрацию лицензии ZENMETRO " & TextBox1.Text ''тема письма.
            If i Then newMessage.Subject = "Заявка на отмену перерегистрации лицензии ZENMETRO " & TextBox1.Text ''тема письма.
            If Not i Then newMessage.Body = "Заявка на перерегистрацию лицензии ZENMETRO " & TextBox1.Text & vbCrLf & s_text
            If i Then newMessage.Body = "Заявка на отмену перерегистрации лицензии ZENMETRO " & TextBox1.Text & vbCrLf & s_text

            ' Only a request attaches the key files listed in ListBox2; a missing file is reported
            ' and the handler exits before sending.
            If Not i Then
                For Each item As Object In ListBox2.Items
                    Dim file As String = item.ToString
                    If System.IO.File.Exists(file) Then
                        newMessage.Attachments.Add(New Attachment(file))
                    Else
                        MsgBox("Файл не найден: " & file, MsgBoxStyle.Critical, "Перерегистрация")
                        Exit Sub
                    End If
                Next
            End If

            sPopClient.Send(newMessage)
            If Not i Then MsgBox("Заявка на перерегистрацию лицензии отправлена. Ваша заявка будет обработана в течение 48 часов.", MsgBoxStyle.Information, "Перерегистрация")
            If i Then MsgBox("Заявка на отмену перерегистрации лицензии отправлена.", MsgBoxStyle.Information, "Отмена заявки")
        Catch ex As Exception
            If Not i Then MsgBox(ex.Message & " Заявка на перерегистрацию лицензии не была отправлена.", MsgBoxStyle.Critical, "Перерегистрация")
            If i Then MsgBox(ex.Message & " Заявка на отмену перерегистрации лицензии не была отправлена.", MsgBoxStyle.Critical, "Отмена заявки")
            ' A failed send skips the marker update and the copy prompt.
            GoTo 45
        End Try

        If Not i Then
            Try
                ' The old marker is deleted first, and a failure (for example, when no marker
                ' exists) is ignored. Now is written as the first value, which the next click
                ' reads back with Input as a Date.
                Kill(stempdir_common & TextBox1.Text & ".txt")
            Catch ex As Exception
            End Try
            Try
                FileOpen(1, stempdir_common & TextBox1.Text & ".txt", OpenMode.Output)
            Catch ex As Exception
                MsgBox(Err.Description & " Ошибка сохранения информации по заявке.", MsgBoxStyle.Critical, "Перерегистрация")
                GoTo 56
            End Try
            Try
                WriteLine(1, Now)
                WriteLine(1, "Заявка на перерегистрацию лицензии " & TextBox1.Text)
            Catch ex As Exception
                MsgBox(Err.Description & " Ошибка записи информации по заявке.", MsgBoxStyle.Critical, "Перерегистрация")
                FileClose(1)
                GoTo 56
            End Try
            FileClose(1)
        Else
            Try
                ' Deleting the marker makes the next click start a new request instead of offering
                ' another cancellation.
                Kill(stempdir_common & TextBox1.Text & ".txt")
            Catch ex As Exception
                MsgBox(Err.Description & " Ошибка удаления информации по заявке.", MsgBoxStyle.Critical, "Отмена заявки")
            End Try
        End If
56:
        ' The copy reuses the same message object, so a request copy still carries the key
        ' attachments; only the recipient, subject and body are reset.
        If Not i Then a = MsgBox("Отправить копию письма на " & ComboBox1.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Перерегистрация")
        If i Then a = MsgBox("Отправить копию письма на " & ComboBox1.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Отмена заявки")
        If a = MsgBoxResult.No Then GoTo 45
        Try
            sPopClient.Credentials = New System.Net.NetworkCredential("license.sender@mail.example", pas)
            newMessage.From = New MailAddress("license.sender@mail.example", "ZENMETRO-Перерегистрация")
            newMessage.To.Clear()
            newMessage.To.Add(New MailAddress(ComboBox1.Text))

            If Not i Then newMessage.Subject = "Заявка на перерегистрацию лицензии ZENMETRO " & TextBox1.Text & " (копия письма)" ''тема письма.
            If i Then newMessage.Subject = "Заявка на отмену перерегистрации лицензии ZENMETRO " & TextBox1.Text ''тема письма.

            If Not i Then newMessage.Body = "Заявка на перерегистрацию лицензии ZENMETRO " & TextBox1.Text & vbCrLf & s_text
            If i Then newMessage.Body = "Заявка на отмену перерегистрации лицензии ZENMETRO " & TextBox1.Text & vbCrLf & s_text

            sPopClient.Send(newMessage)
            MsgBox("Копия письма отправлена на " & ComboBox1.Text, MsgBoxStyle.Information, "Перерегистрация")
        Catch ex As Exception
            MsgBox(ex.Message & " Копия письма не была отправлена.", MsgBoxStyle.Critical, "Отмена заявки")
        End Try

45:
        Button6.Enabled = True
        Button6.Text = "Отправить заявку"
    End Sub

    ''' <summary>
    ''' Asks for a folder and rebuilds the list of matching key files.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        b_regg = True
        Call regg()
    End Sub

    Private Sub chlb1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chlb1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Brings Form1 forward and stores the reminder checkbox in the shared global that the Load
    ''' handler reads back.
    ''' </summary>
    Private Sub licenz_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Form1.Activate()
        b_licenz_napomin = CheckBox1.Checked
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Each change in the module list rebuilds ListBox1 from the folder already shown, but only
    ''' after a folder with files has been chosen.
    ''' </summary>
    Private Sub chlb1_SelectedValueChanged(sender As Object, e As EventArgs) Handles chlb1.SelectedValueChanged
        If File1.Items.Count > 0 Then
            File1.Refresh()
            b_regg = False
            Call regg()
        End If

    End Sub
End Class
