Imports System.IO
Imports System.Text
Imports ClockStandIn
Imports Galnelia.DBA
Imports Galnelia.WatchComm

''' <summary>
''' The clock jobs of the settings, sending, collection and paper-roll screens, through the screens'
''' handlers, against the stand-in clock on a free port of 127.0.0.1.
''' </summary>
Public Class ComunicacaoTests
    Implements IDisposable

    ''' <summary>
    ''' Seed in the clock's line format: two employees, one template each and three records in time
    ''' order, so their NSRs run 1 to 3 and only the third falls on 2026-01-06. The text ends with a
    ''' line break, which lets Ligar append maisSemente lines such as "manutencao;1" as lines of
    ''' their own.
    ''' </summary>
    Private Const Semente As String = "funcionario;31000000001;1001;MARIA SILVA
funcionario;31000000002;1002;JOAO SOUZA
biometria;31000000001;Indicador;Polegar;S1;TEMPLATEMARIA
biometria;31000000002;Indicador;Polegar;S1;TEMPLATEJOAO
registro;2026-01-05 08:00;31000000001
registro;2026-01-05 12:00;31000000002
registro;2026-01-06 08:01;31000000001
"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own session folder from
    ''' PrepararSessao(1) and its own clock, which Dispose stops afterwards.
    ''' </summary>
    Private ReadOnly m_pasta As String = PrepararSessao(1)
    Private ReadOnly m_relogio As New Relogio()

    ''' <summary>
    ''' Starts the stand-in clock with the seed and more lines, and points the equipment's settings
    ''' (biometric type Sagem) at it, with the model at that position of the model list.
    ''' </summary>
    Private Sub Ligar(Optional modelo As Integer = 0, Optional maisSemente As String = "")
        ' The seed is written to the session folder and loaded before Iniciar, so the clock starts
        ' with these employees, templates and records already in place.
        File.WriteAllText(m_pasta & "semente.txt", Semente & maisSemente)
        m_relogio.Carregar(m_pasta & "semente.txt")
        ' Port 0 lets the clock take a free port, which m_relogio.Porta reads back.
        m_relogio.Iniciar(0)
        ' Configurar must follow Iniciar, because with no port given it writes m_relogio.Porta
        ' into the settings.
        Configurar(modelo)
    End Sub

    ''' <summary>
    ''' The settings file as frmCONFIG.SalvarConfigs writes it, with its default values, at the clock's
    ''' port unless another is given.
    ''' </summary>
    Private Sub Configurar(Optional modelo As Integer = 0, Optional porta As Integer = 0)
        ' The file name takes the session's current equipment number, so the settings go to
        ' whichever equipment Sessao holds at the call; BobinaEscreveUmaLinhaPorRelogio switches
        ' it to 2 for one call. Of the 25 lines, the first is the IP, the 16th the model position
        ' and the 23rd the port, where a porta of 0 means the clock's own.
        File.WriteAllLines(m_pasta & "configuracoes" & Sessao.NumeroEquipamento & ".txt",
                           {"127.0.0.1", "", "", "0", "0", "False", "0", "0", "False", "0", "0", "0", "False", "0", "", modelo.ToString(),
                            "False", "", "", "", "", "", If(porta = 0, m_relogio.Porta, porta).ToString(), "2", ""}, Encoding.Default)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after every test, including those that already called Parar to make the clock
        ' unreachable.
        m_relogio.Parar()
    End Sub

    <Fact>
    Public Sub ConfiguracoesEnviadasVoltamAoReceber()
        ' "manutencao;1" is what lets this send succeed; the next test, seeded without it, gets
        ' the maintenance-mode refusal instead.
        Ligar(maisSemente:="manutencao;1")

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            ' Every value set from here down is read back after the receive, in the same order, in
            ' the expected string below.
            tela.chkVERAO.Checked = True
            tela.mskVERAO_INI.Text = "18/10/2026"
            tela.mskVERAO_FIM.Text = "21/02/2027"
            tela.cboAVANCO.SelectedIndex = 2
            tela.cboTIPO_CORTE.SelectedIndex = 1
            tela.chkHABILITAR_TECLADO.Checked = True
            tela.cboTECLADO_COD_USADO.SelectedIndex = 1
            tela.cboTECLADO_AUTENTICACAO.SelectedIndex = 3
            tela.chkHABILITAR_CRACHA.Checked = True
            tela.cboCRACHA_COD_USADO.SelectedIndex = 1
            tela.cboCRACHA_AUTENTICACAO.SelectedIndex = 4
            tela.cboBIOMETRIA_AUTENTICACAO.SelectedIndex = 1
            tela.chkHABILITAR_1N.Checked = True
            tela.cbo1N_AUTENTICACAO.SelectedIndex = 1

            Chamar(tela, "btnENVIAR_Click")

            ' The array compare requires exactly this one message and no other.
            Assert.Equal({"Configurações enviadas com sucesso"}, mensagens.Textos)
        End Using

        ' Back to the settings of a new installation, so what shows comes from the clock.
        Configurar()
        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()

            Chamar(tela, "btnRECEBER_Click")

            Assert.Equal({"Configurações recebidas com sucesso"}, mensagens.Textos)
            ' The expected text is the Join of fifteen values in argument order; the last,
            ' 01.03.07, is the firmware the clock reports, which the send never set.
            Assert.Equal("True 18/10/2026 21/02/2027 2 1 True 1 3 True 1 4 1 True 1 01.03.07",
                         String.Join(" ", tela.chkVERAO.Checked, tela.mskVERAO_INI.Text, tela.mskVERAO_FIM.Text, tela.cboAVANCO.SelectedIndex,
                                     tela.cboTIPO_CORTE.SelectedIndex, tela.chkHABILITAR_TECLADO.Checked, tela.cboTECLADO_COD_USADO.SelectedIndex,
                                     tela.cboTECLADO_AUTENTICACAO.SelectedIndex, tela.chkHABILITAR_CRACHA.Checked, tela.cboCRACHA_COD_USADO.SelectedIndex,
                                     tela.cboCRACHA_AUTENTICACAO.SelectedIndex, tela.cboBIOMETRIA_AUTENTICACAO.SelectedIndex, tela.chkHABILITAR_1N.Checked,
                                     tela.cbo1N_AUTENTICACAO.SelectedIndex, tela.txtFIRMWARE.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ForaDoModoDeManutencaoATelaNaoEnviaAlteracoesEAsParciaisDeixamAsDeManutencao()
        ' The seed has no "manutencao;1", so the screen must refuse to send.
        Ligar()

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            tela.cboAVANCO.SelectedIndex = 2
            tela.chkHABILITAR_TECLADO.Checked = True

            Chamar(tela, "btnENVIAR_Click")

            Assert.Equal({"Para enviar as configurações será necessário que o REP esteja em modo de manutenção." & vbCrLf & vbCrLf &
                          "Este procedimento deve ser feito pelo técnico na hora da instalação."}, mensagens.Textos)
        End Using
        ' The refused send left the clock's settings at their seed values, Avanco 0 and keyboard
        ' off.
        Assert.Equal("0 False", m_relogio.Configuracoes("Avanco") & " " & m_relogio.Configuracoes("TecladoHabilitado"))

        ' Called directly, without the screen's maintenance check, both sends report no error on
        ' the same clock. The partial send changes Avanco from 0 to 2 but leaves TecladoHabilitado
        ' False; only the full send turns it True.
        Dim comunicacao As New Comunicacao(1, m_pasta, "127.0.0.1")
        Dim configuracoes As New Comunicacao.Configuracoes With {.Avanco = 2, .TecladoHabilitado = True}
        Assert.False(comunicacao.EnviarConfiguracoesParciais(configuracoes).Erro)
        Assert.Equal("2 False", m_relogio.Configuracoes("Avanco") & " " & m_relogio.Configuracoes("TecladoHabilitado"))
        Assert.False(comunicacao.EnviarConfiguracoes(configuracoes).Erro)
        Assert.Equal("2 True", m_relogio.Configuracoes("Avanco") & " " & m_relogio.Configuracoes("TecladoHabilitado"))
    End Sub

    <Theory>
    <InlineData(0, "Ocupação de Funcionários")>
    <InlineData(2, "Quantidade de Usuários")>
    Public Sub StatusPreencheAGradeNoLayoutDoModelo(modelo As Integer, propriedade As String)
        ' The model position decides the status grid's layout: position 0 has a "Ocupação de
        ' Funcionários" row and position 2 a "Quantidade de Usuários" row, and the seed has two
        ' employees. Each row is expected to read 2.
        Ligar(modelo)

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()

            Chamar(tela, "btnSTATUS_Click")

            Assert.Equal({"Status recebido com sucesso"}, mensagens.Textos)
            ' The lookup maps each Propriedade to its Valor; a missing property gives an empty
            ' group, whose First throws and fails the test.
            Dim linhas = CType(tela.dgvSTATUS.DataSource, DataTable).Rows.Cast(Of DataRow)().ToLookup(Function(l) l("Propriedade").ToString(), Function(l) l("Valor").ToString())
            Assert.Equal("2", linhas(propriedade).First())
            Assert.Equal("01.03.07", linhas("Versão do Firmware").First())
        End Using
        ' After the status job, the serial is read back through Geral from the same session
        ' folder.
        Assert.Equal("00004000720000317", New Geral(1, m_pasta).ObterSerial())
    End Sub

    ''' <summary>frmRECEBER's collection, without the timer that ends the program after it.</summary>
    Private Function Coletar() As String()
        Using mensagens As New Mensagens(), tela As New frmRECEBER()
            ' Campo reads the form's _xTIMER field, which is switched off after Shown and before
            ' the collection starts.
            Chamar(tela, "frmRECEBER_Shown")
            CType(Campo(tela, "_xTIMER"), Timer).Enabled = False

            Chamar(tela, "Coletar")

            ' Each call expects the success message and nothing else.
            Assert.Equal({"Recebimento dos dados concluído com sucesso"}, mensagens.Textos)
        End Using
        ' The whole of registros.txt is returned, so a second call shows whether the file grew.
        Return File.ReadAllLines(m_pasta & "registros.txt")
    End Function

    <Fact>
    Public Sub RegistrosChegamUmaVezEDeNovoAposReposicionarOPonteiro()
        Ligar()
        ' The expected lines of registros.txt, one per seed record, in NSR order.
        Dim registros() As String = {"0000000013050120260800031000000001", "0000000023050120261200031000000002", "0000000033060120260801031000000001"}

        Assert.Equal(registros, Coletar())
        ' A second collection with no new records leaves the file at the same three lines, because
        ' each record is written once.
        Assert.Equal(registros, Coletar())
        ' Geral reads 3, the last NSR collected, from the session folder.
        Assert.Equal("3", New Geral(1, m_pasta).ObterUltimoNsr())

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            ' Moving the pointer to the first record makes the next collection fetch all three
            ' records again and append them, so the file holds six lines.
            tela.optNSR_PRIMEIRO.Checked = True
            Chamar(tela, "btnENVIAR_REPOSICIONAR_Click")
            Assert.Equal({"Ponteiro da MRP reposicionado com sucesso"}, mensagens.Textos)
        End Using
        Assert.Equal(registros.Concat(registros), Coletar())
    End Sub

    <Theory>
    <InlineData("data", "06/01/2026", 3)>
    <InlineData("nsr", "2", 2)>
    Public Sub PonteiroVaiAoPrimeiroRegistroDoDiaOuAoNsr(opcao As String, valor As String, ponteiro As Integer)
        Ligar()
        ' 4 lies past the three seeded records, so each case has to move the pointer back.
        m_relogio.Ponteiro = 4

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            ' For the date 06/01/2026, the first record of that day is NSR 3 (2026-01-06 08:01),
            ' so the pointer goes to 3. For NSR "2" it goes straight to 2.
            If opcao = "data" Then
                tela.optNSR_DATA.Checked = True
                tela.mskDATA_MRP.Text = valor
            Else
                tela.optNSR_NSR.Checked = True
                tela.txtNSR.Text = valor
            End If

            Chamar(tela, "btnENVIAR_REPOSICIONAR_Click")

            Assert.Equal({"Ponteiro da MRP reposicionado com sucesso"}, mensagens.Textos)
        End Using
        Assert.Equal(ponteiro, m_relogio.Ponteiro)
    End Sub

    ''' <summary>
    ''' Each equipment is asked at its own settings' clock: 2's settings name a port where no clock
    ''' listens, and 3, like the session's equipment 0 in bob mode, has none.
    ''' </summary>
    <Fact>
    Public Sub BobinaEscreveUmaLinhaPorRelogio()
        ' "bobina;1" gives the clock the paper state that equipment 1's line reports as "Pouco
        ' papel na bobina".
        Ligar(maisSemente:="bobina;1")
        ' Port 0 lets the system pick a free port. The listener is stopped at once, so equipment
        ' 2's settings name a port where nothing listens, and that port appears in its failure
        ' text.
        Dim semRelogio As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        semRelogio.Start()
        Dim porta As Integer = CType(semRelogio.LocalEndpoint, Net.IPEndPoint).Port
        semRelogio.Stop()
        ' Configurar names its file after Sessao.NumeroEquipamento, so the number is set to 2 for
        ' this call and then put back to 0, the bob-mode session's number.
        Sessao.NumeroEquipamento = 2
        Configurar(porta:=porta)
        Sessao.NumeroEquipamento = 0
        ' The lines of status_bobina.txt follow the order of this list; equipment 3 has no
        ' settings file at all.
        Utils.ListaEquipamentosBobina.AddRange({1, 2, 3})

        Using tela As New frmBOBINA()
            Chamar(tela, "VerificaStatusBobina")
        End Using

        ' Each line is the equipment number, a bar, and that equipment's status text.
        Assert.Equal({"1|Pouco papel na bobina", String.Format("2|Não foi possível conectar ao equipamento (IP 127.0.0.1, porta {0})", porta),
                      "3|Arquivo de configurações não encontrado"}, File.ReadAllLines(m_pasta & "status_bobina.txt", Encoding.Default))
    End Sub

    <Fact>
    Public Sub DataEHoraDoComputadorVaoAoRelogio()
        Ligar()
        ' The clock starts 400 days behind the computer.
        m_relogio.DiferencaHorario = TimeSpan.FromDays(-400)

        Using mensagens As New Mensagens(), tela As New frmENVIAR()
            tela.Show()

            Chamar(tela, "lnkDATA_HORA_LinkClicked")

            Assert.Equal({"Data e hora enviadas com sucesso"}, mensagens.Textos)
        End Using
        ' After the send the clock is at most a minute behind, which allows for the time the test
        ' itself takes.
        Assert.InRange(m_relogio.DiferencaHorario.TotalSeconds, -60, 0)
    End Sub

    <Fact>
    Public Sub EmpresaDoArquivoVaiAoRelogio()
        Ligar()
        ' One line in fixed widths: a one-character field, 14 and 12 digits, a name padded to 150
        ' and a city padded to 100.
        File.WriteAllText(m_pasta & "emp_sai.txt", "1" & "11222333000181" & "123456789012" & "INDÚSTRIA ACME LTDA".PadRight(150) & "SÃO PAULO - SP".PadRight(100) & vbCrLf, Encoding.Default)

        ' Yes answers any question the screen asks; only the last text is checked, since a
        ' question may come before it.
        Using mensagens As New Mensagens(MsgBoxResult.Yes), tela As New frmENVIAR()
            tela.Show()

            Chamar(tela, "lnkEMPRESA_LinkClicked")

            Assert.Equal("Empresa enviada com sucesso", mensagens.Textos.Last())
        End Using
        ' The clock gets the five fields with padding trimmed and accents removed, so "INDÚSTRIA"
        ' becomes "INDUSTRIA" and "SÃO" becomes "SAO".
        Assert.Equal({"1", "11222333000181", "123456789012", "INDUSTRIA ACME LTDA", "SAO PAULO - SP"}, m_relogio.Empregador)
    End Sub

    ''' <summary>The database without the employees, templates and identifiers of the PIS numbers these tests use.</summary>
    Private Shared Function LimparBanco() As IDBConnection
        ' For each PIS the employee ids are looked up first, because templates are deleted by
        ' funcionario_id and the employee row that yields that id is deleted only in the next
        ' loop. The connection is returned for the test's own inserts.
        Dim conexao As IDBConnection = New BancoDeDados().RetornarConexao()
        For Each pis As String In {"31000000001", "31000000002", "31000000003", "31000000004", "31000000005"}
            For Each funcionario As DataRow In conexao.RetornaTabela("select id from funcionarios where n_pis = @pis", New Dictionary(Of String, Object) From {{"pis", pis}}).Rows
                conexao.Inicia_Delete("funcionarios_digitais")
                conexao.Insere_Where("funcionario_id", funcionario("id"), TiposCampos.INT)
                conexao.Atualiza()
            Next
            ' Each pair is a table and its PIS column; both tables are cleared for every PIS.
            For Each tabela In {("funcionarios", "n_pis"), ("ultimo_envio_rep", "funcionario_pis")}
                conexao.Inicia_Delete(tabela.Item1)
                conexao.Insere_Where(tabela.Item2, pis, TiposCampos.STRING)
                conexao.Atualiza()
            Next
        Next
        Return conexao
    End Function

    Private Shared Function PisSelecionaveis(grade As DataGridView, coluna As String) As String()
        ' One entry per grid row, in grid order, so tests compare both the content and the order.
        Return grade.Rows.Cast(Of DataGridViewRow)().Select(Function(l) l.Cells(coluna).Value.ToString()).ToArray()
    End Function

    Private Shared Sub Selecionar(grade As DataGridView, coluna As String, valor As String)
        For Each linha As DataGridViewRow In grade.Rows
            ' Every row is set, so earlier selections are cleared and only the rows holding valor
            ' end up selected.
            linha.Selected = linha.Cells(coluna).Value.ToString() = valor
        Next
    End Sub

    <Fact>
    Public Sub FuncionariosEnviadosAparecemNaListaDeCredenciais()
        ' PrintPoint III lists the credentials.
        Ligar(modelo:=3)
        ' Only ultimo_envio_rep gets a row here: the third PIS, with identifier 777.
        Dim conexao As IDBConnection = LimparBanco()
        conexao.Inicia_Insert("ultimo_envio_rep")
        conexao.Insere_Campo("funcionario_pis", "31000000005", TiposCampos.STRING)
        conexao.Insere_Campo("n_identificador", "777", TiposCampos.STRING)
        conexao.Atualiza()
        ' Fixed widths of 24, 50 and 21, then a one-letter flag. The first two lines carry "N";
        ' the third carries "E" and identifier 0.
        File.WriteAllLines(m_pasta & "fun_sai.txt", {"2001".PadRight(24) & "ANA LIMA".PadRight(50) & "31000000003".PadRight(21) & "N",
                                                     "2002".PadRight(24) & "JOSÉ PRADO".PadRight(50) & "31000000004".PadRight(21) & "N",
                                                     "0".PadRight(24) & "RUI COSTA".PadRight(50) & "31000000005".PadRight(21) & "E"}, Encoding.Default)

        Using mensagens As New Mensagens(), tela As New frmENVIAR()
            tela.Show()

            Chamar(tela, "lnkFUNCIONARIOS_LinkClicked")

            Assert.Equal({"Funcionários enviados com sucesso"}, mensagens.Textos)
        End Using
        ' envio_ok.txt lists the PIS of every sent line, in file order.
        Assert.Equal({"31000000003", "31000000004", "31000000005"}, File.ReadAllLines(m_pasta & "envio_ok.txt", Encoding.Default))
        ' The clock keeps identifier, PIS and name, with the accent removed from the name: "JOSÉ
        ' PRADO" arrives as "JOSE PRADO".
        Assert.Equal("2002 31000000004 JOSE PRADO", String.Join(" ", m_relogio.Funcionarios("31000000004")))
        ' The 0 in the file does not reach the clock; this PIS gets 777, the identifier stored in
        ' ultimo_envio_rep.
        Assert.Equal("777", m_relogio.Funcionarios("31000000005")(0))
        ' ANA LIMA's sent identifier, 2001, is written to ultimo_envio_rep.
        Assert.Equal("2001", conexao.RetornaTabela("select n_identificador from ultimo_envio_rep where funcionario_pis = @pis",
                                                   New Dictionary(Of String, Object) From {{"pis", "31000000003"}}).Rows(0)(0))

        Using mensagens As New Mensagens(MsgBoxResult.Yes), tela As New frmCONFIG()
            tela.Show()
            Chamar(tela, "btnLISTAR_Click")
            ' The credentials grid lists the clock's PIS in the clock's own order: the two seeded
            ' and the three sent.
            Assert.Equal(m_relogio.Funcionarios.Keys, PisSelecionaveis(tela.dgvCREDENCIAIS, "Nº PIS/Pasep"))
            Selecionar(tela.dgvCREDENCIAIS, "Nº PIS/Pasep", "31000000004")

            ' With PrintPoint III only the selected credential is deleted, both on the clock and
            ' in the grid.
            Chamar(tela, "btnAPAGAR_EQUIP_Click")

            Assert.Equal({"31000000001", "31000000002", "31000000003", "31000000005"}, PisSelecionaveis(tela.dgvCREDENCIAIS, "Nº PIS/Pasep"))
        End Using
        Assert.Equal({"31000000001", "31000000002", "31000000003", "31000000005"}, m_relogio.Funcionarios.Keys)
    End Sub

    <Fact>
    Public Sub ApagarSemPrintPointIIIApagaTodosOsFuncionarios()
        ' Model position 0, with nothing listed or selected; the Yes answer lets the delete clear
        ' the clock.
        Ligar()

        Using mensagens As New Mensagens(MsgBoxResult.Yes), tela As New frmCONFIG()
            tela.Show()

            Chamar(tela, "btnAPAGAR_EQUIP_Click")

            Assert.Equal({"Deseja realmente excluir os cadastros?", "Funcionários excluídos com sucesso."}, mensagens.Textos)
        End Using
        Assert.Empty(m_relogio.Funcionarios)
        Assert.Empty(m_relogio.Digitais)
    End Sub

    <Fact>
    Public Sub BiometriasDoRelogioSaoRecebidasNoBancoApagadasEEnviadasDeVolta()
        ' Both seeded PIS get an employee row in the database before the list.
        Ligar()
        Dim conexao As IDBConnection = LimparBanco()
        For Each pis As String In {"31000000001", "31000000002"}
            conexao.Inicia_Insert("funcionarios")
            conexao.Insere_Campo("nome", "RELOGIO " & pis, TiposCampos.STRING)
            conexao.Insere_Campo("n_pis", pis, TiposCampos.STRING)
            conexao.Atualiza()
        Next

        Using mensagens As New Mensagens(MsgBoxResult.Yes), tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            Chamar(tela, "btnLISTAR_Click")
            Assert.Equal({"31000000001", "31000000002"}, PisSelecionaveis(tela.dgvDIGITAIS_EQUIPAMENTO, "Nº PIS/PASEP"))

            ' After every clock row is marked, the receive stores each template in the database
            ' under template_codigo "SG" plus the PIS.
            Chamar(tela, "btnMARCAR_EQUIP_Click")
            Chamar(tela, "btnRECEBER_Click")
            Dim sistema = tela.dgvDIGITAIS_SISTEMA.Rows.Cast(Of DataGridViewRow)().Select(Function(l) l.Cells("template_codigo").Value.ToString() & " " & l.Cells("template").Value.ToString())
            ' The filter keeps only these tests' codes, since the system grid may hold other rows.
            Assert.Equal({"SG31000000001 TEMPLATEMARIA", "SG31000000002 TEMPLATEJOAO"}, sistema.Where(Function(t) t.StartsWith("SG3100000000")))

            Selecionar(tela.dgvDIGITAIS_EQUIPAMENTO, "Nº PIS/PASEP", "31000000001")
            ' Only the selected 31000000001 leaves the clock and its grid.
            Chamar(tela, "btnAPAGAR_EQUIP_Click")
            Assert.Equal({"31000000002"}, m_relogio.Digitais.Keys)
            Assert.Equal({"31000000002"}, PisSelecionaveis(tela.dgvDIGITAIS_EQUIPAMENTO, "Nº PIS/PASEP"))

            Selecionar(tela.dgvDIGITAIS_SISTEMA, "template_codigo", "SG31000000001")
            ' Sending the selected system template puts it last in 31000000001's entry on the
            ' clock, and the clock grid lists that PIS again.
            Chamar(tela, "btnENVIAR_Click")
            Assert.Equal({"31000000001", "31000000002"}, PisSelecionaveis(tela.dgvDIGITAIS_EQUIPAMENTO, "Nº PIS/PASEP"))
            Assert.Equal("TEMPLATEMARIA", m_relogio.Digitais("31000000001").Last())
            ' The whole sequence ends with no message recorded.
            Assert.Empty(mensagens.Textos)
        End Using
    End Sub

    ''' <summary>
    ''' Apagar deletes listed templates that are selected only: none before a list, and with every
    ''' listed row selected, not the clock's template of a PIS that no employee has.
    ''' </summary>
    <Fact>
    Public Sub ApagarNoRelogioSoApagaAsDigitaisListadasESelecionadas()
        Ligar()
        Dim conexao As IDBConnection = LimparBanco()
        conexao.Inicia_Insert("funcionarios")
        conexao.Insere_Campo("nome", "RELOGIO 31000000001", TiposCampos.STRING)
        conexao.Insere_Campo("n_pis", "31000000001", TiposCampos.STRING)
        conexao.Atualiza()

        Using mensagens As New Mensagens(), tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            Chamar(tela, "btnAPAGAR_EQUIP_Click")
            Assert.Equal({"31000000001", "31000000002"}, m_relogio.Digitais.Keys)

            Chamar(tela, "btnLISTAR_Click")
            Chamar(tela, "btnMARCAR_EQUIP_Click")
            Chamar(tela, "btnAPAGAR_EQUIP_Click")
            ' None of the three clicks records a message.
            Assert.Empty(mensagens.Textos)
        End Using
        Assert.Equal({"31000000002"}, m_relogio.Digitais.Keys)
    End Sub

    <Fact>
    Public Sub CancelarParaALista()
        Ligar()
        LimparBanco()

        Using mensagens As New Mensagens(), tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            ' Clicks Cancelar as the first template arrives.
            AddHandler CType(Campo(tela, "_m_comunicacao"), Comunicacao).AtualizarStatusComunicacao,
                Sub(status) tela.Invoke(Sub() Chamar(tela, "btnCANCELAR_COMU_Click"))

            Chamar(tela, "btnLISTAR_Click")

            ' Cancel is the only message, so the list neither completes nor reports a failure
            ' after it.
            Assert.Equal({"Operação cancelada pelo usuário"}, mensagens.Textos)
        End Using
    End Sub

    <Theory>
    <InlineData("frmCONFIG", "btnSTATUS_Click")>
    <InlineData("frmCONFIG", "btnRECEBER_Click")>
    <InlineData("frmCONFIG", "btnENVIAR_Click")>
    <InlineData("frmCONFIG", "btnENVIAR_REPOSICIONAR_Click")>
    <InlineData("frmCONFIG", "btnLISTAR_Click")>
    <InlineData("frmCONFIG", "btnAPAGAR_EQUIP_Click")>
    <InlineData("frmENVIAR", "lnkDATA_HORA_LinkClicked")>
    <InlineData("frmENVIAR", "lnkEMPRESA_LinkClicked")>
    <InlineData("frmENVIAR", "lnkFUNCIONARIOS_LinkClicked")>
    <InlineData("frmRECEBER", "Coletar")>
    <InlineData("frmMANUTENCAO_BIOMETRIA", "btnLISTAR_Click")>
    <InlineData("frmMANUTENCAO_BIOMETRIA", "btnAPAGAR_EQUIP_Click")>
    <InlineData("frmMANUTENCAO_BIOMETRIA", "btnENVIAR_Click")>
    Public Sub ComORelogioParadoCadaBotaoMostraOErroEOLogGuardaACausa(nomeTela As String, botao As String)
        Ligar()
        ' The settings still name the clock's port, but nothing listens there once the clock
        ' stops.
        m_relogio.Parar()

        ' The form is built by name from the assembly that holds frmCONFIG; Yes answers
        ' confirmations, so each handler goes on to the connection.
        Using mensagens As New Mensagens(MsgBoxResult.Yes), tela As Form = CType(Activator.CreateInstance(GetType(frmCONFIG).Assembly.GetType("FenroVan." & nomeTela)), Form)
            If TypeOf tela Is frmRECEBER Then
                ' frmRECEBER is prepared as in Coletar instead of being shown.
                Chamar(tela, "frmRECEBER_Shown")
                CType(Campo(tela, "_xTIMER"), Timer).Enabled = False
            Else
                tela.Show()
            End If
            ' A listed template, selected, for Apagar.
            If TypeOf tela Is frmMANUTENCAO_BIOMETRIA Then SelecionarDigitalListada(CType(tela, frmMANUTENCAO_BIOMETRIA), "SG31000000001")

            Chamar(tela, botao)

            ' Only the last message is checked, since confirmations can come before it; the
            ' message names the IP and the clock's port.
            Assert.Equal(String.Format("Não foi possível conectar ao equipamento (IP 127.0.0.1, porta {0})", m_relogio.Porta), mensagens.Textos.Last())
        End Using
        ' The error log in the session folder keeps the socket's own error text.
        Assert.Contains("Connection refused", File.ReadAllText(m_pasta & "erros.txt", Encoding.Default))
    End Sub

End Class
