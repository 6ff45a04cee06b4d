' Stand-in for a time clock (REP), a device that is not rebuilt. It listens on 127.0.0.1, keeps what
' it is sent (settings, date and time, employer, employees with their credentials, templates,
' records and the collection pointer) and answers from it, in the line protocol of the clock SDK
' stand-in (stubs/WatchCommSdk): a command of tab-separated fields; "OK<tab>n" and n lines, or
' "ERR<tab>message". Its identity (serial numbers, firmware, MAC address) is fixed.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Relogio

    Private Const FormatoData As String = "yyyy-MM-dd HH:mm:ss"

    Private Class Registro
        Public Nsr As Integer
        Public DataHora As DateTime
        Public Pis As String
    End Class

    ''' <summary>The clock refuses a command; the message is shown to the user.</summary>
    Private Class Recusa
        Inherits Exception
        Public Sub New(mensagem As String)
            MyBase.New(mensagem)
        End Sub
    End Class

    Public ReadOnly Configuracoes As New Dictionary(Of String, String) From {
        {"VeraoInicio", "2000-01-01 00:00:00"}, {"VeraoFim", "2000-01-01 00:00:00"}, {"Avanco", "0"}, {"Corte", "0"},
        {"TecladoHabilitado", "False"}, {"TecladoCodUsado", "0"}, {"TecladoAutenticacao", "0"},
        {"CrachaHabilitado", "True"}, {"CrachaCodUsado", "0"}, {"CrachaAutenticacao", "0"},
        {"BiometriaAutenticacao", "0"}, {"Habilitar1N", "False"}, {"Autenticacao1N", "0"}, {"Porta", "3000"}}
    ''' <summary>Identifier, PIS and name, by PIS.</summary>
    Public ReadOnly Funcionarios As New SortedDictionary(Of String, String())
    ''' <summary>Fingers 1 and 2, sensor and template, by PIS.</summary>
    Public ReadOnly Digitais As New SortedDictionary(Of String, String())
    Private ReadOnly Registros As New List(Of Registro)
    ''' <summary>Document type, document, CEI, company name and place of work.</summary>
    Public Empregador As String()
    ''' <summary>The NSR that the next collection starts with.</summary>
    Public Ponteiro As Integer = 1
    Private ModoManutencao As Boolean
    ''' <summary>0 with paper, 1 little paper, 2 none.</summary>
    Private Bobina As Integer
    ''' <summary>The clock's time less this computer's.</summary>
    Public DiferencaHorario As TimeSpan
    Private m_ouvinte As TcpListener

    Public ReadOnly Property Porta As Integer

    ''' <summary>
    ''' Reads a seed file of lines "funcionario;PIS;identifier;name", "biometria;PIS;finger 1;finger 2;
    ''' sensor;template", "registro;yyyy-MM-dd HH:mm;PIS" (NSRs follow the order), "manutencao;1" and
    ''' "bobina;0|1|2". Lines starting with # are comments.
    ''' </summary>
    Public Sub Carregar(arquivo As String)
        For Each linha As String In File.ReadAllLines(arquivo, Encoding.UTF8)
            Dim campos() As String = linha.Split(";"c)
            Select Case campos(0).Trim().ToLowerInvariant()
                Case "funcionario"
                    Funcionarios(campos(1)) = {campos(2), campos(1), campos(3)}
                Case "biometria"
                    Digitais(campos(1)) = campos.Skip(2).ToArray()
                Case "registro"
                    Registros.Add(New Registro With {.Nsr = Registros.Count + 1, .DataHora = DateTime.ParseExact(campos(1), "yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture), .Pis = campos(2)})
                Case "manutencao"
                    ModoManutencao = campos(1) = "1"
                Case "bobina"
                    Bobina = CInt(campos(1))
            End Select
        Next
    End Sub

    ''' <summary>Listens on 127.0.0.1 at the port (0 takes a free one) until Parar.</summary>
    Public Sub Iniciar(porta As Integer)
        m_ouvinte = New TcpListener(IPAddress.Loopback, porta)
        m_ouvinte.Start()
        _Porta = CType(m_ouvinte.LocalEndpoint, IPEndPoint).Port
        Configuracoes("Porta") = Me.Porta.ToString()
        Dim aceitar As New Thread(Sub()
                                      Try
                                          Do
                                              Dim cliente As TcpClient = m_ouvinte.AcceptTcpClient()
                                              Dim conexao As New Thread(Sub() Atender(cliente)) With {.IsBackground = True}
                                              conexao.Start()
                                          Loop
                                      Catch ex As SocketException
                                          ' Parar closed the listener.
                                      End Try
                                  End Sub) With {.IsBackground = True}
        aceitar.Start()
    End Sub

    Public Sub Parar()
        m_ouvinte.Stop()
    End Sub

    Private Sub Atender(cliente As TcpClient)
        Using cliente
            Dim leitor As New StreamReader(cliente.GetStream(), New UTF8Encoding(False))
            Dim escritor As New StreamWriter(cliente.GetStream(), New UTF8Encoding(False)) With {.AutoFlush = True, .NewLine = vbLf}
            Try
                Dim comando As String = leitor.ReadLine()
                Do While comando IsNot Nothing
                    Try
                        Dim linhas As List(Of String) = Responder(comando.Split(ControlChars.Tab))
                        escritor.WriteLine("OK" & vbTab & linhas.Count)
                        linhas.ForEach(AddressOf escritor.WriteLine)
                    Catch ex As Recusa
                        escritor.WriteLine("ERR" & vbTab & ex.Message)
                    End Try
                    comando = leitor.ReadLine()
                Loop
            Catch ex As IOException
                ' The other side went away.
            End Try
        End Using
    End Sub

    Private Function Responder(campos() As String) As List(Of String)
        Dim resposta As New List(Of String)
        SyncLock Me
            Select Case campos(0)
                Case "STATUS"
                    resposta.AddRange(Status())
                Case "CONFIG"
                    resposta.AddRange(Configuracoes.Select(Function(c) c.Key & "=" & c.Value))
                    resposta.Add("VersaoFirmware=01.03.07")
                Case "GRAVAR_CONFIG"
                    For Each par As String() In campos.Skip(1).Select(Function(c) c.Split({"="c}, 2))
                        Configuracoes(par(0)) = par(1)
                    Next
                Case "DATAHORA"
                    DiferencaHorario = LerData(campos(1)) - DateTime.Now
                Case "PONTEIRO"
                    Select Case campos(1)
                        Case "PRIMEIRO"
                            Ponteiro = If(Registros.Count > 0, Registros(0).Nsr, 1)
                        Case "DATA"
                            Dim data As DateTime = LerData(campos(2))
                            Ponteiro = Registros.Where(Function(r) r.DataHora >= data).Select(Function(r) r.Nsr).DefaultIfEmpty(UltimoNsr() + 1).First()
                        Case Else
                            Ponteiro = CInt(campos(2))
                    End Select
                Case "REGISTROS"
                    resposta.AddRange(NaoRecolhidos().Select(Function(r) r.Nsr & vbTab & r.DataHora.ToString(FormatoData, CultureInfo.InvariantCulture) & vbTab & r.Pis))
                Case "FUNCIONARIOS"
                    resposta.AddRange(Funcionarios.Values.Select(Function(f) String.Join(vbTab, f)))
                Case "GRAVAR_FUNCIONARIO"
                    Funcionarios(campos(2)) = campos.Skip(1).ToArray()
                Case "APAGAR_FUNCIONARIOS"
                    For Each pis As String In Selecionados(Funcionarios.Keys, campos)
                        Funcionarios.Remove(pis)
                        Digitais.Remove(pis)
                    Next
                Case "EMPREGADOR"
                    Empregador = campos.Skip(1).ToArray()
                Case "BIOMETRIAS"
                    resposta.AddRange(Digitais.Keys)
                Case "BIOMETRIA"
                    If Not Digitais.ContainsKey(campos(1)) Then Throw New Recusa("biometria não encontrada")
                    resposta.Add(String.Join(vbTab, Digitais(campos(1))))
                Case "GRAVAR_BIOMETRIA"
                    Digitais(campos(1)) = campos.Skip(2).ToArray()
                Case "APAGAR_BIOMETRIAS"
                    Selecionados(Digitais.Keys, campos).ForEach(Sub(pis) Digitais.Remove(pis))
                Case Else
                    Throw New Recusa("comando desconhecido")
            End Select
        End SyncLock
        Return resposta
    End Function

    ''' <summary>The status, with counts taken from the clock's contents.</summary>
    Private Function Status() As String()
        Dim total As Integer = Registros.Count
        Return {
            "DataHora=" & (DateTime.Now + DiferencaHorario).ToString(FormatoData, CultureInfo.InvariantCulture),
            "HorarioVeraoInicio=" & Configuracoes("VeraoInicio"), "HorarioVeraoFinal=" & Configuracoes("VeraoFim"),
            "CartaoHabilitado=" & Configuracoes("CrachaHabilitado"), "CartaoCredencialOuPis=" & Configuracoes("CrachaCodUsado"),
            "CartaoAutenticacao=" & Configuracoes("CrachaAutenticacao"), "TecladoHabilitado=" & Configuracoes("TecladoHabilitado"),
            "TecladoCredencialOuPIs=" & Configuracoes("TecladoCodUsado"), "TecladoAutenticacao=" & Configuracoes("TecladoAutenticacao"),
            "Identificacao1PraN=" & Configuracoes("Habilitar1N"), "IdentificacaoAutenticacao=" & Configuracoes("Autenticacao1N"),
            "Autenticacao=" & Configuracoes("BiometriaAutenticacao"), "TamanhoAvancoImpressao=" & Configuracoes("Avanco"),
            "TipoCorte=" & Configuracoes("Corte"),
            "CapacidadeFuncionarios=15000", "QuantidadeFuncionarios=" & Funcionarios.Count,
            "CapacidadeCredenciais=15000", "QuantidadeCredenciais=" & Funcionarios.Values.Where(Function(f) f(0) <> String.Empty).Count(),
            "CapacidadeModuloBiometrico=3000", "CapacidadeTemplates=3000", "QuantidadeTemplates=" & Digitais.Count,
            "QuantidadeMrpPorcentagemCluster=" & total * 100 \ 1000000, "UltimoNsr=" & UltimoNsr(),
            "QuantidadeRegistrosPonto=" & total, "QuantidadeRegistrosPontoNaoRecolhidos=" & NaoRecolhidos().Count(),
            "TemMarcacoes=" & NaoRecolhidos().Any(),
            "NumeroSerieRep=00004000720000317", "NumeroSeriePlaca=PL0000317", "NumeroSerieMrp=MRP0000317", "NumeroLacreMrp=LC0000317",
            "VersaoFirmware=01.03.07", "VersaoFirmwareMrp=02.00.01", "MacAddress=02:00:00:00:03:17",
            "Bobina=" & Bobina, "EstadoMrp=Normal", "EstadoRep=" & If(ModoManutencao, "Em manutenção", "Em operação"),
            "TipoAlimentacao=Rede elétrica", "ModoManutencao=" & ModoManutencao,
            "CapacidadeRegistros=1000000", "QuantidadeRegistros=" & total, "CapacidadeDigitais=3000",
            "QuantidadeUsuarios=" & Funcionarios.Count, "QuantidadeDigitais=" & Digitais.Count, "VersaoMrp=02.00.01"}
    End Function

    Private Function UltimoNsr() As Integer
        Return If(Registros.Count > 0, Registros(Registros.Count - 1).Nsr, 0)
    End Function

    Private Function NaoRecolhidos() As IEnumerable(Of Registro)
        Return Registros.Where(Function(r) r.Nsr >= Ponteiro)
    End Function

    ''' <summary>Every key for "*", else the PIS numbers given after the command.</summary>
    Private Shared Function Selecionados(chaves As IEnumerable(Of String), campos() As String) As List(Of String)
        Return If(campos.Length > 1 AndAlso campos(1) = "*", chaves, campos.Skip(1)).ToList()
    End Function

    Private Shared Function LerData(texto As String) As DateTime
        Return DateTime.ParseExact(texto, FormatoData, CultureInfo.InvariantCulture)
    End Function

End Class
