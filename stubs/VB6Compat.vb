' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6), which is not
' to be had under Mono: the control arrays, file and folder list boxes and the Support functions
' that the upgraded forms call, and nothing more.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public MustInherit Class BaseControlArray(Of T As Class)
        Inherits Component
        Protected ReadOnly members As New Dictionary(Of Short, T)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As T
            Get
                Return members(index)
            End Get
        End Property

        Public Function GetIndex(ByVal o As Object) As Short
            For Each kv In members
                If kv.Value Is o Then Return kv.Key
            Next
            Return -1
        End Function

        Public Sub SetIndex(ByVal o As T, ByVal index As Short)
            members(index) = o
            HookUp(o)
        End Sub

        Protected Overridable Sub HookUp(ByVal o As T)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)
        ''' <summary>
        ''' Unlike the library's TextBoxArray, which passes on the other TextBox events as well,
        ''' this stub passes on only TextChanged and KeyPress from its members.
        ''' </summary>
        Public Event TextChanged As EventHandler
        Public Event KeyPress As KeyPressEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub HookUp(ByVal o As TextBox)
            AddHandler o.TextChanged, Sub(s, e) RaiseEvent TextChanged(s, e)
            AddHandler o.KeyPress, Sub(s, e) RaiseEvent KeyPress(s, e)
        End Sub
    End Class

    ''' <summary>
    ''' Unlike the library's LabelArray, this stub does not override HookUp, so it raises no events
    ''' from its labels.
    ''' </summary>
    Public Class LabelArray
        Inherits BaseControlArray(Of Label)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray(Of ToolStripMenuItem)
        ''' <summary>
        ''' Unlike the library's ToolStripMenuItemArray, which passes on the items' other events
        ''' too, this stub passes on only Click.
        ''' </summary>
        Public Event Click As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub HookUp(ByVal o As ToolStripMenuItem)
            AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
        End Sub
    End Class

    ''' <summary>A list box that shows the files of Path that fit Pattern.</summary>
    Public Class FileListBox
        Inherits ListBox
        Private sPath As String = System.IO.Directory.GetCurrentDirectory()
        Private sPattern As String = "*.*"

        Public Property Path() As String
            Get
                Return sPath
            End Get
            Set(ByVal value As String)
                sPath = value
                Refresh()
            End Set
        End Property

        Public Property Pattern() As String
            Get
                Return sPattern
            End Get
            Set(ByVal value As String)
                sPattern = value
                Refresh()
            End Set
        End Property

        Public Overrides Sub Refresh()
            Items.Clear()
            If System.IO.Directory.Exists(sPath) Then
                For Each p In sPattern.Split(";"c)
                    For Each f In System.IO.Directory.GetFiles(sPath, p.Trim())
                        Items.Add(System.IO.Path.GetFileName(f))
                    Next
                Next
            End If
            MyBase.Refresh()
        End Sub
    End Class

    ''' <summary>A list box of the folders under Path.</summary>
    Public Class DirListBox
        Inherits ListBox
    End Class

    Public Module Support
        Private Function Dpi(ByVal horizontal As Boolean) As Single
            Using g = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
                Return If(horizontal, g.DpiX, g.DpiY)
            End Using
        End Function

        Public Function TwipsToPixelsX(ByVal x As Double) As Double
            Return x * Dpi(True) / 1440
        End Function

        Public Function TwipsToPixelsY(ByVal y As Double) As Double
            Return y * Dpi(False) / 1440
        End Function

        Public Function PixelsToTwipsX(ByVal x As Double) As Double
            Return x * 1440 / Dpi(True)
        End Function

        Public Function PixelsToTwipsY(ByVal y As Double) As Double
            Return y * 1440 / Dpi(False)
        End Function

        Private Function FontChangeStyle(ByVal f As System.Drawing.Font, ByVal style As System.Drawing.FontStyle, ByVal on_ As Boolean) As System.Drawing.Font
            Return New System.Drawing.Font(f, If(on_, f.Style Or style, f.Style And Not style))
        End Function

        Public Function FontChangeBold(ByVal f As System.Drawing.Font, ByVal bold As Boolean) As System.Drawing.Font
            Return FontChangeStyle(f, System.Drawing.FontStyle.Bold, bold)
        End Function

        Public Function FontChangeUnderline(ByVal f As System.Drawing.Font, ByVal underline As Boolean) As System.Drawing.Font
            Return FontChangeStyle(f, System.Drawing.FontStyle.Underline, underline)
        End Function

        Public Function FontChangeSize(ByVal f As System.Drawing.Font, ByVal size As Decimal) As System.Drawing.Font
            Return New System.Drawing.Font(f.FontFamily, CSng(size), f.Style, f.Unit)
        End Function

        Public Function GetItemString(ByVal list As ListControl, ByVal index As Integer) As String
            If TypeOf list Is ComboBox Then Return CType(list, ComboBox).Items(index).ToString()
            Return CType(list, ListBox).Items(index).ToString()
        End Function
    End Module

End Namespace
