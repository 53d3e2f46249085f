Imports System.ComponentModel
Imports System.Configuration
Imports System.Net

''' <summary>
''' The update check's download window. m_obnov shows it with i_keyform = 1 to fetch the update list
''' into stempdir_, or with 4 to fetch the files of version s_newver into stempdir_ & "new" (obnov
''' hands them to the updater at the next start). The address comes from the setting
''' "update_adress" (wall.exe.config). On the server, beside the list, "312.txt" names the files of
''' version 312 one a line, and the folder "312/" holds them. When done it sets i_keyform to 0, or
''' to 2 on failure, gives Form1 back its input and hides; m_obnov's DoEvents loop runs the download.
''' </summary>
Partial Friend Class keyhttp
    ' The update list m_obnov reads.
    Friend Const s_spisok As String = "zenmetro_new.txt"

    Private WithEvents wc As WebClient
    Private s_adres As String
    Private s_files As New Queue(Of String)
    Private s_got As New List(Of String)

    Private Sub keyhttp_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Or (i_keyform <> 1 And i_keyform <> 4) Then Exit Sub
        On Error GoTo 2
        ' Read from the file each time: a change made while the program runs counts.
        s_adres = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings("update_adress").Value
        wc = New WebClient
        If b_proxy = True Then
            Dim wp_proxy As WebProxy
            wp_proxy = New WebProxy(s_proxy_adress, CShort(Val(s_proxy_port)))
            wp_proxy.BypassProxyOnLocal = False
            wp_proxy.UseDefaultCredentials = False
            wp_proxy.Credentials = New NetworkCredential(s_proxy_logo, s_proxy_pass)
            wc.Proxy = wp_proxy
        Else
            wc.Headers.Add("User-Agent", "MyApp")
        End If
        If i_keyform = 1 Then
            wc.DownloadFileAsync(New Uri(s_adres & s_spisok), stempdir_ & s_spisok)
        Else
            s_got.Clear()
            IO.Directory.CreateDirectory(stempdir_ & "new")
            wc.DownloadStringAsync(New Uri(s_adres & s_newver & ".txt"))
        End If
        Exit Sub
2:
        gotovo(False)
    End Sub

    Private Sub wc_DownloadStringCompleted(ByVal sender As Object, ByVal e As DownloadStringCompletedEventArgs) Handles wc.DownloadStringCompleted
        If e.Error IsNot Nothing Then
            gotovo(False)
            Exit Sub
        End If
        For Each s In e.Result.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            s_files.Enqueue(Trim(s))
        Next
        sled()
    End Sub

    Private Sub wc_DownloadFileCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs) Handles wc.DownloadFileCompleted
        If e.Error IsNot Nothing Then
            gotovo(False)
        ElseIf i_keyform = 1 Then
            gotovo(True)
        Else
            sled()
        End If
    End Sub

    ' Fetches the next file of the new version, or ends when none is left.
    Private Sub sled()
        If s_files.Count = 0 Then
            gotovo(True)
            Exit Sub
        End If
        Dim s As String = s_files.Dequeue()
        s_got.Add(IO.Path.Combine(stempdir_ & "new", s))
        wc.DownloadFileAsync(New Uri(s_adres & s_newver & "/" & s), s_got(s_got.Count - 1))
    End Sub

    Private Sub gotovo(ByVal b_ok As Boolean)
        s_files.Clear()
        Form1.Enabled = True
        Hide()
        ' A part of a new version must not reach the updater.
        If Not b_ok And i_keyform = 4 Then
            For Each s In s_got
                If IO.File.Exists(s) Then Kill(s)
            Next
            MsgBox("Не получены файлы новой версии программы.", MsgBoxStyle.Critical, "Загрузка обновлений")
        End If
        i_keyform = If(b_ok, 0, 2)
    End Sub
End Class
