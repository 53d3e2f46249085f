Partial Class grunt
    Inherits System.Windows.Forms.Form

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        ' Filled by issue "Supports module: grunt's window, its sheet-pile calculation, report and scheme".
    End Sub
End Class
