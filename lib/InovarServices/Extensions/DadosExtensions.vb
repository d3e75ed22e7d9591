Imports System.Runtime.CompilerServices

Namespace Extensions

    ''' <summary>
    ''' Reading values of query rows (NULL gives 0, "" or False, as the callers expect) and writing
    ''' the operation log.
    ''' </summary>
    Friend Module DadosExtensions

        <Extension()>
        Friend Function Inteiro(row As DataRow, coluna As String) As Integer
            ' NULL becomes 0, so a NULL foreign key reads the same as the "none" key that
            ' NuloSeZero writes.
            If row.IsNull(coluna) Then Return 0
            Return Convert.ToInt32(row(coluna))
        End Function

        <Extension()>
        Friend Function Texto(row As DataRow, coluna As String) As String
            If row.IsNull(coluna) Then Return ""
            ' Uses Convert.ToString, so a column that is not text comes back in its string form.
            Return Convert.ToString(row(coluna))
        End Function

        <Extension()>
        Friend Function Booleano(row As DataRow, coluna As String) As Boolean
            ' NULL becomes False.
            If row.IsNull(coluna) Then Return False
            Return Convert.ToBoolean(row(coluna))
        End Function

        <Extension()>
        Friend Function Data(row As DataRow, coluna As String) As Date
            ' NULL becomes Date.MinValue rather than Nothing, because Date is a value type.
            If row.IsNull(coluna) Then Return Date.MinValue
            Return Convert.ToDateTime(row(coluna))
        End Function

        ''' <summary>A key of 0 (or less) means none: stored as NULL.</summary>
        Friend Function NuloSeZero(pk As Integer) As Object
            ' 0 and negative keys both give Nothing, while 7 gives a boxed 7. Callers pass the
            ' result as a query parameter for key columns that accept NULL.
            If pk <= 0 Then Return Nothing
            Return pk
        End Function

        ''' <summary>
        ''' Takes the caller's connection so the log row is written inside the same Db.EmTransacao
        ''' callback as the change it records.
        ''' </summary>
        Friend Sub RegistaOperacao(conn As Npgsql.NpgsqlConnection, utilizador As String, ip As String, operacao As String, tabela As String, registoId As Integer)
            InovarDal.Db.Execute(conn, "INSERT INTO log_operacao (utilizador, ip, operacao, tabela, registo_id) VALUES (@p0, @p1, @p2, @p3, @p4)",
                                 utilizador, ip, operacao, tabela, registoId)
        End Sub

    End Module

End Namespace
