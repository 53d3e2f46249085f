' Stand-in for the COM library Scripting (scrrun.dll, FileSystemObject), which is not to be had
' under Mono: GetDriveName, GetDrive and the two Drive properties the program reads, answered from
' this machine's own drives.
Namespace Global.Scripting

    Public Class FileSystemObjectClass
        ''' <summary>The drive part of a path: "C:" of "C:\x", "/" of a rooted Unix path.</summary>
        Public Function GetDriveName(ByVal path As String) As String
            If path.Length >= 2 AndAlso path(1) = ":"c Then Return path.Substring(0, 2)
            Return System.IO.Path.GetPathRoot(path)
        End Function

        Public Function GetDrive(ByVal name As String) As Drive
            Return New Drive(New System.IO.DriveInfo(name))
        End Function
    End Class

    Public Class Drive
        Private ReadOnly info As System.IO.DriveInfo

        Public Sub New(ByVal info As System.IO.DriveInfo)
            Me.info = info
        End Sub

        Public ReadOnly Property TotalSize() As Object
            Get
                Return CDbl(info.TotalSize)
            End Get
        End Property

        ''' <summary>The volume's serial: here the first 8 hex digits of the UUID of the file system
        ''' mounted at the drive's root, 0 where none is found.</summary>
        Public ReadOnly Property SerialNumber() As Integer
            Get
                Try
                    Dim dev As String = Nothing
                    For Each l In System.IO.File.ReadAllLines("/proc/mounts")
                        Dim p = l.Split(" "c)
                        If p.Length > 1 AndAlso p(1) = info.RootDirectory.FullName.TrimEnd("/"c).PadRight(1, "/"c) Then dev = p(0)
                    Next
                    For Each f In System.IO.Directory.GetFiles("/dev/disk/by-uuid")
                        Dim target = System.IO.Path.GetFullPath(System.IO.Path.Combine("/dev/disk/by-uuid", ReadLink(f)))
                        If target = dev Then Return CInt(Val("&H" & System.IO.Path.GetFileName(f).Replace("-", "").Substring(0, 8) & "&"))
                    Next
                Catch
                End Try
                Return 0
            End Get
        End Property

        Private Shared Function ReadLink(ByVal f As String) As String
            Dim p = Process.Start(New ProcessStartInfo("readlink", """" & f & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim s = p.StandardOutput.ReadToEnd().Trim()
            p.WaitForExit()
            Return s
        End Function
    End Class

End Namespace
