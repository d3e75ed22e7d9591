Imports System.Configuration
Imports Npgsql

''' <summary>
''' The one place that knows where the database is, and small helpers for parameterised SQL.
''' The connection string comes from the INOVAR_DB environment variable when it is set, else from
''' the connection string named "Inovar" in the running program's App.config.
''' Values are passed as @p0, @p1, ... in the order given; Nothing becomes NULL and enums their number.
''' </summary>
Public Module Db

    Public Function ConnectionString() As String
        Dim valor As String = Environment.GetEnvironmentVariable("INOVAR_DB")
        If Not String.IsNullOrWhiteSpace(valor) Then Return valor

        Dim definicao As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("Inovar")
        If definicao Is Nothing OrElse String.IsNullOrWhiteSpace(definicao.ConnectionString) Then
            Throw New ConfigurationErrorsException("Base de dados não configurada: defina INOVAR_DB ou a connection string ""Inovar"" no App.config.")
        End If
        Return definicao.ConnectionString
    End Function

    ''' <summary>An open connection; the caller disposes it.</summary>
    Public Function Connection() As NpgsqlConnection
        Dim conn As New NpgsqlConnection(ConnectionString())
        conn.Open()
        Return conn
    End Function

    Public Function Command(conn As NpgsqlConnection, sql As String, ParamArray valores() As Object) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, conn)
        If valores IsNot Nothing Then
            For i As Integer = 0 To valores.Length - 1
                Dim valor As Object = valores(i)
                If valor Is Nothing Then
                    valor = DBNull.Value
                ElseIf TypeOf valor Is [Enum] Then
                    valor = Convert.ToInt32(valor)
                End If
                cmd.Parameters.AddWithValue("p" & i, valor)
            Next
        End If
        Return cmd
    End Function

    Public Function Query(sql As String, ParamArray valores() As Object) As DataTable
        Using conn = Connection()
            Return Query(conn, sql, valores)
        End Using
    End Function

    Public Function Query(conn As NpgsqlConnection, sql As String, ParamArray valores() As Object) As DataTable
        Using cmd = Command(conn, sql, valores), reader = cmd.ExecuteReader()
            Dim tabela As New DataTable()
            tabela.Load(reader)
            Return tabela
        End Using
    End Function

    ''' <summary>First column of the first row, or Nothing when there is no row or it is NULL.</summary>
    Public Function Scalar(sql As String, ParamArray valores() As Object) As Object
        Using conn = Connection()
            Return Scalar(conn, sql, valores)
        End Using
    End Function

    Public Function Scalar(conn As NpgsqlConnection, sql As String, ParamArray valores() As Object) As Object
        Using cmd = Command(conn, sql, valores)
            Dim valor As Object = cmd.ExecuteScalar()
            If valor Is DBNull.Value Then Return Nothing
            Return valor
        End Using
    End Function

    Public Function Execute(sql As String, ParamArray valores() As Object) As Integer
        Using conn = Connection()
            Return Execute(conn, sql, valores)
        End Using
    End Function

    Public Function Execute(conn As NpgsqlConnection, sql As String, ParamArray valores() As Object) As Integer
        Using cmd = Command(conn, sql, valores)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Runs the work on one connection inside a transaction, committed when it returns.</summary>
    Public Sub EmTransacao(trabalho As Action(Of NpgsqlConnection))
        Using conn = Connection(), tx = conn.BeginTransaction()
            trabalho(conn)
            tx.Commit()
        End Using
    End Sub

End Module
