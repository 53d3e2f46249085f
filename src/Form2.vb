Friend Class Form2
    Inherits System.Windows.Forms.Form
    ' Filled by issue "Licence, agreement, key entry, proxy, help and folder items".
End Class
