Friend Class keyhttp
    Inherits System.Windows.Forms.Form
    ' Filled by issue "Update check: wefer, keyhttp and obnov".
End Class
