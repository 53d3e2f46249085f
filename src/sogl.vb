' Shows the agreement and records acceptance in a file under Module1.stempdir_ named by the
' processor ID, holding the text and a sum keyed on that ID, a fixed string and the directory.
' Accepting keeps a file whose sum matches and rewrites any other; declining deletes the file and
' closes Form1.
Imports System.Management

Public Class sogl
    ''' <summary>
    ''' Returns the trimmed ID of the last processor WMI lists, or an empty string if it lists none.
    ''' </summary>
    Public Function GetProcessorID() As String
        Dim toReturn As String = String.Empty
        Dim searcher As New ManagementObjectSearcher(New SelectQuery("Win32_processor"))
        For Each oReturn As ManagementObject In searcher.[Get]()
            toReturn = oReturn("processorId").ToString()
        Next

        toReturn = Trim(toReturn)
        Return toReturn
    End Function
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim tstr_ As String

        tstr_ = GetProcessorID()

        MsgBox("Для работы с программой необходимо принять соглашение.", MsgBoxStyle.Information, "Соглашение")
        ' A missing file makes Kill fail; the handler resumes at the next line, so closing still
        ' happens.
        On Error GoTo M_9

        Kill(Module1.stempdir_ & tstr_ & ".txt")

        b_sogla = False

        ' The menu left Form1 disabled, and a disabled form ignores Close() under Mono.
        Form1.Enabled = True
        Form1.Close()

        Me.Close()
        Exit Sub
M_9:
        Resume Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dw_ As Integer
        Dim i As Integer
        Dim tstr_ As String
        Dim key_ As String
        Dim stmp1 As String
        Dim stmp2 As String
        Dim lenr_ As Integer
        Dim dw_sum As Integer

        tstr_ = GetProcessorID()  'номер проц
        key_ = tstr_ + "WL_3.1.1" + Module1.stempdir_

        stmp1 = ""  'номер на проце
        stmp2 = ""  'сумма ascii

        On Error GoTo M_5
        ' A missing file jumps to M_5, which resumes at M_1 to write a fresh one; later read
        ' errors go through M_6, which closes the file first.
        lenr_ = FileLen(Module1.stempdir_ + tstr_ + ".txt")
        On Error GoTo M_6
        FileOpen(1, Module1.stempdir_ & tstr_ & ".txt", OpenMode.Input)
        Input(1, stmp1)
        Input(1, stmp2)
        i = 1
        For dw_ = 1 To Len(stmp1)
            If i > Len(key_) Then i = 1
            ' Each pass adds the code of the first text character and the next key character,
            ' cycling the key; text "ab" with key "xyz" gives 97+120+97+121 = 435.
            dw_sum = dw_sum + Asc(Mid(stmp1, 1, 1)) + Asc(Mid(key_, i, 1))
            i = i + 1
        Next dw_
        FileClose(1)
        ' Val reads only the leading number, so a line like "435 - [Код регистрации]" compares as
        ' 435.
        If dw_sum = Val(stmp2) Then GoTo M_3
M_1:
        On Error GoTo M_2
        FileOpen(1, Module1.stempdir_ + tstr_ + ".txt", OpenMode.Output)
        On Error GoTo M_4
        stmp1 = TextBox1.Text & vbCrLf & vbCrLf & "Соглашение принято " & Now.ToString
        WriteLine(1, stmp1)
        dw_sum = 0
        i = 1
        For dw_ = 1 To Len(stmp1)
            If i > Len(key_) Then i = 1
            dw_sum = dw_sum + Asc(Mid(stmp1, 1, 1)) + Asc(Mid(key_, i, 1))
            i = i + 1
        Next dw_
        WriteLine(1, Format((dw_sum), "0") + " - [Код регистрации]")
M_7:
        FileClose(1)
M_3:
        On Error GoTo 0
        Form1.Enabled = True
        Me.Close()
        Exit Sub
M_5:
        Resume M_1
M_2:
        MsgBox("Ошибка регистрации файла.", MsgBoxStyle.Critical, "Соглашение")
        Form1.Close()
        GoTo M_3
M_4:
        MsgBox("Ошибка записи файла.", MsgBoxStyle.Critical, "Соглашение")
        Form1.Close()
        GoTo M_7
M_6:
        FileClose(1)
        GoTo M_1

    End Sub

    Private Sub sogl_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub
End Class
