Imports wall

Public Class StartTests
    <Fact>
    Public Sub MainWindowOpens()
        UI.Run(Sub()
                   Dim f = wall.My.MyProject.Forms.Form1
                   f.Show()
                   UI.PumpUntil(Function() False, 0.5)
                   Assert.True(f.Visible)
               End Sub)
    End Sub
End Class
