' Stand-in for the online server's service (a server that commands the clocks, not to be had):
' each call is carried out through Galnelia.WatchComm.Comunicacao on the clock whose IP is in the
' equipment's settings in FenroVan's folder, as FenroVan itself does without /online.
Imports System.ServiceModel
Imports Galnelia.WatchComm
Imports Galnelia.WatchComm.Comunicacao

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple)>
Public Class ServicoOnline
    Implements IServicoOnline

    Private ReadOnly pastaFenroVan As String
    ' The last Comunicacao of each equipment, which CancelarComunicacao stops.
    Private ReadOnly emCurso As New Concurrent.ConcurrentDictionary(Of Integer, Comunicacao)

    Public Sub New(ByVal pastaFenroVan As String)
        Me.pastaFenroVan = pastaFenroVan
    End Sub

    ''' <summary>
    ''' Runs the operation on a new Comunicacao (which fills the structure or list it is given, and
    ''' so the ByRef argument that goes back) with the equipment's clock; without its settings
    ''' file it answers as FenroVan's forms do.
    ''' </summary>
    Private Function Executar(ByVal numeroEquipamento As Integer, ByVal operacao As Func(Of Comunicacao, RetornoComunicacao)) As RetornoComunicacao
        Dim ip As String = String.Empty
        If Not New Geral(numeroEquipamento, pastaFenroVan).ObterIp(ip) Then
            Return New RetornoComunicacao With {.Erro = True, .MensagemErro = "Arquivo de configurações não encontrado"}
        End If
        Dim comunicacao As New Comunicacao(numeroEquipamento, pastaFenroVan, ip)
        emCurso(numeroEquipamento) = comunicacao
        Return operacao(comunicacao)
    End Function

    Public Function ObterStatusMadisDimep(ByVal numeroEquipamento As Integer, ByRef estruturaStatus As EstruturaStatus) As RetornoComunicacao Implements IServicoOnline.ObterStatusMadisDimep
        Dim status = estruturaStatus
        Return Executar(numeroEquipamento, Function(c) c.ObterStatus(status))
    End Function

    Public Function ReceberConfiguracoesMadisDimep(ByVal numeroEquipamento As Integer, ByRef configuracoes As Configuracoes) As RetornoComunicacao Implements IServicoOnline.ReceberConfiguracoesMadisDimep
        Dim recebidas = configuracoes
        Return Executar(numeroEquipamento, Function(c) c.ReceberConfiguracoes(recebidas))
    End Function

    Public Function EnviarConfiguracoesMadisDimep(ByVal numeroEquipamento As Integer, ByVal configuracoes As Configuracoes) As RetornoComunicacao Implements IServicoOnline.EnviarConfiguracoesMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.EnviarConfiguracoes(configuracoes))
    End Function

    Public Function EnviarConfiguracoesParciaisMadisDimep(ByVal numeroEquipamento As Integer, ByVal configuracoes As Configuracoes) As RetornoComunicacao Implements IServicoOnline.EnviarConfiguracoesParciaisMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.EnviarConfiguracoesParciais(configuracoes))
    End Function

    Public Function EnviarDataHoraMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao Implements IServicoOnline.EnviarDataHoraMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.EnviarDataHora())
    End Function

    Public Function ReposicionarPonteiroMRPMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao Implements IServicoOnline.ReposicionarPonteiroMRPMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ReposicionarPonteiroMRP())
    End Function

    Public Function ReposicionarPonteiroMRPMadisDimep(ByVal numeroEquipamento As Integer, ByVal data As DateTime) As RetornoComunicacao Implements IServicoOnline.ReposicionarPonteiroMRPMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ReposicionarPonteiroMRP(data))
    End Function

    Public Function ReposicionarPonteiroMRPMadisDimep(ByVal numeroEquipamento As Integer, ByVal nsr As String) As RetornoComunicacao Implements IServicoOnline.ReposicionarPonteiroMRPMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ReposicionarPonteiroMRP(nsr))
    End Function

    Public Function ObterCredenciaisMadisDimep(ByVal numeroEquipamento As Integer, ByRef credenciais As List(Of Credencial)) As RetornoComunicacao Implements IServicoOnline.ObterCredenciaisMadisDimep
        Dim lista = credenciais
        Return Executar(numeroEquipamento, Function(c) c.ObterCredenciais(lista))
    End Function

    Public Function ApagarCadastroDeFuncionariosMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao Implements IServicoOnline.ApagarCadastroDeFuncionariosMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ApagarCadastroDeFuncionarios())
    End Function

    Public Function ApagarCadastroDeFuncionariosMadisDimep(ByVal numeroEquipamento As Integer, ByVal credenciais As List(Of Credencial)) As RetornoComunicacao Implements IServicoOnline.ApagarCadastroDeFuncionariosMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ApagarCadastroDeFuncionarios(credenciais))
    End Function

    Public Function ObterStatusBobinaMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao Implements IServicoOnline.ObterStatusBobinaMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ObterStatusBobina())
    End Function

    Public Function ReceberRegistrosMadisDimep(ByVal numeroEquipamento As Integer, ByRef batidas As List(Of Batida)) As RetornoComunicacao Implements IServicoOnline.ReceberRegistrosMadisDimep
        Dim lista = batidas
        Return Executar(numeroEquipamento, Function(c) c.ReceberRegistros(lista))
    End Function

    Public Function EnviarEmpresaMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao Implements IServicoOnline.EnviarEmpresaMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.EnviarEmpresa())
    End Function

    Public Function EnviarFuncionariosMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao Implements IServicoOnline.EnviarFuncionariosMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.EnviarFuncionarios())
    End Function

    Public Function ListarBiometriasMadisDimep(ByVal numeroEquipamento As Integer, ByRef biometrias As List(Of Biometria)) As RetornoComunicacao Implements IServicoOnline.ListarBiometriasMadisDimep
        Dim lista = biometrias
        Return Executar(numeroEquipamento, Function(c) c.ListarBiometrias(lista))
    End Function

    Public Function ApagarDigitaisMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao Implements IServicoOnline.ApagarDigitaisMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ApagarDigitais())
    End Function

    Public Function ApagarDigitaisMadisDimep(ByVal numeroEquipamento As Integer, ByVal codigos As List(Of String)) As RetornoComunicacao Implements IServicoOnline.ApagarDigitaisMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.ApagarDigitais(codigos))
    End Function

    Public Function EnviarDigitaisMadisDimep(ByVal numeroEquipamento As Integer, ByVal biometrias As List(Of Biometria)) As RetornoComunicacao Implements IServicoOnline.EnviarDigitaisMadisDimep
        Return Executar(numeroEquipamento, Function(c) c.EnviarDigitais(biometrias))
    End Function

    Public Sub CancelarComunicacao(ByVal numeroEquipamento As String) Implements IServicoOnline.CancelarComunicacao
        Dim comunicacao As Comunicacao = Nothing
        If emCurso.TryGetValue(CInt(numeroEquipamento), comunicacao) Then comunicacao.CancelarComunicacao()
    End Sub

End Class
