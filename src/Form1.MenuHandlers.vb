' Menu and control handlers for the main form: exclusive check-item groups, comma-to-dot rewriting
' in numeric text boxes, key registration, and a one-shot timer that checks a per-processor key
' file and opens the sogl form when the check fails. Several handlers disable this form before
' showing another form (sogl, grunt, proxy). The handlers share module-level state such as ss,
' stempdir_, i_krepy and b_kluch. The structures at the top mirror Windows disk and storage
' descriptor layouts, with fixed arrays that must be allocated by calling Initialize.
Imports System.Management
Imports System.Security.Cryptography

Partial Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' VBFixedArray(255) gives an upper bound of 255, so 256 extents; the attribute only describes
    ''' the layout, so Initialize must run before Extents is used.
    ''' </summary>
    Private Structure VOLUME_DISK_EXTENTS
        Public NumberOfDiskExtents As Integer
        Public Padding_Renamed As Integer
        <VBFixedArray(255)> Public Extents() As DISK_EXTENT
        Public Sub Initialize()
            ReDim Extents(255)
        End Sub
    End Structure

    ''' <summary>
    ''' Dat is fixed at 4 bytes (bounds 0 to 3) and is allocated only by Initialize.
    ''' </summary>
    Private Structure STORAGE_PROPERTY_QUERY
        Public PropertyId As Integer
        Public QueryType As Integer
        <VBFixedArray(3)> Public Dat() As Byte
        Public Sub Initialize()
            ReDim Dat(3)
        End Sub
    End Structure

    Private Structure DISK_EXTENT
        Public DiskNumber As Integer
        Public Padding_Renamed As Integer
        Public StartingOffset As LARGE_INTEGER
        Public ExtentLength As LARGE_INTEGER
    End Structure

    'system's large integer
    Private Structure LARGE_INTEGER
        Public lowpart As Integer
        Public highpart As Integer
    End Structure

    Private Structure STORAGE_DESCRIPTOR_HEADER
        Public Version As Integer
        Public Size_Renamed As Integer
    End Structure

    ''' <summary>
    ''' The offset fields give byte positions, counted from the start of this descriptor's buffer,
    ''' where the vendor, product, revision and serial strings begin.
    ''' </summary>
    Private Structure STORAGE_DEVICE_DESCRIPTOR
        Public desc As STORAGE_DESCRIPTOR_HEADER
        Public DeviceType As Byte
        Public DeviceTypeModifier As Byte
        Public RemovableMedia As Byte
        Public CommandQueueing As Byte
        Public VendorIdOffset As Integer
        Public ProductIdOffset As Integer
        Public ProductRevOffset As Integer
        Public SerialNumberOffset As Integer
        Public BusType As Integer
        Public RawPropertiesLength As Integer
    End Structure


    ''' <summary>
    ''' The option is refused while m_e0 is checked. Setting Checked back to False raises this
    ''' handler again, but m_e0 is still checked, so it only sets False once more and the chain
    ''' stops.
    ''' </summary>
    Private Sub Check1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        If m_e0.Checked = True Then
            MsgBox("В меню ДОПОЛНИТЕЛЬНО отмените нулевой угол наклона расчетной плоскости к вертикали. Для просмотра нагрузок на вертикальную стену при нулевом угле используйте кнопку СХЕМА.", MsgBoxStyle.Information)
            Check1.Checked = False
        End If
    End Sub

    Private Sub Check3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check3.CheckedChanged

    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        Me.Enabled = False

        sogl.Show()

    End Sub
    Private Sub Timer33_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer33.Tick

        ' Disabling the timer first makes the check run only once per enable.
        Timer33.Enabled = 0

        If kl.Visible = True Then Exit Sub


        Dim offset As Integer
        Dim stmp As String
        Dim stmp1 As String
        Dim L As Integer
        Dim Source As String

        Dim ss As String
        ss = GetProcessorID()
        ' Source is the key material that is mixed with the file contents below; changing any of
        ' its three parts changes the expected sum.
        Source = ss + "WL_3.1.1" + stempdir_
        On Error GoTo 1
        ' FileLen seeds the sum with the file's size, and a missing file jumps to label 1, which
        ' opens the sogl form.
        L = FileLen(stempdir_ + ss + ".txt")

        FileOpen(1, stempdir_ + ss + ".txt", OpenMode.Input)

        On Error GoTo 11

        Input(1, stmp)
        Input(1, stmp1)
        offset = 1
        ' The loop runs once for each character of stmp, and offset wraps to 1 after passing
        ' Source's end. If Source is 3 characters long, offset goes 1, 2, 3, 1, 2 and so on.
        For i = 1 To Len(stmp)
            If offset > Len(Source) Then offset = 1
            L = L + Asc(Mid(stmp, 1, 1)) + Asc(Mid(Source, offset, 1))
            offset = offset + 1
        Next i
        FileClose(1)
        ' Only an exact match of the sum with the second value read from the file skips the sogl
        ' form; a mismatch falls through to label 1.
        If L = Val(stmp1) Then GoTo 5
1:
        On Error GoTo 0
        ToolStripMenuItem3_Click(ToolStripMenuItem3, New System.EventArgs())
        Exit Sub

11:
        ' Label 11 handles read errors after the file is open, so it closes channel 1 before
        ' sharing the failure path.
        FileClose(1)
        GoTo 1
5:


        On Error GoTo 0

    End Sub

    Private Sub m_bok_pos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_bok_pos.Click
        ' Clicking either item flips both, so one stays checked as long as exactly one was checked
        ' before.
        If m_bok_pos.Checked = True Then
            m_bok_pos.Checked = 0
            m_bok_sp.Checked = 1
        Else
            m_bok_pos.Checked = 1
            m_bok_sp.Checked = 0
        End If

    End Sub

    Private Sub m_bok_sp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_bok_sp.Click
        If m_bok_sp.Checked = True Then
            m_bok_sp.Checked = 0
            m_bok_pos.Checked = 1
        Else
            m_bok_sp.Checked = 1
            m_bok_pos.Checked = 0
        End If
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged

        Dim Index As Short = Text1.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))

        ' ss is shared form state, not a local, so each of these TextChanged handlers overwrites
        ' it.
        ss = Text1(Index).Text
        Dim i As Short
        i = InStr(1, ss, ",", CompareMethod.Text)
        ' Only the first comma is replaced, but assigning Text raises this handler again, so each
        ' pass replaces the next one: "1,2,3" becomes "1.2,3" and then "1.2.3".
        If i > 0 Then
            ss = Microsoft.VisualBasic.Left(ss, i - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - i)
            Text1(Index).Text = ss
            ' Assigning Text moves the caret to the start, so it is put back at the end to let
            ' typing continue.
            Text1(Index).SelectionStart = Len(Text1(Index).Text)
            Text1(Index).SelectionLength = 0
        End If
    End Sub

    Private Sub tb1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb1.TextChanged
        ss = tb1.Text
        Dim i As Short
        i = InStr(1, ss, ",", CompareMethod.Text)
        If i > 0 Then
            ss = Microsoft.VisualBasic.Left(ss, i - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - i)
            tb1.Text = ss
            tb1.SelectionStart = Len(tb1.Text)
            tb1.SelectionLength = 0
        End If
    End Sub

    Private Sub tb2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb2.TextChanged
        ss = tb2.Text
        Dim i As Short
        i = InStr(1, ss, ",", CompareMethod.Text)
        If i > 0 Then
            ss = Microsoft.VisualBasic.Left(ss, i - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - i)
            tb2.Text = ss
            tb2.SelectionStart = Len(tb2.Text)
            tb2.SelectionLength = 0
        End If
    End Sub

    Private Sub tb3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb3.TextChanged
        ss = tb3.Text
        Dim i As Short
        i = InStr(1, ss, ",", CompareMethod.Text)
        If i > 0 Then
            ss = Microsoft.VisualBasic.Left(ss, i - 1) & "." & Microsoft.VisualBasic.Right(ss, Len(ss) - i)
            tb3.Text = ss
            tb3.SelectionStart = Len(tb3.Text)
            tb3.SelectionLength = 0
        End If
    End Sub

    Private Sub m_kl_loc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_kl_loc.Click
        Dim i As Short = MsgBox("У вас есть ответный локальный ключ для регистрации ?", vbQuestion + vbYesNo, "Ключ")
        ' MsgBox returns 7 for No.
        If i = 7 Then Exit Sub

        Frame8.Visible = 1
        ' Clears the values gathered for local key entry, so a new entry in Frame8 starts empty.
        dvv = 0
        sys5 = ""
        sys6 = ""
        sys66 = ""
        sys7 = ""
        sys8 = ""
        sys9 = ""
        Text19.Focus()
    End Sub

    Private Sub m_kl_reg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_kl_reg.Click

        getfileOpen.Title = "Выберите ваш файл интернет-ключа KEY.KEY для текущего модуля"
        getfileSave.Title = "Открытие файла"


        getfileOpen.Filter = "Фаилы (*.key)|*.key"
        getfileSave.Filter = "Фаилы (*.key)|*.key"
        getfileOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\Downloads\"

        Dim tp As String


        On Error GoTo 1
        If getfileOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        getfileSave.FileName = getfileOpen.FileName
        ' This reset leaves the name check below without an error handler.
        On Error GoTo 0
        tp = getfileOpen.FileName
        If tp = "" Then Exit Sub
        ' The chosen file name must end with the exact 17-character suffix; the path is not
        ' otherwise checked.
        If Microsoft.VisualBasic.Right(tp, 17) <> "_ZENMETRO_key.key" Then
            MsgBox("В названии файла должно быть _ZENMETRO_key.key.", MsgBoxStyle.Exclamation, "Интернет-ключ")
            On Error GoTo 0
            Exit Sub
        End If
        On Error GoTo 1
        ' The key is stored under the fixed name key.key in stempdir_, replacing any earlier copy;
        ' the message says the program must restart to finish registration.
        FileCopy(tp, stempdir_ + "key.key")
        MsgBox("Ключ скопирован успешно. Для завершения регистрации перезапустите программу.", MsgBoxStyle.Information, "Интернет-ключ")
        On Error GoTo 0
        Exit Sub
1:
        MsgBox("Ошибка копирования интернет-ключа !", MsgBoxStyle.Critical, "Интернет-ключ")
        On Error GoTo 0

    End Sub

    Private Sub m_kl_dir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_kl_dir.Click
        Shell("explorer.exe " + stempdir_, vbMaximizedFocus)

    End Sub

    Private Sub m_papka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_papka.Click
        Shell("explorer.exe " + stempdir_, vbMaximizedFocus)
    End Sub

    Private Sub _t1_25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _t1_25.TextChanged

    End Sub

    Private Sub m_krep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_krep.Click
        Me.Enabled = 0
        ' Saves kl's visibility before grunt is shown.
        b_kluch = kl.Visible


        grunt.Show()


        ' grunt always opens on its first tab, whichever tab was active last time.
        grunt.Tab1.SelectedIndex = 0
    End Sub

    Private Sub _t1_24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _t1_24.TextChanged

    End Sub
    Private Sub Timer14_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer14.Tick
        ' One-shot dispatcher: i_krepy picks the action, and resetting it to 0 makes a later tick
        ' do nothing until it is set again.
        Timer14.Enabled = 0
        If i_krepy = 1 Then sohr_Click(sohr, New System.EventArgs())
        If i_krepy = 2 Then o_Click(o, New System.EventArgs())
        If i_krepy = 3 Then Command3_Click(Command3, New System.EventArgs())

        i_krepy = 0

    End Sub

    Private Sub m_geotegh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_geotegh1.Click
        ' The three items act as a radio group, so exactly one is checked after any click.
        m_geotegh1.Checked = 1
        m_geotegh2.Checked = 0
        m_geotegh3.Checked = 0

    End Sub

    Private Sub m_geotegh2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_geotegh2.Click
        m_geotegh1.Checked = 0
        m_geotegh2.Checked = 1
        m_geotegh3.Checked = 0

    End Sub

    Private Sub m_geotegh3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_geotegh3.Click
        m_geotegh1.Checked = 0
        m_geotegh2.Checked = 0
        m_geotegh3.Checked = 1
    End Sub

    Private Sub m_proxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_proxy.Click
        Me.Enabled = False

        proxy.Show()

    End Sub


End Class
