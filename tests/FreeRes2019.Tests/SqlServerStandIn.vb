Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer, built with the solution) on a free port with a new data
''' folder and the program's schema (res_data.sql), as the README's start command does.
''' </summary>
Public NotInheritable Class SqlServerStandIn
    Inherits StandInProgram

    Public Sub New()
        MyBase.New("SqlServer", "res-test-", Function(port, folder) $"--port {port} --data ""{folder}"" --init res_data=""{Path.Combine(RepositoryRoot(), "FreeRes2019", "src", "res_data.sql")}""")
        WaitForPort(Port, process)
    End Sub

    ''' <summary>The connection string of database res_data on this server.</summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Return $"Data Source=127.0.0.1,{Port};Initial Catalog=res_data;User ID=sa;Password=x;Connect Timeout=30"
        End Get
    End Property

    ''' <summary>A command on res_data, open, whose parameters @p0, @p1, ... take the values in order.</summary>
    Private Function Command(sql As String, values As Object()) As SqlCommand
        Command = New SqlCommand(sql, New SqlConnection(ConnectionString))
        For i = 0 To values.Length - 1
            Command.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Command.Connection.Open()
    End Function

    ''' <summary>Runs the statements on res_data (values: the parameters @p0, @p1, ...).</summary>
    Public Sub Exec(sql As String, ParamArray values As Object())
        Using cmd = Command(sql, values), cn = cmd.Connection
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first column of the first row of a query, as read (Nothing if no row).</summary>
    Public Function Scalar(sql As String, ParamArray values As Object()) As Object
        Using cmd = Command(sql, values), cn = cmd.Connection
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The rows of a query, each as "a|b|c" (invariant culture).</summary>
    Public Function Rows(sql As String, ParamArray values As Object()) As List(Of String)
        Dim result As New List(Of String)
        Using cmd = Command(sql, values), cn = cmd.Connection
            Using r = cmd.ExecuteReader()
                While r.Read()
                    result.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) Convert.ToString(r(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>The rows of a query as "a|b;c|d" ("" if none).</summary>
    Public Function Row(sql As String, ParamArray values As Object()) As String
        Return String.Join(";", Rows(sql, values))
    End Function
End Class
