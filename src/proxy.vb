''' <summary>
''' Proxy settings that licenz (and the update download) use: b_proxy, s_proxy_adress,
''' s_proxy_port, s_proxy_logo, s_proxy_pass. m_proxy disabled Form1 before showing this form, so
''' closing it, by either button or the window's box, gives Form1 its input back.
''' </summary>
Friend Class proxy
    Private Sub proxy_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CheckBox1.Checked = b_proxy
        TextBox1.Text = s_proxy_adress
        TextBox2.Text = s_proxy_port
        TextBox3.Text = s_proxy_logo
        TextBox4.Text = s_proxy_pass
    End Sub

    ''' <summary>OK keeps the entries; Cancel (Button2) and the window's box drop them.</summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        b_proxy = CheckBox1.Checked
        s_proxy_adress = TextBox1.Text
        s_proxy_port = TextBox2.Text
        s_proxy_logo = TextBox3.Text
        s_proxy_pass = TextBox4.Text
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub proxy_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Form1.Enabled = True
    End Sub
End Class
