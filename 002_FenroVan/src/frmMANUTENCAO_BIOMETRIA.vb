' Keeps fingerprint templates in step between the local database and a time clock, with one grid
' for each side. The database grid is filtered by a template-code prefix chosen from the biometric
' type and the clock model. The clock grid holds the clock's listed templates, joined to employees
' by PIS. Listing, deleting on the clock and sending each run on a Task, against either the online
' service channel or the local communication object depending on Sessao.ReportarEventosOnline,
' while the UI thread keeps pumping events. Receiving and local deletion write the database
' directly. HabilitarBotoes brackets every operation: disabling shows the communicating panel,
' which also blocks closing, and enabling clears the cancel flag that the cancel button sets.
Imports System.ServiceModel
Imports Galnelia.DBA
Imports Galnelia.WatchComm
Imports Galnelia.WatchComm.Comunicacao

Public Class frmMANUTENCAO_BIOMETRIA

    ''' <summary>
    ''' Supplies the connection for the database grid, saves received templates and deletes
    ''' integration biometrics. The cancel button also calls its Cancelar.
    ''' </summary>
    Dim m_funcionariosDigitais As New FuncionariosDigitais
    ''' <summary>
    ''' Set by the cancel button and read by the receive and local-delete loops. Only
    ''' HabilitarBotoes(True) clears it, so each new operation starts uncancelled.
    ''' </summary>
    Dim cancelou As Boolean
    ''' <summary>
    ''' How many templates the clock held at the last list, those the grid leaves out included.
    ''' </summary>
    Dim digitaisNoEquipamento As Integer

    ''' <summary>
    ''' Declared WithEvents so AtualizarStatusComunicacao can handle its status event. It is built
    ''' in Load from the configured IP.
    ''' </summary>
    Private WithEvents m_comunicacao As Galnelia.WatchComm.Comunicacao
    ''' <summary>
    ''' Built first in Load. It supplies the IP, clock model, biometric type and message boxes used
    ''' throughout the form.
    ''' </summary>
    Private m_geral As Galnelia.WatchComm.Geral

    ''' <summary>
    ''' The panel is visible from HabilitarBotoes(False) until HabilitarBotoes(True), so the form
    ''' cannot close while a worker or a row loop still uses its controls and fields.
    ''' </summary>
    Private Sub frmMANUTENCAO_BIOMETRIA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If pnlCOMUNICANDO.Visible Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Order matters: m_geral must exist before the IP can be read, and m_comunicacao needs that
    ''' IP. A missing configuration file ends the process with End. The clock grid stays empty until
    ''' the user lists.
    ''' </summary>
    Private Sub frmMANUTENCAO_BIOMETRIA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ip As String = String.Empty
        Dim porta As String = String.Empty
        m_geral = New Geral(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao)
        Sessao.CentralizaObjeto(pnlCOMUNICANDO, Me)
        If Not m_geral.ObterIp(ip) Then
            m_geral.Mensagem("Arquivo de configurações não encontrado", MsgBoxStyle.Critical)
            End
        End If

        m_comunicacao = New Galnelia.WatchComm.Comunicacao(Sessao.NumeroEquipamento, Sessao.CaminhoAplicacao, ip)
        m_geral.ObterVersaoFirmware(0)

        Dim tipoEquip = m_geral.ObterModeloEquipamento()
        ' Clocks reported as padron are refused outright. Exit Sub keeps AtualizaGridSistema from
        ' running after Application.Exit has been requested.
        If tipoEquip = org.cesar.dmplight.watchComm.api.WatchProtocolType.padron Then
            m_geral.Mensagem("Função não suportada para este equipamento", MsgBoxStyle.Critical)
            Application.Exit()
            Exit Sub
        End If

        AtualizaGridSistema()
    End Sub

    Private Sub btnLISTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLISTAR.Click
        AtualizaListaDigitaisEquipamento()
    End Sub

    ''' <summary>
    ''' The same lista object is handed to whichever call runs and then passed to
    ''' PreencheTabelaEquipamento. On any error the grid and digitaisNoEquipamento keep their
    ''' previous values.
    ''' </summary>
    Private Sub AtualizaListaDigitaisEquipamento()
        Dim lista As New List(Of Biometria)
        Dim retorno As New Galnelia.WatchComm.Comunicacao.RetornoComunicacao

        lblINFO.Text = "Listando biometrias"

        HabilitarBotoes(False)
        Try
            Dim processoListar As Threading.Tasks.Task
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                ' The worker only assigns retorno. It is read after the loop, once the worker has
                ' ended. The Catch blocks below handle exceptions raised on this thread, such as
                ' from CriarCanalComunicacaoOnline, and the worker's, thrown again after the loop.
                processoListar = New Threading.Tasks.Task(Sub()
                                                              retorno = Utils.ServicoOnline.ListarBiometriasMadisDimep(Sessao.NumeroEquipamento, lista)
                                                          End Sub)
            Else
                processoListar = New Threading.Tasks.Task(Sub()
                                                              retorno = m_comunicacao.ListarBiometrias(lista)
                                                          End Sub)
            End If

            processoListar.Start()
            ' The UI thread polls here instead of calling Wait. DoEvents lets the cancel button be
            ' clicked, and lets the Me.Invoke in AtualizarStatusComunicacao complete while the
            ' worker waits on it.
            While Not processoListar.IsCompleted
                System.Threading.Thread.Sleep(50)
                Application.DoEvents()
            End While
            ' GetAwaiter().GetResult() rethrows the worker's own exception rather than an
            ' AggregateException, so the EndpointNotFoundException Catch below can match it.
            processoListar.GetAwaiter().GetResult()

        Catch ex1 As EndpointNotFoundException
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"

        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro ao listar digitais do equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)

        Finally
            ' Runs even when CriarCanalComunicacaoOnline itself threw, so the close is attempted
            ' whenever online mode is on.
            If Sessao.ReportarEventosOnline Then Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
        End Try

        ' Re-enabling before the message box and the grid fill also resets cancelou and hides the
        ' panel, which lets the form close again.
        HabilitarBotoes(True)

        If retorno.Erro Then
            MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)
            Exit Sub
        End If

        PreencheTabelaEquipamento(lista)

    End Sub

    ''' <summary>
    ''' Deletes selected templates from the clock by code, or clears the clock entirely. In both
    ''' cases it re-lists the clock afterwards so the grid and digitaisNoEquipamento reflect the
    ''' clock's new contents.
    ''' </summary>
    Private Sub btnAPAGAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_EQUIP.Click
        Dim listaDeCodigos As New List(Of String)

        Dim retorno As New RetornoComunicacao

        ' Returns before disabling anything when no listed template is selected.
        If dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        lblINFO.Text = "Apagando biometrias"

        HabilitarBotoes(False)
        Try
            Dim processoApagar As Threading.Tasks.Task

            ' The grid lists only templates whose PIS matches an employee, so the delete-all
            ' branch runs only when every template the clock held at the last list is selected.
            If dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count <> digitaisNoEquipamento Then
                'Não apaga todas
                For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.SelectedRows
                    ' The code comes from the hidden template_codigo column filled by
                    ' PreencheTabelaEquipamento.
                    listaDeCodigos.Add(linha.Cells("template_codigo").Value.ToString)
                Next

                If Sessao.ReportarEventosOnline Then
                    Utils.CriarCanalComunicacaoOnline()
                    processoApagar = New Threading.Tasks.Task(Sub()
                                                                  retorno = Utils.ServicoOnline.ApagarDigitaisMadisDimep(Sessao.NumeroEquipamento, listaDeCodigos)
                                                              End Sub)
                Else
                    processoApagar = New Threading.Tasks.Task(Sub()
                                                                  retorno = m_comunicacao.ApagarDigitais(listaDeCodigos)
                                                              End Sub)
                End If
            Else
                'Apaga todas
                If Sessao.ReportarEventosOnline Then
                    Utils.CriarCanalComunicacaoOnline()
                    processoApagar = New Threading.Tasks.Task(Sub()
                                                                  retorno = Utils.ServicoOnline.ApagarDigitaisMadisDimep(Sessao.NumeroEquipamento)
                                                              End Sub)
                Else
                    processoApagar = New Threading.Tasks.Task(Sub()
                                                                  retorno = m_comunicacao.ApagarDigitais()
                                                              End Sub)
                End If
            End If

            processoApagar.Start()
            While Not processoApagar.IsCompleted
                System.Threading.Thread.Sleep(50)
                Application.DoEvents()
            End While
            processoApagar.GetAwaiter().GetResult()

        Catch ex1 As EndpointNotFoundException
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"

        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro ao apagar digitais do equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)

        Finally
            If Sessao.ReportarEventosOnline Then Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
        End Try

        HabilitarBotoes(True)

        If retorno.Erro Then
            MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Re-listing only after success keeps digitaisNoEquipamento matched to what the clock now
        ' holds, which the next delete-all test relies on.
        AtualizaListaDigitaisEquipamento()
    End Sub

    ''' <summary>
    ''' Uses no worker Task. Selected clock rows are copied into a table and saved locally. Rows
    ''' with an empty Nome are collected by PIS and reported instead of saved.
    ''' </summary>
    Private Sub btnRECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER.Click
        If dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        lblINFO.Text = "Recebendo biometrias"

        HabilitarBotoes(False)
        ' Pumps messages once so the disabled buttons, the panel and the label repaint before the
        ' loop starts.
        Application.DoEvents()

        Dim listaBiometriasRecebidas As New DataTable
        Dim listaFuncionariosNaoCadastrados As New List(Of String)
        Dim interrompido As Boolean = False

        ' The column names repeat the clock grid's column names for PIS, code and template.
        listaBiometriasRecebidas.Columns.Add("Nº PIS/PASEP", GetType(String))
        listaBiometriasRecebidas.Columns.Add("template_codigo", GetType(String))
        listaBiometriasRecebidas.Columns.Add("template", GetType(String))

        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.SelectedRows

            Dim nomeFuncionario As String = linha.Cells("Nome").Value.ToString

            If String.IsNullOrEmpty(nomeFuncionario) Then
                listaFuncionariosNaoCadastrados.Add(linha.Cells("Nº PIS/PASEP").Value.ToString)
            Else

                listaBiometriasRecebidas.Rows.Add(New Object() {linha.Cells("Nº PIS/PASEP").Value.ToString,
                                                   linha.Cells("template_codigo").Value.ToString,
                                                   linha.Cells("template").Value.ToString})

                ' Cancel is checked only after a named row has been added. Once it is seen,
                ' interrompido skips SalvaDigital, so nothing at all is saved from this batch.
                If cancelou Then
                    interrompido = True
                    Exit For
                End If
                Application.DoEvents()
            End If
        Next

        ' The buttons come back even when saving or the refresh throws.
        Try
            If Not interrompido Then
                m_funcionariosDigitais.SalvaDigital(listaBiometriasRecebidas)

                ' cancelou is read again after saving. If it became True by then, the
                ' unregistered-PIS list is suppressed and only the cancel message is shown.
                If listaFuncionariosNaoCadastrados.Count > 0 And Not cancelou Then
                    MostrarMensagemFuncionariosNaoCadastrados(listaFuncionariosNaoCadastrados)
                End If

                ' Refreshes the database grid so the newly received templates appear there.
                Me.AtualizaGridSistema()
            End If

            If cancelou Then
                MsgBox("Processo cancelado", MsgBoxStyle.Exclamation)
            End If
        Finally
            HabilitarBotoes(True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one message that lists the PIS numbers whose employee was not found and states that
    ''' their templates were not received.
    ''' </summary>
    Private Sub MostrarMensagemFuncionariosNaoCadastrados(listaFuncionariosNaoCadastrados As List(Of String))

        Dim texto As New System.Text.StringBuilder
        ' The same suffix fills every {0}. With a count of 1 the text stays singular; with 3 every
        ' word gets "s".
        texto.AppendFormat("Não foi possível encontrar no banco de dados o{0} funcionário{0} cadastrado{0} com o{0} seguinte{0} Nº PIS/PASEP:",
                           If(listaFuncionariosNaoCadastrados.Count = 1, "", "s"))
        texto.AppendLine()
        texto.AppendLine()

        For index As Integer = 0 To listaFuncionariosNaoCadastrados.Count - 1

            ' At most 10 PIS numbers are printed. With 12 entries, indices 0–9 are listed, then
            ' "Entre outros..." replaces the remaining two.
            If index >= 10 Then
                texto.AppendLine("Entre outros...")
                Exit For
            End If

            texto.AppendLine(listaFuncionariosNaoCadastrados(index))

        Next

        texto.AppendLine()
        texto.AppendLine("Portanto, suas biometrias não foram recebidas.")

        MsgBox(texto.ToString, MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' Sends the selected database templates to the clock, then re-lists the clock on success so
    ''' the clock grid shows the result.
    ''' </summary>
    Private Sub btnENVIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click
        Dim retorno As New Galnelia.WatchComm.Comunicacao.RetornoComunicacao
        Dim listaBiometrias As New List(Of Biometria)

        lblINFO.Text = "Enviando biometrias"

        HabilitarBotoes(False)

        Try
            For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows
                Dim bio = New Biometria

                ' Both values come from hidden columns that AtualizaGridSistema prepares. The
                ' template is the ASCII string decoded from the stored bytes.
                bio.TemplateCodigo = linha.Cells("template_codigo").Value.ToString
                bio.Template = linha.Cells("template").Value.ToString

                listaBiometrias.Add(bio)
            Next

            Dim processoEnviar As Threading.Tasks.Task
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                processoEnviar = New Threading.Tasks.Task(Sub()
                                                              retorno = Utils.ServicoOnline.EnviarDigitaisMadisDimep(Sessao.NumeroEquipamento, listaBiometrias)
                                                          End Sub)
            Else
                processoEnviar = New Threading.Tasks.Task(Sub()
                                                              retorno = m_comunicacao.EnviarDigitais(listaBiometrias)
                                                          End Sub)
            End If

            processoEnviar.Start()
            While Not processoEnviar.IsCompleted
                ' Polls every 100 ms here, against 50 ms in the list and delete operations. The
                ' DoEvents reasoning is the same.
                System.Threading.Thread.Sleep(100)
                Application.DoEvents()
            End While
            processoEnviar.GetAwaiter().GetResult()

        Catch ex1 As EndpointNotFoundException
            retorno.Erro = True
            retorno.MensagemErro = "Não foi possível conectar com o servidor online"

        Catch ex As Exception
            retorno.Erro = True
            retorno.MensagemErro = "Houve um erro ao enviar digitais para o equipamento"
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)

        Finally
            If Sessao.ReportarEventosOnline Then Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
        End Try

        HabilitarBotoes(True)

        If retorno.Erro Then
            MsgBox(retorno.MensagemErro, MsgBoxStyle.Critical)
            Exit Sub
        End If

        AtualizaListaDigitaisEquipamento()

    End Sub

    Private Sub btnMARCAR_LOCAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR_LOCAL.Click
        ' These four selection buttons only change row selection. The action buttons act on
        ' SelectedRows, so they decide what each operation covers.
        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linha.Selected = True
        Next
    End Sub

    Private Sub btnDESMARCAR_LOCAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_LOCAL.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linha.Selected = False
        Next
    End Sub

    Private Sub btnDESMARCAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_EQUIP.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linha.Selected = False
        Next
    End Sub

    Private Sub btnMARCAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR_EQUIP.Click
        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linha.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Fills the database grid with visible employees' templates whose code starts with the prefix
    ''' for the current biometric type and clock model, ordered by name.
    ''' </summary>
    Private Sub AtualizaGridSistema()
        Dim sql As String
        Dim conn = m_funcionariosDigitais.RetornaConexao
        Dim prefixoTemplate As String = String.Empty

        ' Example: Suprema gives "SP", so the filter becomes LIKE 'SP%'. A Mid sensor on a madis
        ' clock gives "MP". Any type not listed leaves the prefix empty, and LIKE '%' then admits
        ' every template code.
        Select Case m_geral.ObterTipoBiometria()
            Case Utils.TipoBiometria.BiometriaSagem
                prefixoTemplate = "SG"

            Case Utils.TipoBiometria.BiometriaSuprema
                prefixoTemplate = "SP"

            Case Utils.TipoBiometria.BiometriaMid
                Select Case m_geral.ObterModeloEquipamento()
                    Case org.cesar.dmplight.watchComm.api.WatchProtocolType.padron
                        prefixoTemplate = "PP"

                    Case org.cesar.dmplight.watchComm.api.WatchProtocolType.madis
                        prefixoTemplate = "MP"

                    Case Else
                        prefixoTemplate = "MD"

                End Select
        End Select

        sql = "SELECT fd.funcionario_id, f.n_pis, fd.template_codigo, fd.template as temp, f.nome 
                             FROM funcionarios_digitais fd INNER JOIN funcionarios f ON f.id = fd.funcionario_id 
                             WHERE fd.template_codigo LIKE '{0}%' AND f.invisivel = {1} ORDER BY f.nome"

        ' BooleanSQL(False) formats the false literal for the connection's database, so only
        ' employees not marked invisible are returned.
        sql = String.Format(sql, prefixoTemplate, conn.BooleanSQL(False))
        Dim tabela As DataTable = conn.RetornaTabela(sql)

        ' The stored bytes arrive under the alias "temp" so that this new string column can take
        ' the name "template". "temp" is then removed, leaving only the decoded text.
        tabela.Columns.Add("template", GetType(String))

        For Each linha In tabela.Rows

            Dim bytesTemplate() As Byte = linha("temp")
            linha("template") = System.Text.Encoding.ASCII.GetString(bytesTemplate)

        Next

        tabela.Columns.Remove("temp")
        dgvDIGITAIS_SISTEMA.DataSource = tabela

        ' Hidden columns still hold the data that btnENVIAR and btnAPAGAR_LOCAL read from the
        ' selected rows.
        dgvDIGITAIS_SISTEMA.Columns("template").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("template_codigo").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("funcionario_id").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("n_pis").HeaderText = "Nº PIS/PASEP"
        dgvDIGITAIS_SISTEMA.Columns("n_pis").Width = 120
        dgvDIGITAIS_SISTEMA.Columns("nome").HeaderText = "Nome"

        lblT_LOCAL.Text = tabela.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Runs one name lookup per listed template, keyed by PIS, and keeps only templates whose PIS
    ''' is found. A Nothing PIS is looked up as an empty string, and single quotes are doubled
    ''' before the value goes into the SQL text.
    ''' </summary>
    Private Sub PreencheTabelaEquipamento(ByVal listaBiometrias As List(Of Biometria))
        Dim banco As New BancoDeDados()
        Dim row As DataRow
        Dim table As New DataTable

        table.Columns.Add("Nome", GetType(String))
        table.Columns.Add("Nº PIS/PASEP", GetType(String))
        table.Columns.Add("nome_dedo1", GetType(String))
        table.Columns.Add("nome_dedo2", GetType(String))
        table.Columns.Add("sensor", GetType(String))
        table.Columns.Add("template", GetType(String))
        table.Columns.Add("template_codigo", GetType(String))
        ' Set from the full list before filtering. Example: 3 templates listed and 2 matched gives
        ' digitaisNoEquipamento = 3 while lblT_EQUIP shows 2.
        digitaisNoEquipamento = listaBiometrias.Count

        For Each itemBiometria As Biometria In listaBiometrias

            Using tabela As DataTable = banco.RetornarTabela(String.Format("select nome from funcionarios where n_pis = '{0}'", If(itemBiometria.Pis, String.Empty).Replace("'", "''")))

                If tabela.Rows.Count > 0 Then

                    row = table.NewRow
                    ' If several employees share the PIS, the first returned row's name is used.
                    row("Nome") = tabela.Rows(0).Item("nome").ToString
                    row("Nº PIS/PASEP") = itemBiometria.Pis
                    row("nome_dedo1") = itemBiometria.Dedo1
                    row("nome_dedo2") = itemBiometria.Dedo2
                    row("sensor") = itemBiometria.Sensor
                    row("template") = itemBiometria.Template
                    row("template_codigo") = itemBiometria.TemplateCodigo
                    table.Rows.Add(row)
                End If
            End Using

            If cancelou Then Exit For

        Next

        ' Clearing first means a list with no matches leaves the grid empty instead of still
        ' showing the previous listing.
        dgvDIGITAIS_EQUIPAMENTO.DataSource = Nothing

        If table.Rows.Count > 0 Then

            ' Sorting is applied through DefaultView, which the grid displays, so the table's own
            ' row order is unchanged.
            table.DefaultView.Sort = "nome asc"

            dgvDIGITAIS_EQUIPAMENTO.DataSource = table
            dgvDIGITAIS_EQUIPAMENTO.Columns("nome_dedo1").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("nome_dedo2").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("sensor").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("template").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("template_codigo").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("Nº PIS/PASEP").Width = 120
        End If

        lblT_EQUIP.Text = table.Rows.Count.ToString

    End Sub

    ''' <summary>
    ''' Deletes locally stored templates for the selected rows' employees after a Yes/No
    ''' confirmation. It never contacts the clock.
    ''' </summary>
    Private Sub btnAPAGAR_LOCAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_LOCAL.Click

        If dgvDIGITAIS_SISTEMA.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("Deseja apagar as digitais selecionadas?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        HabilitarBotoes(False)

        lblINFO.Text = "Apagando digitais"
        Application.DoEvents()

        ' This deletes every funcionarios_digitais row of the employee, not only the selected
        ' template. If two selected rows share an employee, the delete simply repeats. Cancel is
        ' checked after a row is fully processed, so rows already handled stay deleted. The
        ' buttons come back even when the database throws.
        Try
            ' One connection is obtained once and reused for every per-employee delete in the
            ' loop.
            Dim conn = New BancoDeDados().RetornarConexao
            For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows
                Dim funcionario_id = CInt(linha.Cells("funcionario_id").Value)

                ' Integration biometrics for the employee are removed before the
                ' funcionarios_digitais rows are deleted.
                m_funcionariosDigitais.ApagarBiometriasIntegracao(funcionario_id)

                conn.Inicia_Delete("funcionarios_digitais")
                conn.Insere_Where("funcionario_id", funcionario_id, TiposCampos.Numero)
                conn.Atualiza()

                If cancelou Then Exit For
                Application.DoEvents()
            Next

            ' Refreshes even after a cancel, so rows already deleted disappear from the grid.
            Me.AtualizaGridSistema()

            If cancelou Then
                MsgBox("Processo cancelado", MsgBoxStyle.Exclamation)
            End If
        Finally
            HabilitarBotoes(True)
        End Try
    End Sub

    ''' <summary>
    ''' Disabling turns the cancel button back on, since a previous cancel left it disabled, and
    ''' shows the panel. Enabling hides the panel and clears cancelou. Without that reset, a cancel
    ''' from an earlier run would stop the next receive or local delete after its first row.
    ''' </summary>
    Private Sub HabilitarBotoes(ByVal habilitar As Boolean)
        btnAPAGAR_LOCAL.Enabled = habilitar
        btnENVIAR.Enabled = habilitar
        btnAPAGAR_EQUIP.Enabled = habilitar
        btnLISTAR.Enabled = habilitar
        btnRECEBER.Enabled = habilitar

        If habilitar Then
            cancelou = False
            pnlCOMUNICANDO.Visible = False
        Else
            btnCANCELAR_COMU.Enabled = True
            pnlCOMUNICANDO.Visible = True
        End If

        btnMARCAR_LOCAL.Enabled = habilitar
        btnDESMARCAR_LOCAL.Enabled = habilitar
        btnMARCAR_EQUIP.Enabled = habilitar
        btnDESMARCAR_EQUIP.Enabled = habilitar

    End Sub

    Private Sub btnCANCELAR_COMU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMU.Click
        ' The flag is set before the calls below, so the row loops still stop even if the cancel
        ' request fails.
        cancelou = True

        Try
            If Sessao.ReportarEventosOnline Then
                Utils.CriarCanalComunicacaoOnline()
                Utils.ServicoOnline.CancelarComunicacao(Sessao.NumeroEquipamento.ToString)
            Else
                m_comunicacao.CancelarComunicacao()
            End If

        Catch ex1 As EndpointNotFoundException
            MsgBox("Não foi possível conectar com o servidor online", MsgBoxStyle.Critical)

        Catch ex As Exception
            MsgBox("Houve um erro ao enviar digitais para o equipamento", MsgBoxStyle.Critical)
            Utils.GravarErro(ex, Sessao.CaminhoAplicacao)

        Finally
            If Sessao.ReportarEventosOnline Then Utils.FecharCanalComunicacaoOnline(Sessao.CaminhoAplicacao)
        End Try

        ' Also cancels work in m_funcionariosDigitais, which is relevant while receiving, since
        ' SalvaDigital runs on that object.
        m_funcionariosDigitais.Cancelar()
        ' Disabling prevents repeat cancels. HabilitarBotoes(False) enables the button again for
        ' the next operation.
        btnCANCELAR_COMU.Enabled = False
    End Sub

    ''' <summary>
    ''' The status event can be raised from the worker Task. Invoke runs the label update on the UI
    ''' thread, which owns lblINFO.
    ''' </summary>
    Private Sub AtualizarStatusComunicacao(status As String) Handles m_comunicacao.AtualizarStatusComunicacao
        Me.Invoke(Sub()
                      lblINFO.Text = status
                  End Sub)
    End Sub

End Class
