' Holds the designer half of Form1 and the form's shared working state. The constructor builds the
' controls through InitializeComponent, and Dispose releases them. The text boxes, combo boxes,
' buttons, radio buttons, timers, picture boxes and group boxes are WithEvents fields, so Handles
' clauses can bind to their events. After the designer region come per-form arrays of Single and
' String and one FileSystemObject, which the rest of the class reads and writes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		' MyBase.New runs first, and VB then runs the field initializers, including the New for
		' fso, before InitializeComponent, so the FileSystemObject already exists when the
		' controls are built.
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is False when the call comes from the finalizer; only the base cleanup runs
		' then, because the managed components container must not be touched on that path.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs in both cases, after components has been released when Disposing is
		' True.
		MyBase.Dispose(Disposing)
	End Sub
	''' <summary>
	''' Because these are WithEvents fields, assigning a new control to one moves any Handles-bound
	''' handlers from the old control to the new one.
	''' </summary>
	Public WithEvents _Text1_0 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_8 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_7 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_6 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_5 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_4 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_3 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_2 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_1 As System.Windows.Forms.TextBox
	Public WithEvents _Text22_0 As System.Windows.Forms.TextBox
	Public WithEvents Frame10 As System.Windows.Forms.GroupBox
	Public WithEvents _Text2_6 As System.Windows.Forms.TextBox
	Public WithEvents _Text2_9 As System.Windows.Forms.TextBox
	Public WithEvents _Text2_7 As System.Windows.Forms.TextBox
	Public WithEvents _Text2_10 As System.Windows.Forms.TextBox
	Public WithEvents _Text2_8 As System.Windows.Forms.TextBox
	Public WithEvents Label40 As System.Windows.Forms.Label
	Public WithEvents Label39 As System.Windows.Forms.Label
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents Label36 As System.Windows.Forms.Label
	Public WithEvents Frame13 As System.Windows.Forms.GroupBox
	Public WithEvents Image5 As System.Windows.Forms.PictureBox
	Public WithEvents Label41 As System.Windows.Forms.Label
	Public WithEvents Image2 As System.Windows.Forms.PictureBox
	Public WithEvents Frame12 As System.Windows.Forms.GroupBox
	Public WithEvents Frame11 As System.Windows.Forms.GroupBox
	Public WithEvents cboHKey As System.Windows.Forms.ComboBox
	Public WithEvents Text19 As System.Windows.Forms.TextBox
	' Command29 "Ввод": accepts the key typed in Text19.
	Public WithEvents Command29 As System.Windows.Forms.Button
	Public WithEvents Frame8 As System.Windows.Forms.GroupBox
	''' <summary>
	''' A timer raises Tick only while Enabled is True; its interval and starting state are set in
	''' InitializeComponent.
	''' </summary>
	Public WithEvents Timer11 As System.Windows.Forms.Timer
	Public WithEvents Timer12 As System.Windows.Forms.Timer
	Public WithEvents Timer2 As System.Windows.Forms.Timer
	Public WithEvents Timer3 As System.Windows.Forms.Timer
	Public WithEvents Timer4 As System.Windows.Forms.Timer
	Public WithEvents Timer5 As System.Windows.Forms.Timer
	Public WithEvents Timer6 As System.Windows.Forms.Timer
	Public WithEvents Timer7 As System.Windows.Forms.Timer
	Public WithEvents Timer8 As System.Windows.Forms.Timer
	Public WithEvents Timer9 As System.Windows.Forms.Timer
	Public WithEvents Timer10 As System.Windows.Forms.Timer
	Public WithEvents Text17 As System.Windows.Forms.TextBox
	Public WithEvents Text16 As System.Windows.Forms.TextBox
	Public WithEvents Command8 As System.Windows.Forms.Button
	Public WithEvents _Text2_2 As System.Windows.Forms.TextBox
	Public WithEvents Text15 As System.Windows.Forms.TextBox
	Public WithEvents Text14 As System.Windows.Forms.TextBox
	Public WithEvents Text13 As System.Windows.Forms.TextBox
	Public WithEvents Text12 As System.Windows.Forms.TextBox
	Public WithEvents _Text8_1 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents _Text2_1 As System.Windows.Forms.TextBox
	Public WithEvents _Text2_29 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents Command7 As System.Windows.Forms.Button
	Public WithEvents Op2 As System.Windows.Forms.RadioButton
	' Op1/Op2: no job the code implies beyond the 1/0 flag Command8 writes to 1.rms.
	Public WithEvents Op1 As System.Windows.Forms.RadioButton
	Public WithEvents Combo10 As System.Windows.Forms.ComboBox
	Public WithEvents Combo9 As System.Windows.Forms.ComboBox
	Public WithEvents Combo8 As System.Windows.Forms.ComboBox
	Public WithEvents Combo7 As System.Windows.Forms.ComboBox
	Public WithEvents Combo5 As System.Windows.Forms.ComboBox
	Public WithEvents Combo4 As System.Windows.Forms.ComboBox
	Public WithEvents _Text8_3 As System.Windows.Forms.TextBox
	Public WithEvents _Text8_2 As System.Windows.Forms.TextBox
#End Region 
	''' <summary>
	''' Both flags start False each time a form instance is constructed.
	''' </summary>
	Dim IsInitializing As Boolean = False
	Dim bcmb3 As Boolean = False
	Dim s_status As String = ""
	''' <summary>
	''' VB array bounds are upper indices, so fki has 9 cells (0 to 8) and fny, fnq and fnc are each
	''' 20 by 8, which is 160 cells, all starting at 0.
	''' </summary>
	Dim fki(8) As Single
	Dim fny(19, 7) As Single
	Dim fnq(19, 7) As Single
	Dim fnc(19, 7) As Single
	''' <summary>
	''' fs and fkr have 32 cells (0 to 31), fn has 8, and fa is 32 by 8, matching fs in its first
	''' dimension and fn in its second.
	''' </summary>
	Dim fs(31) As Single
	Dim fkr(31) As Single
	Dim fn(7) As Single
	Dim fa(31, 7) As Single
	''' <summary>
	''' sz is 4 by 27 and sreg is 21 by 3; their String cells hold Nothing until they are assigned.
	''' </summary>
	Dim sz(3, 26) As String
	Dim sreg(20, 2) As String
	''' <summary>
	''' One FileSystemObject is created for each form instance and lives as long as the form.
	''' </summary>
	Dim fso As New Scripting.FileSystemObjectClass
End Class
