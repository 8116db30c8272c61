Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer, built with the solution) on a free port with a new data
''' folder and the program's schema (res_data.sql), as the README's start command does.
''' </summary>
Public NotInheritable Class SqlServerStandIn
    Inherits StandInProgram

    Public Sub New()
        MyBase.New("SqlServer", "res-test-", Function(port, folder) $"--port {port} --data ""{folder}"" --init res_data=""{Path.Combine(RepositoryRoot(), "002_FreeRes2019", "src", "res_data.sql")}""")
        WaitForPort(Port, process)
    End Sub

    ''' <summary>The connection string of database res_data on this server.</summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Return $"Data Source=127.0.0.1,{Port};Initial Catalog=res_data;User ID=sa;Password=x;Connect Timeout=30"
        End Get
    End Property

    ''' <summary>Runs the statements on res_data.</summary>
    Public Sub Exec(sql As String)
        Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand(sql, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first column of the first row of a query, as read (Nothing if no row).</summary>
    Public Function Scalar(sql As String) As Object
        Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand(sql, cn)
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The rows of a query, each as "a|b|c" (invariant culture).</summary>
    Public Function Rows(sql As String) As List(Of String)
        Dim result As New List(Of String)
        Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand(sql, cn)
            cn.Open()
            Using r = cmd.ExecuteReader()
                While r.Read()
                    result.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) Convert.ToString(r(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>The rows of a query as "a|b;c|d" ("" if none).</summary>
    Public Function Row(sql As String) As String
        Return String.Join(";", Rows(sql))
    End Function
End Class
