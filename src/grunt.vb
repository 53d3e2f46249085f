' A secondary window that Form1 disables itself for, and that is hidden rather than destroyed when
' the user closes it. On each activation it copies Form1's two menu ticks into its own twin items,
' then replays the Check3 and CheckBox1 handlers and puts back the Combo3 index and two texts
' those handlers may overwrite. Check3 switches between a free-entry layout and one that locks
' Text20, Text21 and Combo3 to fixed values. Three input boxes turn commas into dots as the user
' types, and Command6 sizes dgv1 from a typed count.
Partial Public Class grunt
    Inherits System.Windows.Forms.Form

    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents TextBox7 As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents m_shirina_nepr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m_shirina_prod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents m_kf_nagr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Public WithEvents t2 As System.Windows.Forms.RichTextBox
    Public WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Public WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents DBGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents _Text2_0 As System.Windows.Forms.TextBox
    Public WithEvents TextBox8 As System.Windows.Forms.TextBox
    Public WithEvents lblValue As System.Windows.Forms.Label
    Public WithEvents TextBox9 As System.Windows.Forms.TextBox
    Public WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Public WithEvents TextBox10 As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Public WithEvents TextBox11 As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents TextBox12 As System.Windows.Forms.TextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TextBox13 As System.Windows.Forms.TextBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents TextBox15 As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents TextBox14 As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TextBox16 As System.Windows.Forms.TextBox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
    Public WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents TextBox17 As System.Windows.Forms.TextBox
    ' Text20 and Text21 as entered, kept while Check3 forces them.
    Dim stext20, stext21 As String

    ''' <summary>
    ''' Form1's menu ticks are copied in first, so a choice made on either form shows here on every
    ''' activation.
    ''' </summary>
    Private Sub grunt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If Form1.m_bok_pos.Checked = True Then
            m_bok_pos1.Checked = True
        Else : m_bok_pos1.Checked = False
        End If
        If Form1.m_bok_sp.Checked = True Then
            m_bok_sp1.Checked = True
        Else : m_bok_sp1.Checked = False
        End If


        IsInitializing = True

        Dim ndx_combo3 As Short
        Dim t_povrsinaz As String
        Dim t_povrsina As String
        ' The handlers toggled below set Combo3 to index 4 and rewrite Text21, so the values from
        ' before activation are captured here.
        ndx_combo3 = Combo3.SelectedIndex
        t_povrsinaz = _t1_6.Text
        t_povrsina = Text21.Text

        ' Each box is set to the opposite state and straight back, so its CheckedChanged handler
        ' runs twice and the layout for the current state is applied again. For example, with
        ' Check3 on, the False pass restores the saved texts and the True pass saves them again
        ' and forces "0" and "100000".
        If Check3.Checked = True Then
            Check3.Checked = False
            Check3.Checked = True
        Else
            Check3.Checked = True
            Check3.Checked = False
        End If
        If CheckBox1.Checked = True Then
            CheckBox1.Checked = False
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = True
            CheckBox1.Checked = False
        End If
        bcmb3 = True

        ' When Check3 is off, this undoes the index 4 that the first pass of the Check3 toggle
        ' selected. bcmb3 is raised only around this one assignment.
        Combo3.SelectedIndex = ndx_combo3
        bcmb3 = False

        ' Restoring these last makes the pre-activation texts win over anything the replayed
        ' handlers wrote.
        _t1_6.Text = t_povrsinaz
        Text21.Text = t_povrsina

	End Sub
    ''' <summary>
    ''' Stores the grid's current row index in ifr_row, or -1 when the grid has no rows, whether or
    ''' not the close goes ahead.
    ''' </summary>
    Private Sub grunt_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DBGrid2.RowCount > 0 Then
            ifr_row = CType(DBGrid2.CurrentRow.Index, Int16)
        Else
            ifr_row = -1
        End If
        Form1.Enabled = True
        ' A close goes ahead only when Text1 holds exactly "end". Otherwise it is cancelled and
        ' the form is hidden, so its controls keep their values for the next showing. Form1 is
        ' re-enabled in both cases.
        If Text1.Text <> "end" Then
            e.Cancel = True		'Abort the close operation
            Me.Visible = False
            Form1.Activate()
        End If
	End Sub
  
    ''' <summary>
    ''' Turning the box on shows PictureBox2's image, hides the two free-entry boxes and shows
    ''' _t1_29 with Label35. It fixes Combo3 at index 4 and disables it. Turning it off reverses
    ''' each of these steps and shows PictureBox3's image.
    ''' </summary>
    Private Sub Check3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3.CheckedChanged
        If Check3.Checked = True Then
            PictureBox1.Image = PictureBox2.Image
            Text20.Visible = False
            Text21.Visible = False
            ' Combo3 must hold at least five items, or this assignment throws.
            Combo3.SelectedIndex = 4
            _t1_29.Visible = True
            Label35.Visible = True
            ' The free-entry values are kept before being forced to "0" and "100000" and restored
            ' when the box is cleared.
            stext20 = Text20.Text
            stext21 = Text21.Text
            Text20.Text = "0"
            ' b0 is in mm here (Form1's twin writes "100" in m): the load covers the whole slope.
            Text21.Text = "100000"
            Combo3.Enabled = False
            Label5.Visible = False
            Label6.Visible = False
        Else
            PictureBox1.Image = PictureBox3.Image
            Text20.Visible = True
            Text21.Visible = True
            _t1_29.Visible = False
            Label35.Visible = False
            ' If Check3 was never turned on before, stext20 and stext21 are still Nothing, and the
            ' boxes come back empty.
            Text20.Text = stext20
            Text21.Text = stext21
            Combo3.Enabled = True
            Label5.Visible = True
            Label6.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Only the first comma is replaced, but writing Text raises this event again, so each later
    ''' comma is handled by a further pass. For example, "1,2,3" becomes "1.2,3" and then "1.2.3".
    ''' The caret is moved to the end because replacing Text would otherwise move it.
    ''' </summary>
    Private Sub _t1_29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _t1_29.TextChanged
        Dim s As String
        ' InStr returns an Integer; it is narrowed to Int16 here, so a comma past position 32767
        ' would overflow.
        Dim x As Int16
        s = _t1_29.Text
        x = InStr(1, s, ",", CompareMethod.Text)
        If x > 0 Then
            s = Strings.Left(s, x - 1) & "." & Strings.Right(s, Len(s) - x)
            _t1_29.Text = s
            _t1_29.SelectionStart = Len(_t1_29.Text)
            _t1_29.SelectionLength = 0
        End If
    End Sub
    ''' <summary>
    ''' Same comma-to-dot rewrite as _t1_29's handler, including the re-entrant passes for several
    ''' commas.
    ''' </summary>
    Private Sub _t1_24_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _t1_24.TextChanged
        Dim s As String
        Dim x As Int16
        s = _t1_24.Text
        x = InStr(1, s, ",", CompareMethod.Text)
        If x > 0 Then
            s = Strings.Left(s, x - 1) & "." & Strings.Right(s, Len(s) - x)
            _t1_24.Text = s
            _t1_24.SelectionStart = Len(_t1_24.Text)
            _t1_24.SelectionLength = 0
        End If
    End Sub
    ''' <summary>
    ''' Same rewrite again; Activated saves and restores this box's text around its handler replay.
    ''' </summary>
    Private Sub _t1_6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _t1_6.TextChanged
        Dim s As String
        Dim x As Int16
        s = _t1_6.Text
        x = InStr(1, s, ",", CompareMethod.Text)
        If x > 0 Then
            s = Strings.Left(s, x - 1) & "." & Strings.Right(s, Len(s) - x)
            _t1_6.Text = s
            _t1_6.SelectionStart = Len(_t1_6.Text)
            _t1_6.SelectionLength = 0
        End If
    End Sub
    ''' <summary>
    ''' Setting RowCount lower than the current count drops rows from the end of dgv1, and setting
    ''' it higher appends empty rows.
    ''' </summary>
    Private Sub Command6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command6.Click
        ' Val reads only the leading number and always uses "." as the decimal point, so "12 rows"
        ' gives 12 and an empty box gives 0 rows; 2.5 rounds to 2. A negative value leaves the grid
        ' as it is.
        If Val(t1_10.Text) >= 0 Then dgv1.RowCount = CType(Val(t1_10.Text), Int32)
    End Sub
    ''' <summary>
    ''' The two items act as a pair of exclusive options mirrored into Form1's pair. A click on
    ''' either always swaps the choice, even a click on the item already ticked. For example, if
    ''' pos1 is ticked, clicking it leaves sp1 ticked here and on Form1.
    ''' </summary>
    Private Sub m_bok_pos1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_bok_pos1.Click
        If m_bok_pos1.Checked = True Then
            m_bok_pos1.Checked = False
            m_bok_sp1.Checked = True
            Form1.m_bok_pos.Checked = False
            Form1.m_bok_sp.Checked = True
        Else
            m_bok_pos1.Checked = True
            m_bok_sp1.Checked = False
            Form1.m_bok_pos.Checked = True
            Form1.m_bok_sp.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Mirror image of m_bok_pos1_Click, so the four items on both forms end with exactly one of
    ''' each pair ticked.
    ''' </summary>
    Private Sub m_bok_sp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_bok_sp1.Click
        If m_bok_sp1.Checked = True Then
            m_bok_sp1.Checked = False
            m_bok_pos1.Checked = True
            Form1.m_bok_sp.Checked = False
            Form1.m_bok_pos.Checked = True
        Else
            m_bok_sp1.Checked = True
            m_bok_pos1.Checked = False
            Form1.m_bok_sp.Checked = True
            Form1.m_bok_pos.Checked = False
        End If
    End Sub
End Class
