''' <summary>
''' Like Form2: Timer12 closes it before it ends a second copy; the code asks nothing else of it.
''' </summary>
Friend Class Form12
    Inherits System.Windows.Forms.Form
End Class
