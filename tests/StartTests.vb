Imports wall

Public Class StartTests
    <Fact>
    Public Sub MainWindowOpens()
        UI.Run(Sub()
                   Dim f = wall.My.MyProject.Forms.Form1
                   f.Show()
                   UI.PumpUntil(Function() False, 2)
                   Assert.True(f.Visible)
                   Using bmp As New System.Drawing.Bitmap(f.Width, f.Height)
                       Using g = System.Drawing.Graphics.FromImage(bmp)
                           g.CopyFromScreen(f.Location, System.Drawing.Point.Empty, f.Size)
                       End Using
                       bmp.Save(Path.Combine(Path.GetTempPath(), "form1.png"))
                   End Using
               End Sub)
    End Sub
End Class
