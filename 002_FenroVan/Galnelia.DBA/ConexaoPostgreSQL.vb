Imports Npgsql
Imports NpgsqlTypes

''' <summary>
''' IDBConnection on PostgreSQL. Each query or statement opens its own connection from Npgsql's pool.
''' </summary>
Public Class ConexaoPostgreSQL
    Implements IDBConnection

    Private ReadOnly stringConexao As String
    ''' <summary>
    ''' Set by Iniciar; Atualiza builds an insert only when this holds "insert", and a delete for
    ''' any other value.
    ''' </summary>
    Private comando As String
    Private tabela As String
    ''' <summary>
    ''' Insert values in call order, named c0, c1, … with the column name carried in SourceColumn,
    ''' which Atualiza reads back to list the columns.
    ''' </summary>
    Private ReadOnly campos As New List(Of NpgsqlParameter)
    Private ReadOnly condicoes As New List(Of String)
    ''' <summary>
    ''' Where values named w0, w1, …, kept in the same order as the condition texts in condicoes
    ''' that refer to them.
    ''' </summary>
    Private ReadOnly valoresCondicoes As New List(Of NpgsqlParameter)

    Public Sub New(ByVal stringConexao As String)
        Me.stringConexao = stringConexao
    End Sub

    Public Function RetornaTabela(ByVal sql As String, Optional ByVal parametros As IDictionary(Of String, Object) = Nothing) As DataTable Implements IDBConnection.RetornaTabela
        Dim resultado As New DataTable
        Using conexao As New NpgsqlConnection(stringConexao), cmd As New NpgsqlCommand(sql, conexao)
            If parametros IsNot Nothing Then
                For Each parametro In parametros
                    cmd.Parameters.AddWithValue(parametro.Key, If(parametro.Value, DBNull.Value))
                Next
            End If
            conexao.Open()
            Using leitor = cmd.ExecuteReader()
                resultado.Load(leitor)
            End Using
        End Using
        Return resultado
    End Function

    Public Sub Inicia_Delete(ByVal tabela As String) Implements IDBConnection.Inicia_Delete
        Iniciar("delete", tabela)
    End Sub

    Public Sub Inicia_Insert(ByVal tabela As String) Implements IDBConnection.Inicia_Insert
        Iniciar("insert", tabela)
    End Sub

    ''' <summary>
    ''' Clearing here numbers the parameters from c0 and w0 again and keeps the values of an earlier
    ''' statement out of the next one.
    ''' </summary>
    Private Sub Iniciar(ByVal comando As String, ByVal tabela As String)
        Me.comando = comando
        Me.tabela = tabela
        campos.Clear()
        condicoes.Clear()
        valoresCondicoes.Clear()
    End Sub

    Public Sub Insere_Where(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos, Optional ByVal operador As String = "=") Implements IDBConnection.Insere_Where
        ' Condition texts are later joined with "and"; the first call with ("funcionario_pis",
        ' pis, STRING) adds "funcionario_pis = @w0".
        Dim parametro = CriarParametro("w" & valoresCondicoes.Count, valor, tipo)
        condicoes.Add(campo & " " & operador & " @" & parametro.ParameterName)
        valoresCondicoes.Add(parametro)
    End Sub

    Public Sub Insere_Campo(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos) Implements IDBConnection.Insere_Campo
        Dim parametro = CriarParametro("c" & campos.Count, valor, tipo)
        parametro.SourceColumn = campo
        campos.Add(parametro)
    End Sub

    Private Shared Function CriarParametro(ByVal nome As String, ByVal valor As Object, ByVal tipo As TiposCampos) As NpgsqlParameter
        Dim tipoBanco As NpgsqlDbType
        Select Case tipo
            Case TiposCampos.INT
                tipoBanco = NpgsqlDbType.Integer
            Case TiposCampos.STRING
                tipoBanco = NpgsqlDbType.Text
            Case TiposCampos.IMAGE
                tipoBanco = NpgsqlDbType.Bytea
            ' Numero, and any other value, goes as Numeric; a Nothing value goes as DBNull.
            Case Else
                tipoBanco = NpgsqlDbType.Numeric
        End Select
        Return New NpgsqlParameter(nome, tipoBanco) With {.Value = If(valor, DBNull.Value)}
    End Function

    Public Sub Atualiza() Implements IDBConnection.Atualiza
        Dim sql As String
        If comando = "insert" Then
            ' Two Insere_Campo calls on ultimo_envio_rep give "insert into ultimo_envio_rep
            ' (funcionario_pis, n_identificador) values (@c0, @c1)".
            sql = String.Format("insert into {0} ({1}) values ({2})", tabela,
                                String.Join(", ", campos.Select(Function(p) p.SourceColumn)),
                                String.Join(", ", campos.Select(Function(p) "@" & p.ParameterName)))
        Else
            sql = "delete from " & tabela
        End If
        ' A delete with no Insere_Where calls removes every row of the table.
        If condicoes.Count > 0 Then sql &= " where " & String.Join(" and ", condicoes)

        Using conexao As New NpgsqlConnection(stringConexao), cmd As New NpgsqlCommand(sql, conexao)
            ' The c and w prefixes keep field and condition names apart, so both lists fit in one
            ' command.
            cmd.Parameters.AddRange(campos.Concat(valoresCondicoes).ToArray())
            conexao.Open()
            cmd.ExecuteNonQuery()
            ' A parameter belongs to one command at a time.
            cmd.Parameters.Clear()
        End Using
    End Sub

    Public Function BooleanSQL(ByVal valor As Boolean) As String Implements IDBConnection.BooleanSQL
        ' PostgreSQL's boolean literals, for callers that write the value into SQL text.
        Return If(valor, "true", "false")
    End Function

End Class
