Imports System.Configuration
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports Galnelia.WatchComm.Comunicacao

''' <summary>
''' The online server's service: each clock operation of the screens, carried out by the server on
''' the given equipment's clock. The lists and structures passed come back filled.
''' </summary>
<ServiceContract()>
Public Interface IServicoOnline

    <OperationContract()>
    Function ObterStatusMadisDimep(ByVal numeroEquipamento As Integer, ByRef status As EstruturaStatus) As RetornoComunicacao

    <OperationContract()>
    Function ReceberConfiguracoesMadisDimep(ByVal numeroEquipamento As Integer, ByRef configuracoes As Configuracoes) As RetornoComunicacao

    <OperationContract()>
    Function EnviarConfiguracoesMadisDimep(ByVal numeroEquipamento As Integer, ByVal configuracoes As Configuracoes) As RetornoComunicacao

    <OperationContract()>
    Function EnviarConfiguracoesParciaisMadisDimep(ByVal numeroEquipamento As Integer, ByVal configuracoes As Configuracoes) As RetornoComunicacao

    <OperationContract()>
    Function EnviarDataHoraMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao

    <OperationContract()>
    Function ReposicionarPonteiroMRPMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao

    <OperationContract(Name:="ReposicionarPonteiroMRPDataMadisDimep")>
    Function ReposicionarPonteiroMRPMadisDimep(ByVal numeroEquipamento As Integer, ByVal data As DateTime) As RetornoComunicacao

    <OperationContract(Name:="ReposicionarPonteiroMRPNsrMadisDimep")>
    Function ReposicionarPonteiroMRPMadisDimep(ByVal numeroEquipamento As Integer, ByVal nsr As String) As RetornoComunicacao

    <OperationContract()>
    Function ObterCredenciaisMadisDimep(ByVal numeroEquipamento As Integer, ByRef credenciais As List(Of Credencial)) As RetornoComunicacao

    <OperationContract()>
    Function ApagarCadastroDeFuncionariosMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao

    <OperationContract(Name:="ApagarCadastroDeFuncionariosCredenciaisMadisDimep")>
    Function ApagarCadastroDeFuncionariosMadisDimep(ByVal numeroEquipamento As Integer, ByVal credenciais As List(Of Credencial)) As RetornoComunicacao

    <OperationContract()>
    Function ObterStatusBobinaMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao

    <OperationContract()>
    Function ReceberRegistrosMadisDimep(ByVal numeroEquipamento As Integer, ByRef batidas As List(Of Batida)) As RetornoComunicacao

    <OperationContract()>
    Function EnviarEmpresaMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao

    <OperationContract()>
    Function EnviarFuncionariosMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao

    <OperationContract()>
    Function ListarBiometriasMadisDimep(ByVal numeroEquipamento As Integer, ByRef biometrias As List(Of Biometria)) As RetornoComunicacao

    <OperationContract()>
    Function ApagarDigitaisMadisDimep(ByVal numeroEquipamento As Integer) As RetornoComunicacao

    <OperationContract(Name:="ApagarDigitaisCodigosMadisDimep")>
    Function ApagarDigitaisMadisDimep(ByVal numeroEquipamento As Integer, ByVal codigos As List(Of String)) As RetornoComunicacao

    <OperationContract()>
    Function EnviarDigitaisMadisDimep(ByVal numeroEquipamento As Integer, ByVal biometrias As List(Of Biometria)) As RetornoComunicacao

    <OperationContract()>
    Sub CancelarComunicacao(ByVal numeroEquipamento As String)

End Interface

Partial Public NotInheritable Class Utils

    ''' <summary>
    ''' The channel to the online server, open between CriarCanalComunicacaoOnline and
    ''' FecharCanalComunicacaoOnline.
    ''' </summary>
    Public Shared Property ServicoOnline As IServicoOnline

    Private Shared m_canal As IServicoOnline

    ''' <summary>
    ''' Carries each call to the channel out on a pool thread. Mono's HTTP client hands part of a
    ''' call's completion to the caller's synchronization context, which a screen's thread, waiting
    ''' for the answer, never runs: its next call on the server would wait for ever.
    ''' </summary>
    Private Class CanalForaDaTela
        Inherits RealProxy

        Private ReadOnly m_canal As IServicoOnline

        Public Sub New(ByVal canal As IServicoOnline)
            MyBase.New(GetType(IServicoOnline))
            m_canal = canal
        End Sub

        Public Overrides Function Invoke(ByVal mensagem As IMessage) As IMessage
            Dim chamada = CType(mensagem, IMethodCallMessage)
            Dim argumentos() As Object = chamada.Args
            Try
                Dim retorno As Object = Task.Run(Function() chamada.MethodBase.Invoke(m_canal, argumentos)).GetAwaiter().GetResult()
                Return New ReturnMessage(retorno, argumentos, argumentos.Length, chamada.LogicalCallContext, chamada)
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, chamada)
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Opens a channel to the online server at the address of the setting EnderecoServidorOnline of
    ''' the program's config file. A server that is not running raises EndpointNotFoundException here,
    ''' on the caller's thread, before any operation is sent.
    ''' </summary>
    Public Shared Sub CriarCanalComunicacaoOnline()
        Dim endereco As New EndpointAddress(ConfigurationManager.AppSettings("EnderecoServidorOnline"))
        Try
            Using conexao As New TcpClient(endereco.Uri.Host, endereco.Uri.Port)
            End Using
        Catch ex As SocketException
            Throw New EndpointNotFoundException("Servidor online não encontrado em " & endereco.Uri.ToString(), ex)
        End Try
        m_canal = ChannelFactory(Of IServicoOnline).CreateChannel(New BasicHttpBinding(), endereco)
        ServicoOnline = CType(New CanalForaDaTela(m_canal).GetTransparentProxy(), IServicoOnline)
    End Sub

    ''' <summary>
    ''' Closes the channel, aborting it when it has faulted; a failure is written to the error log in
    ''' caminho.
    ''' </summary>
    Public Shared Sub FecharCanalComunicacaoOnline(ByVal caminho As String)
        Dim canal = TryCast(m_canal, ICommunicationObject)
        If canal Is Nothing Then Return
        Try
            If canal.State = CommunicationState.Faulted Then
                canal.Abort()
            Else
                canal.Close()
            End If
        Catch ex As Exception
            canal.Abort()
            GravarErro(ex, caminho)
        End Try
    End Sub

End Class
