' Stand-in for System.Data.OleDb with the Jet provider, which reads the .mdb files kept by
' JetFile.vb: OleDbDataAdapter(command).Fill(DataSet) runs the command's SELECT with its positional
' parameters and adds the result as table "Table". It is compiled into the program, where it
' takes the place of the framework's classes of the same names. Only the members the program calls
' are here.
Imports Jet

Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection
        Implements IDisposable
        Public ConnectionString As String

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand With {.Connection = Me}
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class OleDbCommand
        Implements IDisposable
        Public CommandText As String
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>The provider binds parameters by position; the name is not used.</summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Friend Class OleDbDataAdapter
        Implements IDisposable
        Public SelectCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Dim path As String = JetFile.DataSource(SelectCommand.Connection.ConnectionString)
            Dim t As DataTable = JetFile.Query(path, SelectCommand.CommandText, SelectCommand.Parameters.Values).ToDataTable("Table")
            dataSet.Tables.Add(t)
            Return t.Rows.Count
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
