Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calculate: runs the wall check. Command8 and Timer14 call it too and read ikontr and
    ''' t2.BackColor after it.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        raschet()
    End Sub

    ''' <summary>Closes the reinforcement panel.</summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Frame3.Visible = False
    End Sub

    Private Sub checkis()
        ' Filled by issue "Wall calculation: Command3, the routines raschet calls, and the options it reads".
    End Sub

    Private Sub raschet_ugol_naklona()
        ' Filled by issue "Wall calculation: Command3, the routines raschet calls, and the options it reads".
    End Sub

    Private Sub pereschet_q2()
        ' Filled by issue "Wall calculation: Command3, the routines raschet calls, and the options it reads".
    End Sub

    Private Sub vespolsprava()
        ' Filled by issue "Wall calculation: Command3, the routines raschet calls, and the options it reads".
    End Sub

    Private Sub sech_1()
        ' Filled by issue "Wall calculation: Command3, the routines raschet calls, and the options it reads".
    End Sub

    Private Sub txtx()
        ' Filled by issue "Wall calculation: Command3, the routines raschet calls, and the options it reads".
    End Sub

    Private Sub fki_make()
        ' Filled by issue "Wall calculation: Command3, the routines raschet calls, and the options it reads".
    End Sub
End Class
