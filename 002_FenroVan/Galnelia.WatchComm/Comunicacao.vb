Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports Galnelia.DBA
Imports org.cesar.dmplight.watchComm.api
Imports org.cesar.dmplight.watchComm.impl.printpoint

''' <summary>
''' Talks to one clock through the vendor's SDK. Each operation returns a RetornoComunicacao; when
''' the clock refuses or cannot be reached, Erro is set and MensagemErro says why, in Portuguese.
''' </summary>
Public Class Comunicacao

    ''' <summary>
    ''' Erro stays False and MensagemErro empty on success; only ObterStatusBobina puts text in
    ''' MensagemErro without an error.
    ''' </summary>
    Public Class RetornoComunicacao
        Public Property Erro As Boolean
        Public Property MensagemErro As String = String.Empty
    End Class

    ''' <summary>
    ''' Property names are the keys of the clock's CONFIG answer and of GRAVAR_CONFIG: Preencher
    ''' reads them by name and CamposConfiguracoes writes them by name, so renaming a property
    ''' changes what is read and sent.
    ''' </summary>
    Public Class Configuracoes
        Public Property VeraoInicio As DateTime
        Public Property VeraoFim As DateTime
        Public Property Avanco As EPrintPointAdvanceSizeType
        Public Property Corte As EPrintPointCutType
        Public Property TecladoHabilitado As Boolean
        Public Property TecladoCodUsado As EPrintPointAccessType
        Public Property TecladoAutenticacao As EPrintPointAuthenticationType
        Public Property CrachaHabilitado As Boolean
        Public Property CrachaCodUsado As EPrintPointAccessType
        Public Property CrachaAutenticacao As EPrintPointAuthenticationType
        Public Property BiometriaAutenticacao As EPrintPointBiometricAuthenticationType
        Public Property Habilitar1N As Boolean
        Public Property Autenticacao1N As EPrintPointAuthenticationTypeIdentification
        Public Property Porta As Integer
        Public Property VersaoFirmware As String
    End Class

    ''' <summary>
    ''' Filled by name from the STATUS answer; a property the clock does not report keeps the value
    ''' it had, and ObterStatus overwrites StatusBobina with words after the fill.
    ''' </summary>
    Public Class EstruturaStatus
        Public Property DataHora As DateTime
        Public Property HorarioVeraoInicio As DateTime
        Public Property HorarioVeraoFinal As DateTime
        Public Property Utiliza2de5Intercalado As Boolean
        Public Property Utiliza2de5Dimep As Boolean
        Public Property Utiliza2de9 As Boolean
        Public Property UtilizaMagneticoDimep As Boolean
        Public Property UtilizaAba As Boolean
        Public Property UtilizaWiegand26Bits As Boolean
        Public Property UtilizaWiegand35Bits As Boolean
        Public Property UtilizaWiegand32Bits As Boolean
        Public Property SmartCard As Boolean
        Public Property Setor As String
        Public Property Bloco As String
        Public Property OffSet As String
        Public Property QuantidadeDigitos As String
        Public Property Formato2de5Intercalado As String
        Public Property Formato2de5Dimep As String
        Public Property Formato3de9 As String
        Public Property FormatoMagneticoDimep As String
        Public Property FormatoAba As String
        Public Property FormatoWiegand26Bits As String
        Public Property FormatoWiegand35Bits As String
        Public Property FormatoWiegand37Bits As String
        Public Property FormatoSmartCard As String
        Public Property TipoCriptografia As String
        Public Property Vetor1 As String
        Public Property Vetor2 As String
        Public Property Verificador1 As String
        Public Property Verificador2 As String
        Public Property UtilizaFormatoEspecialMagnetico As Boolean
        Public Property UtilizaFormatoEspecialAba As Boolean
        Public Property TipoPersonalizacao As String
        Public Property TamanhoCartaoPersonalizado As String
        Public Property CodigoPersonalizacao As String
        Public Property CartaoHabilitado As Boolean
        Public Property CartaoCredencialOuPis As EPrintPointAccessType
        Public Property CartaoAutenticacao As EPrintPointAuthenticationType
        Public Property TecladoHabilitado As Boolean
        Public Property TecladoCredencialOuPIs As EPrintPointAccessType
        Public Property TecladoAutenticacao As EPrintPointAuthenticationType
        Public Property Identificacao1PraN As Boolean
        Public Property IdentificacaoAutenticacao As EPrintPointAuthenticationTypeIdentification
        Public Property Autenticacao As EPrintPointBiometricAuthenticationType
        Public Property CapacidadeFuncionarios As Integer
        Public Property QuantidadeFuncionarios As Integer
        Public Property CapacidadeCredenciais As Integer
        Public Property CapacidadeModuloBiometrico As Integer
        Public Property QuantidadeCredenciais As Integer
        Public Property CapacidadeTemplates As Integer
        Public Property QuantidadeTemplates As Integer
        Public Property QuantidadeMrpPorcentagemCluster As Integer
        Public Property UltimoNsr As Integer
        Public Property QuantidadeRegistrosPonto As Integer
        Public Property QuantidadeRegistrosPontoNaoRecolhidos As Integer
        Public Property CapacidadeSupervisores As Integer
        Public Property QuantidadeSupervisores As Integer
        Public Property NumeroSerieRep As String
        Public Property NumeroSeriePlaca As String
        Public Property NumeroSerieMrp As String
        Public Property NumeroLacreMrp As String
        Public Property VersaoFirmware As String
        Public Property VersaoFirmwareMrp As String
        Public Property MacAddress As String
        Public Property TamanhoAvancoImpressao As EPrintPointAdvanceSizeType
        Public Property TipoCorte As EPrintPointCutType
        Public Property StatusBobina As String
        Public Property EstadoMrp As String
        Public Property EstadoRep As String
        Public Property TemMarcacoes As Boolean
        Public Property TemNovosTemplates As Boolean
        Public Property GerandoAfd As Boolean
        Public Property GerandoRim As Boolean
        Public Property TipoAlimentacao As String
    End Class

    ''' <summary>
    ''' Filled by name from the same STATUS answer as EstruturaStatus; only its own property names
    ''' are looked up.
    ''' </summary>
    Public Class EstruturaStatusLi
        Public Property CapacidadeRegistros As Integer
        Public Property QuantidadeRegistros As Integer
        Public Property CapacidadeDigitais As Integer
        Public Property QuantidadeUsuarios As Integer
        Public Property QuantidadeSupervisores As Integer
        Public Property QuantidadeSenhas As Integer
        Public Property QuantidadeDigitais As Integer
        Public Property VersaoFirmware As String
        Public Property VersaoMrp As String
    End Class

    ''' <summary>
    ''' One line of the FUNCIONARIOS answer: the identifier, a tab, then the PIS.
    ''' </summary>
    Public Class Credencial
        Public Property Identificador As String
        Public Property Pis As String
    End Class

    ''' <summary>
    ''' One line of the REGISTROS answer: NSR, date and PIS separated by tabs; Nsr stays text and
    ''' becomes a number only when the pointer moves.
    ''' </summary>
    Public Class Batida
        Public Property Nsr As String
        Public Property DataHora As DateTime
        Public Property Pis As String
    End Class

    ''' <summary>
    ''' TemplateCodigo is a two-character prefix followed by the PIS; the delete and send methods
    ''' cut the first two characters to get the PIS back.
    ''' </summary>
    Public Class Biometria
        Public Property Pis As String
        Public Property TemplateCodigo As String
        Public Property Template As String
        Public Property Dedo1 As String
        Public Property Dedo2 As String
        Public Property Sensor As String
    End Class

    ''' <summary>Progress of lists and sends, in words.</summary>
    Public Event AtualizarStatusComunicacao(status As String)

    ''' <summary>
    ''' The data-entry (keyboard and badge), biometric and 1:N authentication settings, which are changed
    ''' only in maintenance mode: a partial send leaves them out.
    ''' </summary>
    Private Shared ReadOnly ConfiguracoesManutencao() As String = {"TecladoHabilitado", "TecladoCodUsado", "TecladoAutenticacao",
                                                                     "CrachaHabilitado", "CrachaCodUsado", "CrachaAutenticacao",
                                                                     "BiometriaAutenticacao", "Habilitar1N", "Autenticacao1N"}

    ''' <summary>Dates cross the wire in this invariant form.</summary>
    Private Const FormatoData As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>The port when the equipment's settings hold none, as frmCONFIG shows it.</summary>
    Private Const PortaPadrao As Integer = 3000

    Private ReadOnly m_numeroEquipamento As Integer
    Private ReadOnly m_caminhoAplicacao As String
    ''' <summary>
    ''' Used to connect and shown in the connection error message.
    ''' </summary>
    Private ReadOnly m_ip As String
    Private ReadOnly m_geral As Geral
    ''' <summary>
    ''' Reset to False at the start of every Executar and set by CancelarComunicacao; only the list
    ''' and send loops check it, between items.
    ''' </summary>
    Private m_cancelado As Boolean

    Public Sub New(numeroEquipamento As Integer, caminhoAplicacao As String, ip As String)
        m_numeroEquipamento = numeroEquipamento
        m_caminhoAplicacao = caminhoAplicacao
        m_ip = ip
        ' Geral, built for this equipment number and path, supplies the port, biometric type and
        ' model, and keeps the serial number and last NSR.
        m_geral = New Geral(numeroEquipamento, caminhoAplicacao)
    End Sub

    ''' <summary>Fills the status and keeps the REP serial number for Geral.ObterSerial.</summary>
    Public Function ObterStatus(status As EstruturaStatus) As RetornoComunicacao
        Return Executar(Sub(tcp)
                            ' The answer must hold a Bobina entry; without it the lookup throws
                            ' and Executar reports a generic communication error.
                            Dim valores As Dictionary(Of String, String) = LerStatus(tcp, status)
                            status.StatusBobina = DescreverBobina(valores("Bobina"))
                        End Sub)
    End Function

    ''' <summary>The status in the LI layout (model 5).</summary>
    Public Function ObterStatus(status As EstruturaStatusLi) As RetornoComunicacao
        ' Same STATUS read and serial-number save as the other overload, with no paper-roll
        ' description.
        Return Executar(Sub(tcp) LerStatus(tcp, status))
    End Function

    Public Function ReceberConfiguracoes(configuracoes As Configuracoes) As RetornoComunicacao
        ' Preencher parses enum settings from their name or number, and dates from FormatoData.
        Return Executar(Sub(tcp) Preencher(configuracoes, Valores(tcp.Execute("CONFIG"))))
    End Function

    ''' <summary>Throws when the clock cannot be reached.</summary>
    Public Function VerificarEquipamentoEmModoManutencao() As Boolean
        ' Runs outside Executar, so failures reach the caller as exceptions and the cancel flag is
        ' untouched; the ModoManutencao value must be text CBool accepts, such as True, False or a
        ' number.
        Using tcp As TCPComm = Conectar()
            Return CBool(Valores(tcp.Execute("STATUS"))("ModoManutencao"))
        End Using
    End Function

    ''' <summary>Sends this computer's date and time.</summary>
    Public Function EnviarDataHora() As RetornoComunicacao
        ' Sent as one text in the yyyy-MM-dd HH:mm:ss form, whatever the computer's culture.
        Return Executar(Sub(tcp) tcp.Execute("DATAHORA", DateTime.Now.ToString(FormatoData, CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>Every setting, for a clock in maintenance mode.</summary>
    Public Function EnviarConfiguracoes(configuracoes As Configuracoes) As RetornoComunicacao
        ' With parciais False every property but VersaoFirmware goes, the maintenance-only ones
        ' included.
        Return Executar(Sub(tcp) tcp.Execute("GRAVAR_CONFIG", CamposConfiguracoes(configuracoes, False)))
    End Function

    ''' <summary>Every setting but those that need maintenance mode.</summary>
    Public Function EnviarConfiguracoesParciais(configuracoes As Configuracoes) As RetornoComunicacao
        ' Leaves out VersaoFirmware and each name in ConfiguracoesManutencao, so only the
        ' remaining settings reach the clock.
        Return Executar(Sub(tcp) tcp.Execute("GRAVAR_CONFIG", CamposConfiguracoes(configuracoes, True)))
    End Function

    ''' <summary>Moves the collection pointer to the clock's first record.</summary>
    Public Function ReposicionarPonteiroMRP() As RetornoComunicacao
        Return Executar(Sub(tcp) tcp.Execute("PONTEIRO", "PRIMEIRO"))
    End Function

    ''' <summary>Moves the collection pointer to the first record of that day or later.</summary>
    Public Function ReposicionarPonteiroMRP(data As DateTime) As RetornoComunicacao
        ' Date drops the time of day, so the clock gets that day at 00:00:00.
        Return Executar(Sub(tcp) tcp.Execute("PONTEIRO", "DATA", data.Date.ToString(FormatoData, CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>Moves the collection pointer to that NSR, so the next collection starts with it.</summary>
    Public Function ReposicionarPonteiroMRP(nsr As String) As RetornoComunicacao
        ' CLng throws on text that is not a number, which Executar reports as a communication
        ' error; leading zeros disappear, so "000123" goes as "123".
        Return Executar(Sub(tcp) tcp.Execute("PONTEIRO", "NSR", CLng(nsr).ToString()))
    End Function

    ''' <summary>
    ''' The records after the collection pointer; the pointer then moves past those received and the
    ''' last NSR is kept with Geral.SalvarUltimoNsr.
    ''' </summary>
    Public Function ReceberRegistros(batidas As List(Of Batida)) As RetornoComunicacao
        Return Executar(Sub(tcp)
                            ' The whole answer is read before any record is added, so the total
                            ' shown in progress is known from the start.
                            Dim linhas As List(Of String) = tcp.Execute("REGISTROS")
                            Dim recebidas As Integer = 0
                            For Each linha As String In linhas
                                ' A cancel stops reading, but the pointer still moves past the
                                ' records already added and their last NSR is saved before the
                                ' exception marks the result cancelled.
                                If m_cancelado Then Exit For
                                Dim campos() As String = linha.Split(ControlChars.Tab)
                                batidas.Add(New Batida With {.Nsr = campos(0), .DataHora = LerData(campos(1)), .Pis = campos(2)})
                                recebidas += 1
                                Informar("Recebendo registros", recebidas, linhas.Count)
                            Next
                            If recebidas > 0 Then
                                ' Read from the caller's list, whose last element is the last
                                ' record added here, since each one is appended at the end.
                                Dim ultimoNsr As String = batidas(batidas.Count - 1).Nsr
                                ' The pointer goes one past the last NSR received: "000150" moves
                                ' it to 151.
                                tcp.Execute("PONTEIRO", "NSR", (CLng(ultimoNsr) + 1).ToString())
                                m_geral.SalvarUltimoNsr(ultimoNsr)
                            End If
                            ' Thrown only after the pointer update, so records already delivered
                            ' are not collected again; batidas keeps them even though Erro comes
                            ' back True.
                            If m_cancelado Then Throw New OperationCanceledException()
                        End Sub)
    End Function

    ''' <summary>MensagemErro carries the paper-roll state in words, on success too.</summary>
    Public Function ObterStatusBobina() As RetornoComunicacao
        Dim estado As String = String.Empty
        ' On failure MensagemErro keeps Executar's error text instead; on success a Bobina of "1"
        ' gives "Pouco papel na bobina".
        Dim retorno As RetornoComunicacao = Executar(Sub(tcp) estado = DescreverBobina(Valores(tcp.Execute("STATUS"))("Bobina")))
        If Not retorno.Erro Then retorno.MensagemErro = estado
        Return retorno
    End Function

    Public Function ObterCredenciais(credenciais As List(Of Credencial)) As RetornoComunicacao
        Return Executar(Sub(tcp)
                            For Each linha As String In tcp.Execute("FUNCIONARIOS")
                                ' A line with fewer than two fields throws, leaving the
                                ' credentials already added in the list and Erro set.
                                Dim campos() As String = linha.Split(ControlChars.Tab)
                                credenciais.Add(New Credencial With {.Identificador = campos(0), .Pis = campos(1)})
                            Next
                        End Sub)
    End Function

    ''' <summary>Deletes every employee of the clock.</summary>
    Public Function ApagarCadastroDeFuncionarios() As RetornoComunicacao
        Return Executar(Sub(tcp) tcp.Execute("APAGAR_FUNCIONARIOS", "*"))
    End Function

    ''' <summary>Deletes the employees of those credentials.</summary>
    Public Function ApagarCadastroDeFuncionarios(credenciais As List(Of Credencial)) As RetornoComunicacao
        ' The clock gets the PIS of each credential, not its identifier; an empty list still sends
        ' the command with no PIS.
        Return Executar(Sub(tcp) tcp.Execute("APAGAR_FUNCIONARIOS", credenciais.Select(Function(c) c.Pis).ToArray()))
    End Function

    ''' <summary>
    ''' Sends the employer of emp_sai.txt, which the time-attendance system writes beside fun_sai.txt:
    ''' document type in column 0 (1 CNPJ, 2 CPF), document in 1-14, CEI in 15-26, company name in
    ''' 27-176 and place of work in 177-276.
    ''' </summary>
    Public Function EnviarEmpresa() As RetornoComunicacao
        Return Executar(Sub(tcp)
                            ' Only the first line is read; padding to 277 lets every Substring
                            ' below reach column 276 even when trailing fields are missing, and an
                            ' empty file throws.
                            Dim linha As String = File.ReadAllLines(m_caminhoAplicacao & "emp_sai.txt", Encoding.Default)(0).PadRight(277)
                            ' Substring(15, 12) covers columns 15-26 and Substring(27, 150)
                            ' columns 27-176; the fields are trimmed, so a blank place of work
                            ' goes as empty text.
                            tcp.Execute("EMPREGADOR", linha.Substring(0, 1), linha.Substring(1, 14).Trim(), linha.Substring(15, 12).Trim(),
                                        Utils.TirarAcentos(linha.Substring(27, 150).Trim()), Utils.TirarAcentos(linha.Substring(177, 100).Trim()))
                        End Sub)
    End Function

    ''' <summary>
    ''' Sends every employee of fun_sai.txt (identifier in columns 0-19, name in 24-73, PIS in 74-93).
    ''' A zero identifier takes the one last sent for the PIS, kept in ultimo_envio_rep with each one
    ''' sent; each PIS sent goes to envio_ok.txt.
    ''' </summary>
    Public Function EnviarFuncionarios() As RetornoComunicacao
        Return Executar(Sub(tcp)
                            ' Encoding.Default reads the file in the system's ANSI code page.
                            Dim linhas() As String = File.ReadAllLines(m_caminhoAplicacao & "fun_sai.txt", Encoding.Default)
                            ' One connection object serves every employee; each query and each
                            ' Atualiza opens its own database connection.
                            Dim conexao As IDBConnection = New BancoDeDados().RetornarConexao()
                            For i As Integer = 0 To linhas.Length - 1
                                ' Checked before each employee, so a cancel mid-file leaves the
                                ' earlier employees sent and listed in envio_ok.txt.
                                If m_cancelado Then Throw New OperationCanceledException()
                                ' Padding to 94 keeps Substring(74, 20) inside the line when the
                                ' PIS field is short or missing.
                                Dim linha As String = linhas(i).PadRight(94)
                                Dim identificador As String = linha.Substring(0, 20).Trim()
                                Dim pis As String = linha.Substring(74, 20).Trim()

                                If Utils.EhZero(identificador) Then
                                    Dim tabela As DataTable = conexao.RetornaTabela("select n_identificador from ultimo_envio_rep where funcionario_pis = @pis",
                                                                                    New Dictionary(Of String, Object) From {{"pis", pis}})
                                    ' With no row for the PIS, the identifier goes as empty text.
                                    identificador = If(tabela.Rows.Count > 0, tabela.Rows(0)("n_identificador").ToString(), String.Empty)
                                End If

                                ' The name comes from columns 24-73, without accents.
                                tcp.Execute("GRAVAR_FUNCIONARIO", identificador, pis, Utils.TirarAcentos(linha.Substring(24, 50).Trim()))

                                ' Delete then insert leaves one row per PIS, holding the
                                ' identifier just sent; the check runs again because a zero
                                ' identifier may have been replaced from the table.
                                If Not Utils.EhZero(identificador) Then
                                    conexao.Inicia_Delete("ultimo_envio_rep")
                                    conexao.Insere_Where("funcionario_pis", pis, TiposCampos.STRING)
                                    conexao.Atualiza()
                                    conexao.Inicia_Insert("ultimo_envio_rep")
                                    conexao.Insere_Campo("funcionario_pis", pis, TiposCampos.STRING)
                                    conexao.Insere_Campo("n_identificador", identificador, TiposCampos.STRING)
                                    conexao.Atualiza()
                                End If

                                ' Appended only after the clock and the database accepted the
                                ' employee, so on a failure the file ends at the last PIS fully
                                ' sent.
                                File.AppendAllText(m_caminhoAplicacao & "envio_ok.txt", pis & vbCrLf, Encoding.Default)
                                Informar("Enviando funcionários", i + 1, linhas.Length)
                            Next
                        End Sub)
    End Function

    ''' <summary>
    ''' The clock's templates, one per employee; each code is the biometric type's prefix and the PIS.
    ''' </summary>
    Public Function ListarBiometrias(biometrias As List(Of Biometria)) As RetornoComunicacao
        Return Executar(Sub(tcp)
                            ' Computed once per list; ApagarDigitais and EnviarDigitais drop two
                            ' characters, which matches these prefixes.
                            Dim prefixo As String = PrefixoTemplate()
                            Dim listaPis As List(Of String) = tcp.Execute("BIOMETRIAS")
                            For i As Integer = 0 To listaPis.Count - 1
                                If m_cancelado Then Throw New OperationCanceledException()
                                ' One BIOMETRIA request per PIS; the first line of its answer
                                ' holds finger 1, finger 2, sensor and template, tab-separated,
                                ' and fewer fields throw.
                                Dim campos() As String = tcp.Execute("BIOMETRIA", listaPis(i))(0).Split(ControlChars.Tab)
                                ' Prefix "SG" and PIS "123" give the code "SG123".
                                biometrias.Add(New Biometria With {.Pis = listaPis(i), .TemplateCodigo = prefixo & listaPis(i), .Dedo1 = campos(0),
                                                                   .Dedo2 = campos(1), .Sensor = campos(2), .Template = campos(3)})
                                Informar("Listando biometrias", i + 1, listaPis.Count)
                            Next
                        End Sub)
    End Function

    Public Function ApagarDigitais() As RetornoComunicacao
        Return Executar(Sub(tcp) tcp.Execute("APAGAR_BIOMETRIAS", "*"))
    End Function

    ''' <summary>Deletes the templates of those codes (prefix and PIS).</summary>
    Public Function ApagarDigitais(codigos As List(Of String)) As RetornoComunicacao
        ' Substring(2) drops the prefix: "SP123" becomes "123"; a code shorter than two characters
        ' throws.
        Return Executar(Sub(tcp) tcp.Execute("APAGAR_BIOMETRIAS", codigos.Select(Function(c) c.Substring(2)).ToArray()))
    End Function

    ''' <summary>Sends each template to the employee whose PIS follows its code's prefix.</summary>
    Public Function EnviarDigitais(biometrias As List(Of Biometria)) As RetornoComunicacao
        Return Executar(Sub(tcp)
                            For i As Integer = 0 To biometrias.Count - 1
                                If m_cancelado Then Throw New OperationCanceledException()
                                Dim bio As Biometria = biometrias(i)
                                ' Missing finger and sensor values go as empty text; the template
                                ' goes as it is.
                                tcp.Execute("GRAVAR_BIOMETRIA", bio.TemplateCodigo.Substring(2), If(bio.Dedo1, ""), If(bio.Dedo2, ""), If(bio.Sensor, ""), bio.Template)
                                Informar("Enviando biometrias", i + 1, biometrias.Count)
                            Next
                        End Sub)
    End Function

    ''' <summary>Stops the list or send that is running after its current item.</summary>
    Public Sub CancelarComunicacao()
        ' Only the loops that check m_cancelado respond, and since Executar clears the flag on
        ' start, a cancel made before an operation begins has no effect.
        m_cancelado = True
    End Sub

    ''' <summary>
    ''' Runs one operation on a new connection. A refusal gives the clock's message; any other failure
    ''' is also written to the error log.
    ''' </summary>
    Private Function Executar(operacao As Action(Of TCPComm)) As RetornoComunicacao
        Dim retorno As New RetornoComunicacao
        ' Cleared here so a cancel of an earlier operation does not stop this one.
        m_cancelado = False
        Try
            ' The Using block closes the connection whether the operation ends normally or throws.
            Using tcp As TCPComm = Conectar()
                operacao(tcp)
            End Using
        Catch ex As WatchCommException
            retorno.Erro = True
            retorno.MensagemErro = "O equipamento recusou a operação: " & ex.Message
        Catch ex As OperationCanceledException
            retorno.Erro = True
            retorno.MensagemErro = "Operação cancelada pelo usuário"
        Catch ex As Exception
            retorno.Erro = True
            If TypeOf ex Is SocketException Then
                ' The port comes from the same lookup Conectar used, to report the one that was
                ' tried.
                retorno.MensagemErro = String.Format("Não foi possível conectar ao equipamento (IP {0}, porta {1})", m_ip, ObterPorta())
            ElseIf TypeOf ex Is FileNotFoundException Then
                ' Only the file name is shown, without the application path.
                retorno.MensagemErro = "Arquivo não encontrado: " & Path.GetFileName(CType(ex, FileNotFoundException).FileName)
            Else
                retorno.MensagemErro = "Erro na comunicação com o equipamento: " & ex.Message
            End If
            ' Only failures reaching this branch are logged; refusals and cancels are not.
            Utils.GravarErro(ex, m_caminhoAplicacao)
        End Try
        Return retorno
    End Function

    Private Function Conectar() As TCPComm
        Dim tcp As New TCPComm()
        Try
            ' On a failed connect the object is disposed and the original exception rethrown, so
            ' Executar still sees its type.
            tcp.Connect(m_ip, ObterPorta())
        Catch
            tcp.Dispose()
            Throw
        End Try
        ' Returned connected; the caller's Using owns and disposes it.
        Return tcp
    End Function

    ''' <summary>The port of the equipment's settings.</summary>
    Private Function ObterPorta() As Integer
        Dim porta As Integer
        ' An empty or non-numeric settings line falls back to PortaPadrao, 3000.
        If Integer.TryParse(m_geral.RetornarLinhaArquivoConfiguracoes(Utils.LinhaArquivoConfiguracao.Porta, m_numeroEquipamento), porta) Then Return porta
        Return PortaPadrao
    End Function

    Private Sub Informar(acao As String, item As Integer, total As Integer)
        ' Item 3 of 10 while sending employees reads "Enviando funcionários: 3 de 10".
        RaiseEvent AtualizarStatusComunicacao(String.Format("{0}: {1} de {2}", acao, item, total))
    End Sub

    ''' <summary>Reads the clock's status into the structure and keeps the REP serial number.</summary>
    Private Function LerStatus(tcp As TCPComm, status As Object) As Dictionary(Of String, String)
        ' status is typed Object so both structures share this reading; NumeroSerieRep must be in
        ' the answer or the lookup throws.
        Dim valoresStatus As Dictionary(Of String, String) = Valores(tcp.Execute("STATUS"))
        Preencher(status, valoresStatus)
        m_geral.SalvarSerial(valoresStatus("NumeroSerieRep"))
        Return valoresStatus
    End Function

    ''' <summary>The "name=value" lines of an answer.</summary>
    Private Shared Function Valores(linhas As List(Of String)) As Dictionary(Of String, String)
        ' Split at the first "=" only, so "Chave=a=b" gives the value "a=b"; a line without "=" or
        ' a repeated name throws.
        Return linhas.Select(Function(l) l.Split({"="c}, 2)).ToDictionary(Function(p) p(0), Function(p) p(1))
    End Function

    ''' <summary>Sets each property of the structure that the clock reports under its name.</summary>
    Private Shared Sub Preencher(estrutura As Object, valoresClock As Dictionary(Of String, String))
        ' Names match the answer's keys case-sensitively; properties with no key in the answer are
        ' skipped and keep their values.
        For Each propriedade As PropertyInfo In estrutura.GetType().GetProperties()
            Dim texto As String = Nothing
            If Not valoresClock.TryGetValue(propriedade.Name, texto) Then Continue For
            Dim tipo As Type = propriedade.PropertyType
            ' Enum.Parse takes a name or a number; Convert.ChangeType uses the invariant culture,
            ' so a Boolean needs True or False and an Integer needs invariant digits.
            If tipo.IsEnum Then
                propriedade.SetValue(estrutura, [Enum].Parse(tipo, texto))
            ElseIf tipo Is GetType(DateTime) Then
                propriedade.SetValue(estrutura, LerData(texto))
            Else
                propriedade.SetValue(estrutura, Convert.ChangeType(texto, tipo, CultureInfo.InvariantCulture))
            End If
        Next
    End Sub

    Private Shared Function LerData(texto As String) As DateTime
        ' Any other layout throws a FormatException.
        Return DateTime.ParseExact(texto, FormatoData, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The settings as "name=value" fields; the firmware version is the clock's own.</summary>
    Private Shared Function CamposConfiguracoes(configuracoes As Configuracoes, parciais As Boolean) As String()
        ' Dates go in FormatoData, enums as their underlying number (a value of 2 goes as
        ' "Avanco=2") and the rest by invariant Convert.ToString, so booleans go as True or False.
        Return (From propriedade In GetType(Configuracoes).GetProperties()
                Where propriedade.Name <> "VersaoFirmware" AndAlso Not (parciais AndAlso ConfiguracoesManutencao.Contains(propriedade.Name))
                Let valor = propriedade.GetValue(configuracoes)
                Select propriedade.Name & "=" & If(TypeOf valor Is DateTime, CDate(valor).ToString(FormatoData, CultureInfo.InvariantCulture),
                                                   If(TypeOf valor Is [Enum], CInt(valor).ToString(), Convert.ToString(valor, CultureInfo.InvariantCulture)))).ToArray()
    End Function

    ''' <summary>The clock's paper-roll state (0 paper, 1 little paper, 2 none) in words.</summary>
    Private Shared Function DescreverBobina(estado As String) As String
        ' Any value other than "0" or "1" reads as no paper, including an unexpected one.
        Select Case estado
            Case "0"
                Return "Bobina com papel"
            Case "1"
                Return "Pouco papel na bobina"
            Case Else
                Return "Sem papel na bobina"
        End Select
    End Function

    ''' <summary>
    ''' The biometric type's template prefix, the one the biometrics screen lists the system's templates by.
    ''' </summary>
    Private Function PrefixoTemplate() As String
        ' The biometric type wins: Sagem gives "SG" and Suprema "SP"; only other types fall
        ' through to the model, where padron gives "PP", madis "MP" and any other "MD".
        Select Case m_geral.ObterTipoBiometria()
            Case Utils.TipoBiometria.BiometriaSagem
                Return "SG"
            Case Utils.TipoBiometria.BiometriaSuprema
                Return "SP"
        End Select
        Select Case m_geral.ObterModeloEquipamento()
            Case WatchProtocolType.padron
                Return "PP"
            Case WatchProtocolType.madis
                Return "MP"
            Case Else
                Return "MD"
        End Select
    End Function

End Class
