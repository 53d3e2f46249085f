Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>"Армирование": shows the reinforcement panel; Command7 closes it.</summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Frame3.Visible = True
        Frame3.BringToFront()
    End Sub
End Class
