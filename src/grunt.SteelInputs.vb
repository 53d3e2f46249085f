' Event handlers for this form rewrite a comma typed in four numeric text boxes into a decimal
' point, switch which input fields are shown from the combo box selection, and link check boxes to
' each other. Entering the third tab and clicking Button9 both rerun Button6_Click and read the
' shared form fields ifr, b_ifr and ifr_row. b_ifr is True only for the length of that call and is
' cleared right after, so Button6_Click can tell it was run from here rather than by a user click.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports MSFlexGridLib

Partial Public Class grunt
    Inherits System.Windows.Forms.Form

    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged

        Dim ss As String
        Dim ii As Int16
        ss = TextBox13.Text
        ' InStr is 1-based and returns 0 when there is no comma, so only text that contains a
        ' comma is rewritten.
        ii = InStr(1, ss, ",")
        If ii > 0 Then
            ' Only the first comma is replaced. For "3,5", ii is 2, Left gives "3" and Right takes
            ' 3-2=1 character, "5", which gives "3.5". Assigning Text below raises this event
            ' again, so any later comma is replaced on that next pass.
            ss = VB.Left(ss, ii - 1) + "." + VB.Right(ss, Len(ss) - ii)
            TextBox13.Text = ss
            ' Moves the caret back to the end after the replacement, so the user can keep typing
            ' where they left off.
            TextBox13.SelectionStart = Len(TextBox13.Text)
            TextBox13.SelectionLength = 0
        End If
    End Sub

    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged
        Dim ss As String
        Dim ii As Int16
        ss = TextBox16.Text
        ii = InStr(1, ss, ",")
        If ii > 0 Then
            ss = VB.Left(ss, ii - 1) + "." + VB.Right(ss, Len(ss) - ii)
            TextBox16.Text = ss
            Me.TextBox16.SelectionStart = Len(Me.TextBox16.Text)
            Me.TextBox16.SelectionLength = 0
        End If
    End Sub
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        Dim ss As String
        Dim ii As Int16
        ss = TextBox14.Text
        ii = InStr(1, ss, ",")
        If ii > 0 Then
            ss = VB.Left(ss, ii - 1) + "." + VB.Right(ss, Len(ss) - ii)
            TextBox14.Text = ss
            Me.TextBox14.SelectionStart = Len(Me.TextBox14.Text)
            Me.TextBox14.SelectionLength = 0
        End If
    End Sub
    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged
        Dim ss As String
        Dim ii As Int16
        ss = TextBox15.Text
        ii = InStr(1, ss, ",")
        If ii > 0 Then
            ss = VB.Left(ss, ii - 1) + "." + VB.Right(ss, Len(ss) - ii)
            TextBox15.Text = ss
            Me.TextBox15.SelectionStart = Len(Me.TextBox15.Text)
            Me.TextBox15.SelectionLength = 0
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' The item at index 4 needs two values (TextBox14 and TextBox15). Every other item uses
        ' the single TextBox16.
        If (ComboBox1.SelectedIndex = 4) Then
            Label21.Visible = True
            Label24.Visible = True
            TextBox14.Visible = True
            TextBox15.Visible = True
            Label25.Visible = False
            TextBox16.Visible = False
        Else
            Label21.Visible = False
            Label24.Visible = False
            TextBox14.Visible = False
            TextBox15.Visible = False
            Label25.Visible = True
            TextBox16.Visible = True
        End If
    End Sub

    Private Sub Button8_ClientSizeChanged(sender As Object, e As EventArgs) Handles Button8.ClientSizeChanged

    End Sub
    Private Sub Tab1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Tab1.SelectedIndexChanged

        ' Only the tab at index 2 is handled. An ifr of 0 hides the grid and disables Button8, an
        ' ifr of 100 hides the TextBox10 row, and any positive ifr reruns Button6_Click.
        If Tab1.SelectedIndex = 2 Then
            Button8.Enabled = True
            If (ifr = 0) Then
                DBGrid2.Visible = False
                Button8.Enabled = False
            End If
            If ifr = 100 Then
                Label17.Visible = False
                TextBox10.Visible = False
                CheckBox6.Visible = False
            Else
                Label17.Visible = True
                TextBox10.Visible = True
                CheckBox6.Visible = True
            End If
            If ifr > 0 Then
                b_ifr = True
                Button6_Click(Button6, New EventArgs())
                b_ifr = False

            End If
        End If


    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        ' While CheckBox6 is checked, TextBox10 and its label are greyed out but stay visible.
        If (CheckBox6.Checked) Then
            Label17.Enabled = False
            TextBox10.Enabled = False
        Else
            Label17.Enabled = True
            TextBox10.Enabled = True
        End If
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' ifr is set to 200, which is neither 0 nor 100, so the fields and Button8 stay shown.
        ' ifr_row restarts from 0 before the rerun.
        ifr = 200 : Label17.Visible = True
        TextBox10.Visible = True
        Button8.Enabled = True
        CheckBox6.Visible = True
        b_ifr = True
        ifr_row = 0
        Button6_Click(Button6, New EventArgs())
        b_ifr = False

    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked Then RadioButton6.Checked = True
    End Sub
    Private Sub _Text2_24_TextChanged(sender As Object, e As EventArgs) Handles _Text2_24.TextChanged
    End Sub
    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        ' Checking RadioButton7 clears CheckBox5. This is the reverse of the handler above, which
        ' selects RadioButton6 when CheckBox5 is checked.
        If RadioButton7.Checked Then CheckBox5.Checked = False
    End Sub

End Class
