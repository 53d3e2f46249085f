' Stand-in for WMI (System.Management), which Mono does not implement: the two queries the program
' sends, Win32_processor (processorId) and Win32_BaseBoard (SerialNumber), answered from this
' machine's own data (/proc/cpuinfo and the board's DMI data).
Namespace Global.System.Management

    Public Class SelectQuery
        Public ReadOnly ClassName As String

        Public Sub New(ByVal className As String)
            Me.ClassName = className
        End Sub
    End Class

    Public Class ManagementObject
        Private ReadOnly values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' A property name not stored in values throws KeyNotFoundException here, where
        ''' System.Management throws a ManagementException.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return values(name)
            End Get
        End Property

        Friend Sub New(ByVal name As String, ByVal value As Object)
            values(name) = value
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly query As SelectQuery

        ' The feature flags of CPUID leaf 1, register EDX, bit by bit as /proc/cpuinfo names them.
        Private Shared ReadOnly EdxFlags() As String = {"fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "", "sep", "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht", "tm", "ia64", "pbe"}

        Public Sub New(ByVal query As SelectQuery)
            Me.query = query
        End Sub

        ''' <summary>
        ''' Unlike System.Management, this returns a plain List rather than a
        ''' ManagementObjectCollection, and a class name other than the two handled here gives an
        ''' empty list instead of a WMI query of that class.
        ''' </summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim found As New List(Of ManagementObject)
            If String.Equals(query.ClassName, "Win32_processor", StringComparison.OrdinalIgnoreCase) Then
                For Each cpu In IO.File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    found.Add(New ManagementObject("processorId", ProcessorId(cpu)))
                Next
            ElseIf String.Equals(query.ClassName, "Win32_BaseBoard", StringComparison.OrdinalIgnoreCase) Then
                For Each f In {"/sys/class/dmi/id/board_serial", "/sys/class/dmi/id/product_uuid", "/etc/machine-id"}
                    Try
                        Dim s = IO.File.ReadAllText(f).Trim()
                        If s <> "" Then found.Add(New ManagementObject("SerialNumber", s)) : Exit For
                    Catch ex As Exception
                    End Try
                Next
            End If
            Return found
        End Function

        ''' <summary>processorId as Windows forms it: EDX then EAX of CPUID leaf 1, in hex.</summary>
        Private Shared Function ProcessorId(ByVal cpu As String) As String
            Dim f As New Dictionary(Of String, String)
            For Each l In cpu.Split(ChrW(10))
                Dim i = l.IndexOf(":"c)
                If i > 0 Then f(l.Substring(0, i).Trim()) = l.Substring(i + 1).Trim()
            Next
            Dim family = CInt(Val(f("cpu family"))), model = CInt(Val(f("model"))), stepping = CInt(Val(f("stepping")))
            Dim baseFamily = Math.Min(family, 15)
            Dim eax = stepping Or (model And 15) << 4 Or baseFamily << 8 Or (model >> 4) << 16 Or (family - baseFamily) << 20
            Dim flags = New HashSet(Of String)(f("flags").Split(" "c))
            Dim edx As UInteger = 0
            For bit = 0 To 31
                If EdxFlags(bit) <> "" AndAlso flags.Contains(EdxFlags(bit)) Then edx = edx Or (1UI << bit)
            Next
            Return edx.ToString("X8") & eax.ToString("X8")
        End Function
    End Class

End Namespace
