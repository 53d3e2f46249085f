' Stand-in for what Windows does at boot: it writes the processor description under
' HKLM\HARDWARE\DESCRIPTION\System\CentralProcessor, which the licence code reads (Timer8, xxx).
' This writes the key into Mono's registry from this machine's own processor data (/proc/cpuinfo):
' one subkey per processor with its ProcessorNameString.
Imports Microsoft.Win32

Module regsetup
    Sub Main()
        Dim n As Integer = 0
        For Each line In IO.File.ReadAllLines("/proc/cpuinfo")
            If line.StartsWith("model name") Then
                Using k = Registry.LocalMachine.CreateSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\" & n)
                    k.SetValue("ProcessorNameString", line.Substring(line.IndexOf(":"c) + 1).Trim())
                End Using
                n += 1
            End If
        Next
    End Sub
End Module
