Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calculate: runs the wall check. Command8 and Timer14 call it too and read ikontr and
    ''' t2.BackColor after it.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim i As Short
        ' raschet only raises the factors it reaches, so a run starts from 0.
        For i = 0 To 8
            fki(i) = 0
        Next i
        itr = 0
        raschet()
        fki_make()
        ' ikontr = 0: the input passed and the calculation ran (raschet showed Frame2 with the report).
        If ikontr = 0 Then
            Command14.Enabled = True
            Command1.Enabled = True
        End If
    End Sub

    ''' <summary>Closes the reinforcement panel.</summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        Frame3.Visible = False
    End Sub
End Class
