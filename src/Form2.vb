''' <summary>
''' A window of the program's start that Timer12 closes before it ends a second copy; the code
''' asks nothing else of it.
''' </summary>
Friend Class Form2
    Inherits System.Windows.Forms.Form
End Class
