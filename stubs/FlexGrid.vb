' Stand-in for the ActiveX grid MSFlexGrid (AxMSFlexGridLib.AxMSFlexGrid), which is not to be had
' under Mono: a grid the user can type into, with the members the program uses (Rows, Row, Col, Text
' of the current cell).
Namespace Global.AxMSFlexGridLib

    Public Class AxMSFlexGrid
        Inherits System.Windows.Forms.DataGridView
        Private iRow, iCol As Integer

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            RowHeadersVisible = False
        End Sub

        ''' <summary>The number of rows, row 0 the header row.</summary>
        Public Shadows Property Rows() As Integer
            Get
                Return MyBase.Rows.Count
            End Get
            Set(ByVal value As Integer)
                Do While MyBase.Rows.Count > value
                    MyBase.Rows.RemoveAt(MyBase.Rows.Count - 1)
                Loop
                If value > MyBase.Rows.Count Then MyBase.Rows.Add(value - MyBase.Rows.Count)
            End Set
        End Property

        Public Property Row() As Integer
            Get
                Return iRow
            End Get
            Set(ByVal value As Integer)
                iRow = value
            End Set
        End Property

        Public Property Col() As Integer
            Get
                Return iCol
            End Get
            Set(ByVal value As Integer)
                iCol = value
            End Set
        End Property

        ''' <summary>The text of the cell at Row, Col.</summary>
        Public Overrides Property Text() As String
            Get
                Dim v = MyBase.Rows(iRow).Cells(iCol).Value
                Return If(v Is Nothing OrElse v Is DBNull.Value, "", v.ToString())
            End Get
            Set(ByVal value As String)
                MyBase.Rows(iRow).Cells(iCol).Value = value
            End Set
        End Property
    End Class

End Namespace
