' Stand-in for Oracle.DataAccess.Client, Oracle's ADO.NET provider: only the members that the
' project calls. The Oracle server is stood in for by PostgreSQL with orafce (stubs/start-db.sh);
' these classes hand on to Npgsql, which takes the same :name parameters.
Imports System.Data.Common
Imports Npgsql

Namespace Oracle.DataAccess.Client

    Public Class OracleConnection

        Friend mcnnNpgsql As NpgsqlConnection

        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(strConnectionString As String)
            ConnectionString = strConnectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If mcnnNpgsql Is Nothing Then Return ConnectionState.Closed
                Return mcnnNpgsql.State
            End Get
        End Property

        ''' <summary>
        ''' Takes Oracle's "Data Source=host:port/service;User Id=..;Password=.." and opens the
        ''' PostgreSQL database named by the service.
        ''' </summary>
        Public Sub Open()
            Dim ora As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim strSource() As String = ora("Data Source").ToString.Split(":"c, "/"c)
            Dim npg As New NpgsqlConnectionStringBuilder With {
                .Host = strSource(0), .Port = CInt(strSource(1)), .Database = strSource(2),
                .Username = ora("User Id").ToString, .Password = ora("Password").ToString}
            mcnnNpgsql = New NpgsqlConnection(npg.ConnectionString)
            mcnnNpgsql.Open()
        End Sub

        Public Sub Close()
            If mcnnNpgsql IsNot Nothing Then mcnnNpgsql.Close()
        End Sub

    End Class

    Public Class OracleCommand

        Public Property CommandText As String
        Public Property Connection As OracleConnection
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(strSQL As String, cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

    End Class

    Public Class OracleParameterCollection

        Friend mlstParameters As New List(Of NpgsqlParameter)

        Public Sub Add(strName As String, objValue As Object)
            mlstParameters.Add(New NpgsqlParameter(strName, objValue))
        End Sub

    End Class

    Public Class OracleDataAdapter

        Private mcmd As OracleCommand

        Public Sub New(cmd As OracleCommand)
            mcmd = cmd
        End Sub

        ''' <summary>
        ''' Adds the rows to dt. Oracle gives unquoted column names back in upper case and
        ''' PostgreSQL in lower case, so the names are turned to upper case first.
        ''' </summary>
        Public Function Fill(dt As DataTable) As Integer
            Dim dtWork As New DataTable
            Using cmd As New NpgsqlCommand(mcmd.CommandText, mcmd.Connection.mcnnNpgsql)
                cmd.Parameters.AddRange(mcmd.Parameters.mlstParameters.ToArray)
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dtWork)
                End Using
                cmd.Parameters.Clear()
            End Using
            For Each col As DataColumn In dtWork.Columns
                col.ColumnName = col.ColumnName.ToUpperInvariant
            Next
            dt.Load(dtWork.CreateDataReader)
            Return dtWork.Rows.Count
        End Function

    End Class

End Namespace
