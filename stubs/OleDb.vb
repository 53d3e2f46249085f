' Stand-in for the Jet OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0), which Mono
' does not implement. Only what grunt's catalogue (Button6_Click) calls: a connection naming the
' catalogue file, a command holding the SQL, and an adapter that fills a DataTable by running that
' SQL as it stands ("SELECT * FROM <table>" or "SELECT [col], ... FROM <table> ORDER BY <col>").
' The catalogue file is plain text: "[table]" opens a table, the next line holds the column names,
' every further line one row; fields are separated by tabs and a blank line ends the table.
' Compiled from source, these types take the place of System.Data's own.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly file As String
        Friend Tables As Dictionary(Of String, DataTable)

        ''' <summary>Keeps the "Data Source" of the connection string; "\" is read as the folder separator.</summary>
        Public Sub New(ByVal connectionString As String)
            For Each part In connectionString.Split(";"c)
                Dim kv = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim().ToLower() = "data source" Then file = kv(1).Trim().Replace("\"c, Path.DirectorySeparatorChar)
            Next
        End Sub

        ''' <summary>Reads every table of the catalogue file; a missing file fails here, as with Jet.</summary>
        Public Sub Open()
            Tables = New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)
            Dim t As DataTable = Nothing
            For Each line In IO.File.ReadAllLines(file)
                If line.Trim() = "" Then
                    t = Nothing
                ElseIf t Is Nothing AndAlso line.StartsWith("[") Then
                    t = New DataTable(line.Trim().Trim("["c, "]"c))
                    Tables(t.TableName) = t
                ElseIf t IsNot Nothing AndAlso t.Columns.Count = 0 Then
                    For Each c In line.Split(ControlChars.Tab) : t.Columns.Add(c) : Next
                ElseIf t IsNot Nothing Then
                    t.Rows.Add(line.Split(ControlChars.Tab))
                End If
            Next
        End Sub

        Public Sub Close()
            Tables = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sql As String
        Friend ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Sql = cmdText
            Me.Connection = connection
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly command As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            command = selectCommand
        End Sub

        ''' <summary>Runs the command's SELECT over the open connection and appends the rows to dt.</summary>
        Public Function Fill(ByVal dt As DataTable) As Integer
            Dim name = "\[[^\]]+\]|[^\s,\[\]]+"
            Dim m = Regex.Match(command.Sql, "^\s*select\s+(?<cols>.+?)\s+from\s+(?<table>" & name & ")(\s+order\s+by\s+(?<order>" & name & "))?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New InvalidOperationException("Syntax error in query expression '" & command.Sql & "'.")
            Dim src As DataTable = Nothing
            If Not command.Connection.Tables.TryGetValue(Unbracket(m.Groups("table").Value), src) Then
                Throw New InvalidOperationException("The Microsoft Jet database engine cannot find the input table or query '" & Unbracket(m.Groups("table").Value) & "'.")
            End If
            Dim cols As New List(Of DataColumn)
            For Each c As Match In Regex.Matches(m.Groups("cols").Value, name)
                If c.Value = "*" Then
                    cols.AddRange(src.Columns.Cast(Of DataColumn))
                Else
                    cols.Add(Find(src, c.Value))
                End If
            Next
            Dim rows = src.Rows.Cast(Of DataRow)()
            If m.Groups("order").Success Then
                Dim o = Find(src, m.Groups("order").Value)
                rows = rows.OrderBy(Function(r) Val(r(o)))
            End If
            For Each c In cols
                If Not dt.Columns.Contains(c.ColumnName) Then dt.Columns.Add(c.ColumnName)
            Next
            For Each r In rows
                dt.Rows.Add(cols.Select(Function(c) r(c)).ToArray())
            Next
            Return src.Rows.Count
        End Function

        Private Shared Function Unbracket(ByVal s As String) As String
            Return s.Trim("["c, "]"c)
        End Function

        Private Shared Function Find(ByVal t As DataTable, ByVal s As String) As DataColumn
            If Not t.Columns.Contains(Unbracket(s)) Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            Return t.Columns(Unbracket(s))
        End Function
    End Class

End Namespace
