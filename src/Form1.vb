' Declares the main form's designer-created controls, a large pool of form-level working fields,
' and a set of Win32 entry points. The menu items, progress bar and timer are WithEvents fields,
' so their handlers attach through Handles clauses on these exact names. The numeric and string
' fields keep their values between method calls and are shared by every method of the partial
' class. A routine that reads one of them therefore depends on an earlier routine having set it.
' The native declarations cover a named mutex, registry reads, and drive or storage-device queries
' through CreateFile and DeviceIoControl.
Imports VB = Microsoft.VisualBasic
Imports Scripting
Imports AxMSFlexGridLib
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The file dialogs are Public rather than Friend, so code outside the form can also show them
    ''' and read the chosen path.
    ''' </summary>
    Public getfileOpen As System.Windows.Forms.OpenFileDialog
    Public getfileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' WithEvents lets handlers bind with Handles clauses, so renaming any of these fields also
    ''' requires updating each Handles clause that names it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer33 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_bok_pos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_bok_sp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_kl_ish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_kl_loc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_kl_reg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_kl_dir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_papka As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_raschet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_krep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_geotegh1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_geotegh2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_geotegh3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_proxy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_info_lic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_sdvig_ydk As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Class-level Dim makes each field Private to Form1 but visible to all its methods. Numeric
    ''' fields start at zero, Booleans at False and Strings at Nothing until some method assigns
    ''' them.
    ''' </summary>
    Dim i_status As Short
    Dim nm0 As Single
    Dim nhzv As Single
    Dim skf3 As String
    Dim skf1 As String
    Dim skf13 As String
    Dim skf11 As String
    Dim skf12 As String
    Dim skf14 As String
    Dim skf2 As String
    Dim skf4 As String
    Dim sf1 As String
    Dim dmr_w As Single 'толщина ригеля
    Dim fkitr1 As Single 'коефф таврового ригеля на сжатие
    Dim fkim As Single 'коефф таврового ригеля на изгиб
    Dim fkin As Single 'коефф таврового ригеля на изгиб
    Dim fkitr2 As Single 'коефф таврового ригеля на сжатие
    ''' <summary>
    ''' These four-by-three Double groups (dqh0x, dqh3x, dqc) are filled and read as sets, so adding
    ''' a fifth member means extending every group alike.
    ''' </summary>
    Dim dqh03 As Double
    Dim dqh01 As Double
    Dim dqh02 As Double
    Dim dqh04 As Double
    Dim dqh33 As Double
    Dim dqh31 As Double
    Dim dqh32 As Double
    Dim dqh34 As Double
    Dim dqc3 As Double
    Dim dqc1 As Double
    Dim dqc2 As Double
    Dim dqc4 As Double
    Dim dmu As Double
    Dim dm2svr As Double
    Dim dm1slr As Double
    Dim dm1spr As Double
    Dim dm2snr As Double
    Dim dm4r As Double
    Dim dmo As Double
    Dim d7 As Double
    Dim d8 As Double
    Dim dbw As Single 'эксцентриситет расчетный
    Dim ierr As Short
    Dim db22r As Double
    Dim dx1tr As Double
    Dim db1r As Double
    Dim db2 As Double
    Dim db1 As Double
    Dim dx2r As Double
    Dim dx1 As Double
    Dim dx1r As Double
    Dim dx2 As Double
    Dim db11 As Double
    Dim db22 As Double
    Dim db11r As Double
    Dim db2r As Double
    Dim dx3tr As Double
    ''' <summary>
    ''' These widths are Single while most other quantities are Double. Single holds about seven
    ''' significant digits, so mixing them in one expression widens to Double but keeps the Single
    ''' rounding already present.
    ''' </summary>
    Dim db1_w As Single 'толщина
    Dim db1r_w As Single 'расч толщина
    Dim db1_w1 As Single 'толщина
    Dim db1r_w1 As Single 'расч толщина
    Dim db1_w2 As Single 'толщина
    Dim db1r_w2 As Single 'расч толщина
    Dim db2_w As Single
    Dim db2r_w As Single
    Dim db2_w1 As Single
    Dim db2r_w1 As Single
    Dim db2_w2 As Single
    Dim db2r_w2 As Single
    ''' <summary>
    ''' Many quantities exist in parallel variants with no suffix, an r suffix and a tr suffix, for
    ''' example dp, dpr and dptr, or dgmax, dgmaxr and dgmaxtr. When a new quantity is added, keep
    ''' all the variants in step.
    ''' </summary>
    Dim drb3_ As Double
    Dim dyb2 As Double
    Dim dp33qtr As Double
    Dim dp44r As Double
    Dim dp33r As Double
    Dim dp4 As Double
    Dim dp33q As Double
    Dim drb3 As Double
    Dim dp33 As Double
    Dim dp4r As Double
    Dim dp44 As Double
    Dim drb33 As Double
    Dim dya2 As Double
    Dim dp33tr As Double
    Dim drb33_ As Double
    Dim dec2 As Double
    Dim dfsar As Double
    Dim derr As Double
    Dim der As Double
    Dim dfsa As Double
    Dim dertr As Double
    Dim dec1 As Double
    Dim dec2tr As Double
    Dim itrxxx As Short
    Dim db1_plecho As Single 'толщина для проверки на вылет (Примечание проверить толшину)
    Dim db1_plecho_w As Single 'толщина стенки
    Dim db2_plecho As Single
    Dim db2_plecho_w As Single
    Dim nsverhu As Single
    Dim nsnizu As Single
    Dim dbw_plecho As Single
    Dim s13 As String
    Dim dfu2 As Double
    Dim dfi22 As Double 'эффективный угол трения по бетону
    Dim dyyr As Double
    Dim dyyr_ahc As Double
    Dim dee As Double
    Dim dti22 As Double
    Dim dak As Double
    Dim dx3r As Double
    Dim dx3 As Double
    Dim dya1 As Double
    Dim d3 As Double
    Dim d1 As Double
    Dim d0 As Double
    Dim d2 As Double
    Dim d4 As Double
    Dim dyb1 As Double
    Dim dx4 As Double
    Dim dx4r As Double
    Dim dti2 As Double
    Dim dpo As Double
    Dim dyy As Double
    Dim dyy_ahc As Double
    Dim dfi2 As Double 'эффективный угол трения по бетону
    Dim dfu As Double
    Dim dfu2tr As Double
    Dim itr As Short
    Dim ivos As Short 'признак расчета временного оснвания
    Dim dmlr As Double
    Dim dmrtr As Double
    Dim dmr As Double
    Dim dmrr As Double
    Dim dml As Double
    Dim dmltr As Double
    Dim dvb As Double
    Dim dexc2 As Double
    Dim dexc As Double
    Dim dexc2tr As Double
    Dim sf As String
    ''' <summary>
    ''' Both flags default to False, so any test on them before assignment takes the False branch.
    ''' </summary>
    Dim b_dx4 As Boolean
    Dim b_dx4r As Boolean
    Dim s92 As String
    Dim s90 As String
    Dim s91 As String
    Dim st10 As String
    Dim dp3 As Double
    Dim dp2 As Double
    Dim dp1 As Double
    Dim dpr As Double
    Dim dp As Double
    Dim dptr As Double
    Dim dp1r As Double
    Dim dp2r As Double
    Dim dp3r As Double
    Dim dgmaxtr As Double
    Dim dgmaxr As Double
    Dim dgmax As Double
    Dim dgmin As Double
    Dim dgminr As Double
    Dim dgmintr As Double
    Dim dyn As Double
    Dim dm1sl As Double
    Dim dq1sl As Double
    Dim dq1sp As Double
    Dim dm1sp As Double
    Dim dyc As Double
    Dim dm2sv As Double
    Dim dq2sv As Double
    Dim dq2sn As Double
    Dim dm2sn As Double
    Dim dm3sv As Double
    Dim dq3sv As Double
    Dim dq3sn As Double
    Dim dm3sn As Double
    Dim dq4 As Double
    Dim dm4 As Double
    ''' <summary>
    ''' Unlike the other String fields, these two start as "" instead of Nothing. Calling .Length or
    ''' other members on them is therefore valid before any text is assigned.
    ''' </summary>
    Dim stext20 As String = "" 'переменная для печати облицовки
    Dim stext21 As String = "" 'переменная для печати облицовки
    Dim iresch As Short
    Dim ikontr As Short 'перемунная признака  контрфорсов
    Dim dm1sltr As Double
    Dim dq1sltr As Double
    Dim dq1sptr As Double
    Dim dm1sptr As Double
    Dim dm2svtr As Double
    Dim dq2svtr As Double
    Dim dq2sntr As Double
    Dim dm2sntr As Double
    Dim dm3svtr As Double
    Dim dq3svtr As Double
    Dim dq3sntr As Double
    Dim dm3sntr As Double
    Dim dq4tr As Double
    Dim dm4tr As Double
    Dim itm As Short
    Dim itmz As Short
    Dim ikrr10 As Short 'прочные верхние стяжки
    Dim ikrr8 As Short
    Dim ikrr6 As Short
    Dim ikrr4 As Short
    Dim ikrr2 As Short
    Dim ikrr1 As Short
    Dim ikrr3 As Short
    Dim ikrr5 As Short
    Dim ikrr7 As Short
    Dim ikrr9 As Short
    Dim ikrr11 As Short
    Dim ikrr12 As Short
    Dim sikrr10 As String
    Dim dott As Double
    Dim dsys6 As Double
    Dim dsys4 As Double
    Dim dsys2 As Double
    Dim dsys As Double
    Dim dsys1 As Double
    Dim dsys3 As Double
    Dim dsys5 As Double
    Dim dsys7 As Double
    Dim dvv As Double
    Dim dsyss As Double
    Dim sys66 As String
    Dim sys9 As String
    Dim sys7 As String
    Dim sys5 As String
    Dim sys3 As String
    Dim sys1 As String
    Dim sys As String
    Dim sys2 As String
    Dim sys4 As String
    Dim sys6 As String
    Dim sys8 As String
    Dim ss As String
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue, so elapsed-time arithmetic on it before
    ''' assignment gives a very large span.
    ''' </summary>
    Dim ttime As Date
    ''' <summary>
    ''' Drive comes from the imported Scripting (Scripting Runtime) COM library. It stays Nothing
    ''' until a drive object is obtained from a FileSystemObject.
    ''' </summary>
    Dim fdrv As Drive

    ''' <summary>
    ''' CreateMutexA takes an ANSI name. If a mutex with that name already exists, it still returns
    ''' a handle and sets the last error to ERROR_ALREADY_EXISTS. VB Declare statements preserve
    ''' that error for Marshal.GetLastWin32Error.
    ''' </summary>
    Private Declare Function CreateMutex Lib "kernel32" Alias "CreateMutexA" (ByVal lpMutexAttributes As Integer, ByVal bInitialOwner As Integer, ByVal lpName As String) As Integer
    ''' <summary>
    ''' The named mutex exists only while at least one handle to it is open. Closing mutexvalue
    ''' early would let another process create the same name afresh.
    ''' </summary>
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Holds the handle returned by CreateMutex; zero means the call failed.
    ''' </summary>
    Dim mutexvalue As Integer
    Const AppVer As String = "wall_2_0"
    Const ERROR_ALREADY_EXISTS As Short = 183
    ''''''чтение ключей
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    ''' <summary>
    ''' lpData is a ByVal String, which VB marshals so the callee's writes are copied back. The
    ''' caller must pre-size the string and pass its byte length in lpcbData, which returns the
    ''' bytes actually written, including the terminating null.
    ''' </summary>
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    ''' <summary>
    ''' These are the predefined root-key handles, given as signed Integers because their high bit
    ''' is set.
    ''' </summary>
    Private Const HKEY_CLASSES_ROOT As Integer = -2147483648
    Private Const HKEY_CURRENT_CONFIG As Integer = -2147483643
    Private Const HKEY_CURRENT_USER As Integer = -2147483647
    Private Const HKEY_LOCAL_MACHINE As Integer = -2147483646
    Private Const HKEY_USERS As Integer = -2147483645
    Private Const ERROR_SUCCESS As Short = 0
    ''' <summary>
    ''' The KEY_ access bits combine with Or, and KEY_QUERY_VALUE alone is enough for
    ''' RegQueryValueEx.
    ''' </summary>
    Private Const STANDARD_RIGHTS_ALL As Integer = 2031616
    Private Const KEY_QUERY_VALUE As Short = 1
    Private Const KEY_SET_VALUE As Short = 2
    Private Const KEY_CREATE_SUB_KEY As Short = 4
    Private Const KEY_ENUMERATE_SUB_KEYS As Short = 8
    Private Const KEY_NOTIFY As Short = 16
    Private Const KEY_CREATE_LINK As Short = 32
    Private Const SYNCHRONIZE As Integer = 1048576
    Private Const KEY_ALL_ACCESS As Boolean = True
    ''' <summary>
    ''' lpBuffer is a pointer, not a String. The function fills it with null-separated root paths
    ''' ending in a double null and returns the character count needed.
    ''' </summary>
    Private Declare Function GetLogicalDriveStrings Lib "kernel32" Alias "GetLogicalDriveStringsW" (ByVal nBufferLength As Integer, ByVal lpBuffer As Integer) As Integer
    ''' <summary>
    ''' Sharing flags and the disposition value passed to CreateFile so a volume or device can be
    ''' opened without creating anything.
    ''' </summary>
    Private Const FILE_SHARE_READ As Integer = 1
    Private Const FILE_SHARE_WRITE As Integer = 2
    Private Const OPEN_EXISTING As Integer = 3
    ''' <summary>
    ''' Input and output buffers are ByRef Long, so only the first eight bytes pass by reference.
    ''' Larger structures need their address supplied through these parameters.
    ''' </summary>
    Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDevice As Integer, ByVal dwIoControlCode As Integer, ByRef lpInBuffer As Long, ByVal nInBufferSize As Integer, ByRef lpOutBuffer As Long, ByVal nOutBufferSize As Integer, ByRef lpBytesReturned As Integer, ByRef lpOverlapped As Long) As Integer
    ''' <summary>
    ''' lpFileName is an Integer pointer to a Unicode string, because the W entry point expects
    ''' UTF-16 text.
    ''' </summary>
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileW" (ByVal lpFileName As Integer, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As Long, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    ''' <summary>
    ''' The first control code maps a volume to its physical disk extents. The second, combined with
    ''' StorageDeviceProperty and PropertyStandardQuery, returns the storage device descriptor.
    ''' </summary>
    Private Const IOCTL_VOLUME_GET_VOLUME_DISK_EXTENTS As Integer = 5636096
    Private Const IOCTL_STORAGE_QUERY_PROPERTY As Integer = 2954240
    Private Const StorageDeviceProperty As Integer = 0
    Private Const PropertyStandardQuery As Integer = 0
    ''' <summary>
    ''' RtlMoveMemory copies Length bytes between the two addresses and tolerates overlapping
    ''' ranges. ByRef Long passes the addresses of the arguments themselves.
    ''' </summary>
    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As Long, ByRef Source As Long, ByVal Length As Integer)
    Private kaktiv As Short
End Class
