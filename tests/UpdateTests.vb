Imports System.Configuration
Imports System.Net
Imports wall

''' <summary>Help ▸ check for updates (m_obnov) against a list served on this machine.</summary>
Public Class UpdateTests
    ' Serves the files on 127.0.0.1 at a free port (no server when files is Nothing) and points the
    ' program's update address there while the body runs.
    Private Shared Sub WithServer(ByVal files As Dictionary(Of String, String), ByVal body As Action)
        ' Listening on port 0 lets the system pick a free port; the port is read and this listener
        ' stopped so that the HttpListener below can take the same port.
        Dim t As New Sockets.TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim url = "http://127.0.0.1:" & CType(t.LocalEndpoint, IPEndPoint).Port & "/"
        t.Stop()
        ' A random folder under the temp path holds the served files and is deleted in the
        ' Finally.
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' The HttpListener is made even when files is Nothing, so the Finally can close it in
        ' every case; unstarted, it leaves nothing listening at url.
        Dim l As New HttpListener
        If files IsNot Nothing Then
            For Each kv In files
                ' Keys may carry a subfolder, such as "312/readme.txt", so its directory is made
                ' before the file is written.
                Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, kv.Key)))
                File.WriteAllText(Path.Combine(folder, kv.Key), kv.Value)
            Next
            l.Prefixes.Add(url)
            l.Start()
            ' The callback is declared before it is assigned so that it can hand itself to
            ' BeginGetContext for the next request.
            Dim serve As AsyncCallback = Nothing
            serve = Sub(ar)
                        Dim c As HttpListenerContext
                        Try
                            ' Once the Finally closes the listener, EndGetContext throws, and
                            ' returning here ends the chain of callbacks.
                            c = l.EndGetContext(ar)
                        Catch
                            Return
                        End Try
                        ' The next request is accepted before this one is answered, so one request
                        ' never blocks another.
                        l.BeginGetContext(serve, Nothing)
                        ' The request path, without its leading slash and unescaped, is looked up
                        ' inside folder: "/312/readme.txt" reads folder's 312/readme.txt, and a
                        ' missing file gets 404.
                        Dim p = Path.Combine(folder, Uri.UnescapeDataString(c.Request.Url.AbsolutePath.TrimStart("/"c)))
                        If File.Exists(p) Then
                            Dim b = File.ReadAllBytes(p)
                            c.Response.OutputStream.Write(b, 0, b.Length)
                        Else
                            c.Response.StatusCode = 404
                        End If
                        c.Response.Close()
                    End Sub
            l.BeginGetContext(serve, Nothing)
        End If
        ' Removing the key before adding it leaves the program's "update_adress" setting holding
        ' only this url while the body runs.
        Dim cfg = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        cfg.AppSettings.Settings.Remove("update_adress")
        cfg.AppSettings.Settings.Add("update_adress", url)
        cfg.Save()
        Try
            UI.Run(Sub()
                       Dim f = wall.My.MyProject.Forms.Form1
                       f.Show()
                       UI.Dialogs.Clear()
                       body()
                       ' After the update check, Form1 must be enabled again.
                       Assert.True(f.Enabled)
                   End Sub)
        Finally
            ' Cleanup runs even when the body fails: the listener stops, the setting goes and the
            ' served files are deleted.
            l.Close()
            cfg.AppSettings.Settings.Remove("update_adress")
            cfg.Save()
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub

    Private Shared Function List(ByVal version As String) As Dictionary(Of String, String)
        ' List("3,1,2") serves the list as a line "WL",3,1,2,0,0,0 followed by a line "end".
        Return New Dictionary(Of String, String) From {{keyhttp.s_spisok, """WL""," & version & ",0,0,0" & vbCrLf & """end"""}}
    End Function

    <Fact>
    Public Sub SameVersionIsCurrent()
        WithServer(List("3,1,1"), Sub()
                                      wall.My.MyProject.Forms.Form1.m_obnov.PerformClick()
                                      Assert.Contains("Обновление программы: Текущая версия программы является самой последней.", UI.Dialogs)
                                  End Sub)
    End Sub

    <Fact>
    Public Sub NewerFreeVersionIsDownloaded()
        Dim files = List("3,1,2")
        ' 312.txt names one file per line, and each is served from the 312 folder.
        files.Add("312.txt", "readme.txt" & vbCrLf & "history.txt" & vbCrLf)
        files.Add("312/readme.txt", "new readme")
        files.Add("312/history.txt", "new history")
        WithServer(files, Sub()
                              Dim s_new = stempdir_ & "new"
                              ' The boxes get their first buttons: OK, then Yes (download).
                              Try
                                  wall.My.MyProject.Forms.Form1.m_obnov.PerformClick()
                                  Assert.Equal("new readme", File.ReadAllText(Path.Combine(s_new, "readme.txt")))
                                  Assert.Equal("new history", File.ReadAllText(Path.Combine(s_new, "history.txt")))
                              Finally
                                  ' Files left here would make the next start run the updater.
                                  If Directory.Exists(s_new) Then Directory.Delete(s_new, True)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub NoServerNoList()
        WithServer(Nothing, Sub()
                                wall.My.MyProject.Forms.Form1.m_obnov.PerformClick()
                                Assert.Contains("Проверка обновлений: Не получен список обновлений.", UI.Dialogs)
                            End Sub)
    End Sub
End Class
