' Reads motherboard and processor identifiers through WMI, reads registry string values through
' the Win32 registry API, and handles form controls that switch input fields between preset and
' editable states. The registry path runs from cmdGetValue_Click, which maps the chosen hive name
' to its handle, into GetRegKeyValue, which opens, sizes, reads and closes the key. The checkbox
' and combo handlers share the form's sys8 and sys9 fields and the saved stext20 and stext21
' texts.
Imports MSFlexGridLib '-- Microsoft FlexGrid Control 6.0 (.\FLEXGRID.OCX)
Imports WMPLib
Imports System
Imports System.Runtime.InteropServices
Imports Microsoft.Win32 'using registry
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
	Public WithEvents tb1 As System.Windows.Forms.TextBox
	Public WithEvents tb2 As System.Windows.Forms.TextBox
	Public WithEvents tb3 As System.Windows.Forms.TextBox
	Public WithEvents Timer14 As System.Windows.Forms.Timer
	Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Keeps the SerialNumber of the last Win32_BaseBoard instance returned, so with several boards
    ''' only the last one counts; with none, the result is an empty string.
    ''' </summary>
    Public Function GetMotherBoardID() As String
        Dim UUId As String = String.Empty
        Dim searcher As New Management.ManagementObjectSearcher( _
            New Management.SelectQuery("Win32_BaseBoard"))

        For Each queryObj As Management.ManagementObject In searcher.Get()
            UUId = queryObj("SerialNumber").ToString()
        Next
        UUId = Trim(UUId)
        Return UUId
    End Function
    ''' <summary>
    ''' Works like GetMotherBoardID but over Win32_Processor, so on a multi-socket machine the last
    ''' processor's ProcessorId is returned.
    ''' </summary>
    Public Function GetProcessorID() As String
        Dim UUId As String = String.Empty
        Dim searcher As New Management.ManagementObjectSearcher( _
            New Management.SelectQuery("Win32_processor"))

        For Each queryObj As Management.ManagementObject In searcher.Get()
            UUId = queryObj("processorId").ToString()
        Next
        UUId = Trim(UUId)
        Return UUId
    End Function
    Private Sub m_info_lic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_info_lic.Click
        licenz.Show()
    End Sub

    ''' <summary>
    ''' Returns "" on every failure path because the result is preset before any API call. Access
    ''' mask 1 is KEY_QUERY_VALUE, which is enough to read values but not write them.
    ''' </summary>
    Private Function GetRegKeyValue(ByVal root As Integer, ByVal key_name As String, ByVal subkey_name As String) As String

        On Error GoTo ErrorHandler
        GetRegKeyValue = ""

        Dim hKey As Integer
        Dim value_type As Integer
        Dim value_length As Integer
        Dim result As Integer
        result = RegOpenKeyEx(root, key_name, 0, 1, hKey)
        If result <> ERROR_SUCCESS Then
            MsgBox("Error opening key.")
            Exit Function
        End If

        ' Get the value length.
        result = RegQueryValueEx(hKey, subkey_name, 0, value_type, vbNullString, value_length)
        If result <> 0 Then
            MsgBox("Error getting subkey length.")
        End If

        ' Create a buffer.
        Dim vals As String
        ' The buffer must be at least value_length long, or the second query fails for lack of
        ' space.
        vals = Space(value_length)

        ' Get the value.
        result = RegQueryValueEx(hKey, subkey_name, 0, value_type, _
            vals, value_length)
        If result <> 0 Then
            MsgBox("Error getting subkey value.")
        Else
            ' Drops the trailing terminator counted in value_length: for "ABC" the reported length
            ' is 4, so Left keeps 3 characters.
            GetRegKeyValue = Strings.Left(vals, value_length - 1)
        End If

        ' Close the key.
        result = RegCloseKey(hKey)
        If result <> ERROR_SUCCESS Then
            MsgBox("Error closing key.")
        End If

        Exit Function
' Any runtime error lands here; the key is closed and the function returns the preset empty
' string.
ErrorHandler:
        RegCloseKey(hKey)
    End Function

    ''' <summary>
    ''' Hive names not listed leave lblValue unchanged, and errors are swallowed by the empty
    ''' handler.
    ''' </summary>
    Private Sub cmdGetValue_Click()

        On Error GoTo ErrorHandler

        Select Case cboHKey.Text

            Case "HKEY_CLASSES_ROOT"
                lblValue.Text = GetRegKeyValue(HKEY_CLASSES_ROOT, txtKey.Text, txtSubkey.Text)

            Case "HKEY_CURRENT_CONFIG"
                lblValue.Text = GetRegKeyValue(HKEY_CURRENT_CONFIG, txtKey.Text, txtSubkey.Text)

            Case "HKEY_CURRENT_USER"
                lblValue.Text = GetRegKeyValue(HKEY_CURRENT_USER, txtKey.Text, txtSubkey.Text)

            Case "HKEY_LOCAL_MACHINE"
                lblValue.Text = GetRegKeyValue(HKEY_LOCAL_MACHINE, txtKey.Text, txtSubkey.Text)

            Case "HKEY_USERS"
                lblValue.Text = GetRegKeyValue(HKEY_USERS, txtKey.Text, txtSubkey.Text)

        End Select

        Exit Sub
ErrorHandler:
    End Sub

    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        If Not IsInitializing Then Return
        ' The two t1 entries are kept in opposite enabled states; unchecking also resets sys9 from
        ' sys8.
        If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
            t1(17).Enabled = False
            t1(20).Enabled = True
        Else
            sys9 = sys8
            t1(17).Enabled = True
            t1(20).Enabled = False
        End If
    End Sub

    Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
        If Not IsInitializing Then Return
        ' Checked mode hides the two range boxes, forces 0 and 100 and locks Combo3 at index 4;
        ' unchecked mode restores the earlier texts.
        If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
            Text20.Visible = False
            Text21.Visible = False
            Combo3.SelectedIndex = 4
            t1(29).Visible = True
            Label35.Visible = True
            Image1.Image = Image4.Image
            ' The user's texts are saved before being overwritten with 0 and 100, so the else
            ' branch can put them back.
            stext20 = Text20.Text
            stext21 = Text21.Text
            Text20.Text = "0"
            Text21.Text = "100"
            Combo3.Enabled = False
        Else
            Text20.Visible = True
            Text21.Visible = True
            t1(29).Visible = False
            Label35.Visible = False
            Image1.Image = Image3.Image
            Text20.Text = stext20
            Text21.Text = stext21
            Combo3.Enabled = True

        End If
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        If Not IsInitializing Then Return
        ' All five fields start disabled; only the last case re-enables them for manual entry.
        Text2(24).Enabled = False
        Text2(25).Enabled = False
        Text2(4).Enabled = False
        Text2(3).Enabled = False
        Text2(5).Enabled = False
        sys9 = sys8
        ' Adding 5 maps list indices 0 to 11 onto cases 5 to 16, so index 0 loads the first preset
        ' row and index 11 the editable one.
        Select Case Combo1.SelectedIndex + 5
            Case 5
                Text2(24).Text = "55"
                Text2(25).Text = "5.13"
                Text2(5).Text = "1.94"
                Text2(3).Text = "76.5"
                Text2(4).Text = "8.7"
            Case 6
                Text2(24).Text = "77.9"
                Text2(25).Text = "6.84"
                Text2(5).Text = "2.45"
                Text2(3).Text = "112"
                Text2(4).Text = "11.2"
            Case 7
                Text2(24).Text = "105"
                Text2(25).Text = "8.28"
                Text2(5).Text = "2.8"
                Text2(3).Text = "153"
                Text2(4).Text = "13.8"
            Case 8
                Text2(24).Text = "133"
                Text2(25).Text = "9.63"
                Text2(5).Text = "3.06"
                Text2(3).Text = "188"
                Text2(4).Text = "15.8"
            Case 9
                Text2(24).Text = "155"
                Text2(25).Text = "10.53"
                Text2(5).Text = "3.31"
                Text2(3).Text = "224"
                Text2(4).Text = "17.8"
            Case 10
                Text2(24).Text = "179"
                Text2(25).Text = "11.97"
                Text2(5).Text = "3.52"
                Text2(3).Text = "260"
                Text2(4).Text = "19.9"
            Case 11
                Text2(24).Text = "201"
                Text2(25).Text = "12.87"
                Text2(5).Text = "3.67"
                Text2(3).Text = "296"
                Text2(4).Text = "21.4"
            Case 12
                Text2(24).Text = "229"
                Text2(25).Text = "13.77"
                Text2(5).Text = "3.77"
                Text2(3).Text = "326"
                Text2(4).Text = "22.9"
            Case 13
                Text2(24).Text = "252"
                Text2(25).Text = "14.67"
                Text2(5).Text = "3.87"
                Text2(3).Text = "367"
                Text2(4).Text = "25"
            Case 14
                Text2(24).Text = "275"
                Text2(25).Text = "15.57"
                Text2(5).Text = "3.98"
                Text2(3).Text = "403"
                Text2(4).Text = "26.5"
            Case 15
                Text2(24).Text = "302"
                Text2(25).Text = "16.47"
                Text2(5).Text = "4.03"
                Text2(3).Text = "438"
                Text2(4).Text = "28"
            Case 16
                Text2(24).Enabled = True
                Text2(25).Enabled = True
                Text2(5).Enabled = True
                Text2(4).Enabled = True
                Text2(3).Enabled = True
        End Select
        ' Only the preset rows (indices 0 to 10) are rescaled; index 11 keeps whatever the user
        ' types. For index 0: 55 becomes " 550" (Str adds a leading space), 5.13 becomes " 51.3",
        ' 1.94 becomes "1940000", 76.5 becomes "765" and 8.7 becomes "87".
        If Combo1.SelectedIndex < 11 Then

            Text2(24).Text = Str(Val(Text2(24).Text) * 10)
            Text2(25).Text = Str(Val(Text2(25).Text) * 10)
            ' The "#" format drops the decimal part and any leading zero, leaving a whole number.
            Text2(5).Text = Format(Val(Text2(5).Text) * 1000000, "#")
            Text2(3).Text = Format(Val(Text2(3).Text) * 10, "#")
            Text2(4).Text = Format(Val(Text2(4).Text) * 10, "#")
        End If


    End Sub

    ''' <summary>
    ''' Keeps Combo6 on the same index as Combo2, so both lists must hold matching item orders.
    ''' </summary>
    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        If Not IsInitializing Then Return
        Combo6.SelectedIndex = Combo2.SelectedIndex
    End Sub

End Class
