Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepts the response key typed into Text19. Timer8 registers a key only while dsys2 is not
    ''' 0, so the typed number goes there, and the Timer5 chain runs again: it decodes the key's
    ''' first digits into dsys9 and starts Timer8, which checks dsys2 against this machine's
    ''' fingerprint. A key that does not fit is dropped there: kl stays shown and Timer3 gives the
    ''' demo notice. A second try needs a restart (Text19_TextChanged).
    ''' </summary>
    Private Sub Command29_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command29.Click
        dsys2 = Val(Text19.Text)
        Frame8.Visible = False
        Timer5.Enabled = True
    End Sub

    ''' <summary>
    ''' The outgoing key: the digit string tmr8 builds from the fingerprint. It is shown and
    ''' written to the key folder (m_kl_dir) as a .pkl file whose first field is the key followed by
    ''' the module code and version, the form licenz's re-registration reads.
    ''' </summary>
    Private Sub m_kl_ish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_kl_ish.Click
        Dim s As String = stempdir_ & "WL_3.1.1.pkl"
        On Error GoTo 1
        FileOpen(1, s, OpenMode.Output)
        WriteLine(1, s11sys & "WL_3.1.1", s11sys1)
        FileClose(1)
        On Error GoTo 0
        MsgBox("Исходящий ключ: " & s11sys & vbCrLf & "Ключ сохранен в файле " & s, MsgBoxStyle.Information, "Ключ")
        Exit Sub
1:
        FileClose(1)
        MsgBox("Ошибка записи файла " & s, MsgBoxStyle.Critical, "Ключ")
    End Sub

    ''' <summary>
    ''' "О программе" in the help menu: the module and its version, the one m_obnov compares with the
    ''' update list.
    ''' </summary>
    Private Sub opr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opr.Click
        MsgBox("Расчет подпорной стены" & vbCrLf & "Версия 3.1.1", MsgBoxStyle.Information, "О программе")
    End Sub
End Class
