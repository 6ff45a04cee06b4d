Imports System.Configuration
Imports System.IO
Imports System.ServiceModel
Imports ClockStandIn
Imports Galnelia.WatchComm

''' <summary>
''' The switch /online: the screens' clock jobs go through Utils.ServicoOnline to the stand-in online
''' server (in this process, at the port of FenroVan's setting EnderecoServidorOnline), which carries
''' them out on the stand-in clock.
''' </summary>
Public Class OnlineTests
    Implements IDisposable

    Private ReadOnly m_pasta As String = PrepararSessao(1)
    Private ReadOnly m_relogio As New Relogio()
    Private m_servidor As ServiceHost

    ''' <summary>
    ''' Starts the stand-in clock with one employee, a template and three records, saves equipment
    ''' 1's settings pointing at it with frmCONFIG's Concluir, starts the server if asked and sets /online.
    ''' </summary>
    Private Sub Ligar(servidor As Boolean)
        File.WriteAllLines(m_pasta & "semente.txt", {"funcionario;12345678901;1001;MARIA SILVA",
                                                     "biometria;12345678901;Indicador;Polegar;S1;TEMPLATEMARIA",
                                                     "registro;2026-01-05 08:00;12345678901",
                                                     "registro;2026-01-06 08:01;12345678901",
                                                     "registro;2026-01-07 17:30;12345678901"})
        m_relogio.Carregar(m_pasta & "semente.txt")
        m_relogio.Iniciar(0)

        Using mensagens As New Mensagens(), tela As New frmCONFIG()
            tela.Show()
            tela.txtIP.Text = "127.0.0.1"
            tela.txtPORTA.Text = m_relogio.Porta.ToString()
            Chamar(tela, "btnCONCLUIR_Click")
        End Using

        If servidor Then m_servidor = OnlineServer.Program.Hospedar(New Uri(ConfigurationManager.AppSettings("EnderecoServidorOnline")).Port, m_pasta)
        Sessao.ReportarEventosOnline = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_servidor?.Close()
        m_relogio.Parar()
        Sessao.ReportarEventosOnline = False
    End Sub

    <Fact>
    Public Sub ColetaOnlineGravaOsRegistrosDoRelogio()
        Ligar(True)

        Using mensagens As New Mensagens(), tela As New frmRECEBER()
            Chamar(tela, "frmRECEBER_Shown")
            ' The timer would collect again and end the program.
            CType(Campo(tela, "_xTIMER"), Timer).Enabled = False
            Chamar(tela, "Coletar")
            Assert.Equal({"Recebimento dos dados concluído com sucesso"}, mensagens.Textos)
        End Using

        Assert.Equal({"0000000013050120260800012345678901", "0000000023060120260801012345678901", "0000000033070120261730012345678901"},
                     File.ReadAllLines(m_pasta & "registros.txt"))
        Assert.Equal(4, m_relogio.Ponteiro)
    End Sub

    ''' <summary>
    ''' Without the server, the screens that call the service on a worker thread and those that call
    ''' it directly both say so, and the clock is not reached.
    ''' </summary>
    <Theory>
    <InlineData("frmENVIAR", "lnkDATA_HORA_LinkClicked")>
    <InlineData("frmCONFIG", "btnRECEBER_Click")>
    Public Sub ServidorParadoATelaDizQueNaoConecta(tela As String, manipulador As String)
        Ligar(False)
        m_relogio.DiferencaHorario = TimeSpan.FromDays(1)

        Using mensagens As New Mensagens(), formulario As Form = CType(Activator.CreateInstance(GetType(frmCONFIG).Assembly.GetType("FenroVan." & tela)), Form)
            formulario.Show()
            Chamar(formulario, manipulador)
            Assert.Equal({"Não foi possível conectar com o servidor online"}, mensagens.Textos)
        End Using

        Assert.Equal(TimeSpan.FromDays(1), m_relogio.DiferencaHorario)
        Assert.False(File.Exists(m_pasta & "erros.txt"))
    End Sub

    ''' <summary>
    ''' A server that takes each connection and drops it: the call fails on the screen's worker thread,
    ''' and the screen shows its error and logs the cause.
    ''' </summary>
    <Theory>
    <InlineData("frmENVIAR", "lnkDATA_HORA_LinkClicked", "Houve um erro ao enviar data e hora para o equipamento")>
    <InlineData("frmENVIAR", "lnkEMPRESA_LinkClicked", "Houve um erro ao enviar empresa para o equipamento")>
    <InlineData("frmENVIAR", "lnkFUNCIONARIOS_LinkClicked", "Houve um erro ao enviar funcionários para o equipamento")>
    <InlineData("frmMANUTENCAO_BIOMETRIA", "btnLISTAR_Click", "Houve um erro ao listar digitais do equipamento")>
    <InlineData("frmMANUTENCAO_BIOMETRIA", "btnAPAGAR_EQUIP_Click", "Houve um erro ao apagar digitais do equipamento")>
    <InlineData("frmMANUTENCAO_BIOMETRIA", "btnENVIAR_Click", "Houve um erro ao enviar digitais para o equipamento")>
    Public Sub ServidorQueDerrubaAChamadaATelaMostraOErro(tela As String, manipulador As String, mensagem As String)
        Ligar(False)
        Dim ouvinte As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, New Uri(ConfigurationManager.AppSettings("EnderecoServidorOnline")).Port)
        ouvinte.Start()
        Dim derrubar As New Threading.Thread(Sub()
                                                 Try
                                                     Do
                                                         ouvinte.AcceptTcpClient().Close()
                                                     Loop
                                                 Catch ex As Net.Sockets.SocketException
                                                 End Try
                                             End Sub) With {.IsBackground = True}
        derrubar.Start()

        Try
            Using mensagens As New Mensagens(), formulario As Form = CType(Activator.CreateInstance(GetType(frmCONFIG).Assembly.GetType("FenroVan." & tela)), Form)
                formulario.Show()
                ' A listed template, selected, for Apagar.
                If TypeOf formulario Is frmMANUTENCAO_BIOMETRIA Then SelecionarDigitalListada(CType(formulario, frmMANUTENCAO_BIOMETRIA), "SG12345678901")

                Chamar(formulario, manipulador)

                Assert.Equal(mensagem, mensagens.Textos.Last())
            End Using
        Finally
            ouvinte.Stop()
        End Try
        Assert.True(File.Exists(m_pasta & "erros.txt"))
    End Sub

    ''' <summary>
    ''' The server as it is built and started, OnlineServer.exe in a process of its own with its own
    ''' config, sends the employees of fun_sai.txt (their identifiers go to the database there).
    ''' </summary>
    <Fact>
    Public Sub FuncionariosPeloServidorEmProcessoProprio()
        Ligar(False)
        File.WriteAllLines(m_pasta & "fun_sai.txt", {"3001".PadRight(24) & "LIA MOTA".PadRight(50) & "32000000001".PadRight(21) & "N"}, Text.Encoding.Default)
        Dim inicio As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OnlineServer.exe"),
                                           New Uri(ConfigurationManager.AppSettings("EnderecoServidorOnline")).Port & " """ & m_pasta.TrimEnd(Path.DirectorySeparatorChar) & """") With {
                                           .UseShellExecute = False, .RedirectStandardOutput = True}

        Using servidor As Process = Process.Start(inicio)
            Try
                ' It writes its address once it is open.
                servidor.StandardOutput.ReadLine()
                Using mensagens As New Mensagens(), tela As New frmENVIAR()
                    tela.Show()
                    Chamar(tela, "lnkFUNCIONARIOS_LinkClicked")
                    Assert.Equal({"Funcionários enviados com sucesso"}, mensagens.Textos)
                End Using
            Finally
                servidor.Kill()
            End Try
        End Using
        Assert.Equal("3001 32000000001 LIA MOTA", String.Join(" ", m_relogio.Funcionarios("32000000001")))
    End Sub

    <Fact>
    Public Sub ContratoDevolveEstruturasEListasPreenchidas()
        Ligar(True)
        Dim status As New Comunicacao.EstruturaStatus
        Dim configuracoes As New Comunicacao.Configuracoes
        Dim credenciais As New List(Of Comunicacao.Credencial)
        Dim biometrias As New List(Of Comunicacao.Biometria)
        Dim batidas As New List(Of Comunicacao.Batida)

        Utils.CriarCanalComunicacaoOnline()
        Assert.False(Utils.ServicoOnline.ObterStatusMadisDimep(1, status).Erro)
        Assert.False(Utils.ServicoOnline.ReceberConfiguracoesMadisDimep(1, configuracoes).Erro)
        Assert.False(Utils.ServicoOnline.ObterCredenciaisMadisDimep(1, credenciais).Erro)
        Assert.False(Utils.ServicoOnline.ListarBiometriasMadisDimep(1, biometrias).Erro)
        Assert.False(Utils.ServicoOnline.ReceberRegistrosMadisDimep(1, batidas).Erro)
        Utils.FecharCanalComunicacaoOnline(m_pasta)

        Assert.Equal("00004000720000317", status.NumeroSerieRep)
        Assert.Equal(3, status.QuantidadeRegistrosPonto)
        Assert.Equal("01.03.07", configuracoes.VersaoFirmware)
        Assert.Equal({"1001|12345678901"}, credenciais.Select(Function(c) c.Identificador & "|" & c.Pis))
        Assert.Equal({"12345678901|TEMPLATEMARIA"}, biometrias.Select(Function(b) b.Pis & "|" & b.Template))
        Assert.Equal({"1", "2", "3"}, batidas.Select(Function(b) b.Nsr))
        Assert.Equal(New DateTime(2026, 1, 7, 17, 30, 0), batidas.Last().DataHora)
    End Sub

    ''' <summary>
    ''' Cancelar reaches the server while it lists: clicked as the first of two templates arrives
    ''' there, it stops the list.
    ''' </summary>
    <Fact>
    Public Sub CancelarParaAListaNoServidor()
        Ligar(True)
        m_relogio.Digitais("98765432100") = {"Indicador", "Polegar", "S1", "TEMPLATEJOAO"}

        Using mensagens As New Mensagens(), tela As New frmMANUTENCAO_BIOMETRIA()
            tela.Show()
            ' The clock answers once this thread lets it go, when the server's Comunicacao for the
            ' list is there to hook.
            Threading.Monitor.Enter(m_relogio)
            tela.BeginInvoke(Sub()
                                 Dim emCurso = CType(Campo(m_servidor.SingletonInstance, "emCurso"), Concurrent.ConcurrentDictionary(Of Integer, Comunicacao))
                                 While Not emCurso.ContainsKey(1)
                                     Threading.Thread.Sleep(10)
                                 End While
                                 AddHandler emCurso(1).AtualizarStatusComunicacao, Sub(status) tela.Invoke(Sub() Chamar(tela, "btnCANCELAR_COMU_Click"))
                                 Threading.Monitor.Exit(m_relogio)
                             End Sub)

            Chamar(tela, "btnLISTAR_Click")

            Assert.Equal({"Operação cancelada pelo usuário"}, mensagens.Textos)
        End Using
    End Sub

    ''' <summary>Each overload of the pointer's operation reaches its own operation on the server.</summary>
    <Fact>
    Public Sub PonteiroPorNsrPorDataOuAoPrimeiro()
        Ligar(True)
        Utils.CriarCanalComunicacaoOnline()

        Assert.False(Utils.ServicoOnline.ReposicionarPonteiroMRPMadisDimep(1, "3").Erro)
        Assert.Equal(3, m_relogio.Ponteiro)
        Assert.False(Utils.ServicoOnline.ReposicionarPonteiroMRPMadisDimep(1, New DateTime(2026, 1, 6)).Erro)
        Assert.Equal(2, m_relogio.Ponteiro)
        Assert.False(Utils.ServicoOnline.ReposicionarPonteiroMRPMadisDimep(1).Erro)
        Assert.Equal(1, m_relogio.Ponteiro)

        Utils.FecharCanalComunicacaoOnline(m_pasta)
    End Sub

End Class
