''' <summary>
''' Offers up to seven choices taken from sifr(1) to sifr(7) as buttons, shows only those whose
''' entry is not empty, and writes the chosen position (1 to 7) to ifr. A click re-enables grunt and
''' closes the form. The field b allows that close, and FormClosing cancels every other close,
''' including the title-bar button, so the user must pick an option.
''' </summary>
Public Class Form10

    ''' <summary>
    ''' Set only by the buttons, just before Close; FormClosing checks it.
    ''' </summary>
    Dim b As Boolean

    Private Sub Form10_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Reset on each activation, so a form shown again must have a new click before it can
        ' close.
        b = False
        ' A button whose entry is empty is left with its current visibility and text.
        If sifr(1) <> "" Then
            Button1.Text = sifr(1)
            Button1.Visible = True
        End If

        If sifr(2) <> "" Then
            Button2.Text = sifr(2)
            Button2.Visible = True
        End If

        If sifr(3) <> "" Then
            Button3.Text = sifr(3)
            Button3.Visible = True
        End If

        If sifr(4) <> "" Then
            Button4.Text = sifr(4)
            Button4.Visible = True
        End If

        If sifr(5) <> "" Then
            Button5.Text = sifr(5)
            Button5.Visible = True
        End If

        If sifr(6) <> "" Then
            Button6.Text = sifr(6)
            Button6.Visible = True
        End If

        If sifr(7) <> "" Then
            Button7.Text = sifr(7)
            Button7.Visible = True
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' b must be set before Close, or FormClosing cancels the close; ifr uses the same 1-based
        ' position as sifr.
        b = True
        ifr = 1
        grunt.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        b = True
        ifr = 2
        grunt.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        b = True
        ifr = 3
        grunt.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        b = True
        ifr = 4
        grunt.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        b = True
        ifr = 5
        grunt.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        b = True
        ifr = 6
        grunt.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        b = True
        ifr = 7
        grunt.Enabled = True
        Me.Close()
    End Sub

    Private Sub Form10_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub Form10_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Any close that did not come from a button click is cancelled.
        If b = False Then e.Cancel = True
    End Sub
End Class
