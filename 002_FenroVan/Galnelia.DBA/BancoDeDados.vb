Imports System.Configuration

''' <summary>
''' The program's database, reached with the connection string named "BancoDeDados" in the
''' running program's config file.
''' </summary>
Public Class BancoDeDados

    Private ReadOnly stringConexao As String

    Public Sub New()
        stringConexao = ConfigurationManager.ConnectionStrings("BancoDeDados").ConnectionString
    End Sub

    Public Function RetornarConexao() As IDBConnection
        Return New ConexaoPostgreSQL(stringConexao)
    End Function

    Public Function RetornarTabela(ByVal sql As String) As DataTable
        Return RetornarConexao().RetornaTabela(sql)
    End Function

End Class
