' Stands in for the maker's updater obnov_2021.exe. obnov (Form1.KeyAndUpdate.vb) starts it with
' "new_wl|<work folder>" when the update check has put a new version's files into <work folder>new,
' else with "search_wl|<work folder>", and ends the program. It moves the files of <work folder>new
' beside itself, into the program folder, waiting while the ending program still holds them, and on
' "new_wl" starts the program (wall.exe beside itself) again.
Module obnov
    Sub Main(ByVal args() As String)
        Dim s_new As String = IO.Path.Combine(Split(Join(args, " "), "|")(1), "new")
        If Not IO.Directory.Exists(s_new) Then Exit Sub
        For Each f In IO.Directory.GetFiles(s_new)
            For i = 1 To 50
                Try
                    IO.File.Copy(f, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, IO.Path.GetFileName(f)), True)
                    IO.File.Delete(f)
                    Exit For
                Catch ex As IO.IOException
                    Threading.Thread.Sleep(200)
                End Try
            Next
        Next
        If args(0).StartsWith("new_wl") Then Process.Start(New ProcessStartInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wall.exe")) With {.UseShellExecute = False})
    End Sub
End Module
