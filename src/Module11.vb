' Declares the Windows GetSystemInfo call and the structure it fills by reference.
Imports System.Runtime.InteropServices

Module Module11

    <DllImport("kernel32", EntryPoint:="GetSystemInfo", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Sub GetSystemInfo(ByRef lpSystemInfo As SystemInfo)
    End Sub

    ''' <summary>
    ''' Fields follow the order of the native structure, so reordering or resizing them shifts every
    ''' value after the change.
    ''' </summary>
    Public Structure SystemInfo
        Dim dwOemId As Integer
        Dim dwPageSize As Integer
        Dim lpMinimumApplicationAddress As Integer
        Dim lpMaximumApplicationAddress As Integer
        Dim dwActiveProcessorMask As Integer
        Dim dwNumberOfProcessors As Integer
        Dim dwProcessorType As Integer
        Dim dwAllocationGranularity As Integer
        Dim dwReserved As Integer
    End Structure

End Module
