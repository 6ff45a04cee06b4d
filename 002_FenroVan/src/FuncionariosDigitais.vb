' Stores employees' fingerprint templates in the database and passes them to a biometrics
' integration COM object. The constructor must create the Ponto4 principal object first, because
' InstanciarClasseIntegracao sets that object's application path and initialises it. SalvaDigital
' matches each row to an employee by PIS number, replaces that employee's template with the same
' code prefix, and sends it to integration. Cancelar stops the loop after the current row.
Imports Galnelia.DBA
Imports Galnelia.WatchComm

Public Class FuncionariosDigitais

    Private cancelado As Boolean
    Private integracao As Object
    Private ponto4 As Object

    Public Sub New()
        ponto4 = CreateObject("Ponto4DLL.clsP4_PRINCIPAL")
        integracao = InstanciarClasseIntegracao()
    End Sub

    Public Sub Cancelar()
        cancelado = True
    End Sub

    Public Sub SalvaDigital(ByRef lista As DataTable)

        Dim bd As New BancoDeDados
        Dim conn As IDBConnection = bd.RetornarConexao
        Dim idFuncionario As Integer = 0

        ' Cleared here and again after the loop, so a Cancelar left over from an earlier run does
        ' not stop this one.
        cancelado = False

        For Each row As DataRow In lista.Rows

            Dim tabela As DataTable = conn.RetornaTabela("select id from funcionarios where n_pis = '" & row("Nº PIS/PASEP").ToString.Replace("'", "''") & "'", Nothing)
            If tabela.Rows.Count > 0 Then
                idFuncionario = CType(tabela.Rows(0)("id"), Integer)

                ' Deletes only stored templates whose code starts with the same first two
                ' characters as the row's code. For example, code "AB123" removes rows matching
                ' "AB%". The row's code needs at least two characters.
                conn.Inicia_Delete("funcionarios_digitais")
                conn.Insere_Where("funcionario_id", idFuncionario, TiposCampos.INT, "=")
                conn.Insere_Where("template_codigo", row("template_codigo").ToString.Substring(0, 2) & "%", TiposCampos.STRING, "like")
                conn.Atualiza()

                conn.Inicia_Insert("funcionarios_digitais")
                conn.Insere_Campo("funcionario_id", idFuncionario, TiposCampos.INT)
                Dim primeiroTemplate As Byte() = Text.Encoding.ASCII.GetBytes(row("template").ToString)
                conn.Insere_Campo("template", primeiroTemplate, TiposCampos.IMAGE)
                conn.Insere_Campo("dedo", DBNull.Value, TiposCampos.INT)
                conn.Insere_Campo("template_codigo", row("template_codigo").ToString, TiposCampos.STRING)
                conn.Atualiza()

                'Envia biometria para o Sistema de Integração
                integracao.EnviarBiometriasIntegracao(idFuncionario, String.Empty, False)

                ' Cancellation is checked only after a matched row. Rows with no matching employee
                ' are passed over without checking it.
                If cancelado Then Exit For

                Application.DoEvents()
            End If

        Next

        cancelado = False

    End Sub

    ''' <summary>A connection to the database that SalvaDigital writes to.</summary>
    Public Function RetornaConexao() As IDBConnection
        Return New BancoDeDados().RetornarConexao
    End Function

    Public Sub ApagarBiometriasIntegracao(ByVal funcionarioId As Integer)
        Call integracao.EnviarBiometriasIntegracao(funcionarioId, String.Empty, True)
    End Sub

    Public Function InstanciarClasseIntegracao() As Object

        Dim integracao As Object = CreateObject("Ponto4DLL.clsINTEGRACAO_BIOMETRIAS")

        ' Only a path ending in a backslash gives a value. "C:\App\Bin\" trims to "C:\App\Bin",
        ' whose last backslash at index 6 gives "C:\App\". Any other path leaves this empty.
        Dim caminhoPonto4 As String = String.Empty
        If Sessao.CaminhoAplicacao.EndsWith("\") Then
            caminhoPonto4 = Sessao.CaminhoAplicacao.Substring(0, Sessao.CaminhoAplicacao.Length - 1)
            caminhoPonto4 = Sessao.CaminhoAplicacao.Substring(0, caminhoPonto4.LastIndexOf("\") + 1)
        End If

        ponto4.CaminhoAplicacao = caminhoPonto4
        ponto4.Inicializar()

        Return integracao

    End Function

End Class
