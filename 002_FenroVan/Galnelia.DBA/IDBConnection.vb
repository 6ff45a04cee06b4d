''' <summary>
''' A connection to the database: runs queries and builds one insert or delete at a time, whose
''' values go to the server as parameters.
''' </summary>
Public Interface IDBConnection

    ''' <summary>Runs the query; parametros, when given, holds the values of its @name parameters.</summary>
    Function RetornaTabela(ByVal sql As String, Optional ByVal parametros As IDictionary(Of String, Object) = Nothing) As DataTable

    Sub Inicia_Delete(ByVal tabela As String)
    Sub Inicia_Insert(ByVal tabela As String)
    Sub Insere_Where(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos, Optional ByVal operador As String = "=")
    Sub Insere_Campo(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos)

    ''' <summary>Runs the statement built since the last Inicia_Delete or Inicia_Insert.</summary>
    Sub Atualiza()

    ''' <summary>The database's own literal for the boolean.</summary>
    Function BooleanSQL(ByVal valor As Boolean) As String

End Interface

Public Enum TiposCampos
    INT
    [STRING]
    ''' <summary>Bytes.</summary>
    IMAGE
    Numero
End Enum
