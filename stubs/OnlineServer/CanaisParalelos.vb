' Part of the stand-in for the online server (see Program.vb). Mono's WCF dispatcher takes a
' channel's next request only once the running one is answered, and its HTTP transport hands out one
' channel at a time, so a Cancelar would wait for the list it should stop. Set between the message
' encoding and the HTTP transport (the wire stays BasicHttpBinding's), this hands the dispatcher a new
' channel over the same HTTP channel at each accept, each receiving on a thread of its own, so calls
' run side by side.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Threading
Imports System.Threading.Tasks

Public Class CanaisParalelos
    Inherits BindingElement

    Public Overrides Function Clone() As BindingElement
        Return New CanaisParalelos()
    End Function

    Public Overrides Function GetProperty(Of T As Class)(ByVal context As BindingContext) As T
        Return context.GetInnerProperty(Of T)()
    End Function

    Public Overrides Function CanBuildChannelListener(Of TChannel As {Class, IChannel})(ByVal context As BindingContext) As Boolean
        ' Only the IReplyChannel shape is offered, so any other channel shape is refused even when
        ' the inner transport could build it.
        Return GetType(TChannel) Is GetType(IReplyChannel) AndAlso context.CanBuildInnerChannelListener(Of TChannel)()
    End Function

    Public Overrides Function BuildChannelListener(Of TChannel As {Class, IChannel})(ByVal context As BindingContext) As IChannelListener(Of TChannel)
        Return CType(New Ouvinte(context.BuildInnerChannelListener(Of IReplyChannel)()), IChannelListener(Of TChannel))
    End Function

    ''' <summary>
    ''' Runs the work on a thread of its own, then calls back on another: the dispatcher's callback
    ''' handles the request it received, which must not hold up the thread that began the receive.
    ''' </summary>
    Private Shared Function Iniciar(Of T)(ByVal trabalho As Func(Of T), ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        ' Each Begin call runs on a LongRunning task with its own thread rather than a pool
        ' thread, and the IAsyncResult handed back is that Task itself.
        Dim tarefa As Task(Of T) = Task.Factory.StartNew(Function(s) trabalho(), state, CancellationToken.None, TaskCreationOptions.LongRunning, TaskScheduler.Default)
        If callback IsNot Nothing Then tarefa.ContinueWith(Sub(feita) callback(feita), TaskContinuationOptions.LongRunning)
        Return tarefa
    End Function

    Private Shared Function Terminar(Of T)(ByVal result As IAsyncResult) As T
        ' GetResult rethrows the task's own exception, not one wrapped in an AggregateException.
        Return CType(result, Task(Of T)).GetAwaiter().GetResult()
    End Function

    ''' <summary>Opens the HTTP transport's one channel and shares it with every channel it hands out.</summary>
    Private Class Ouvinte
        Inherits ChannelListenerBase(Of IReplyChannel)

        Private ReadOnly m_interno As IChannelListener(Of IReplyChannel)
        Private m_canal As IReplyChannel

        Public Sub New(ByVal interno As IChannelListener(Of IReplyChannel))
            m_interno = interno
        End Sub

        Public Overrides ReadOnly Property Uri As Uri
            Get
                Return m_interno.Uri
            End Get
        End Property

        Protected Overrides Sub OnOpen(ByVal timeout As TimeSpan)
            m_interno.Open(timeout)
            m_canal = m_interno.AcceptChannel(timeout)
            m_canal.Open(timeout)
        End Sub

        Protected Overrides Function OnBeginOpen(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
            Return Iniciar(Function()
                               OnOpen(timeout)
                               Return True
                           End Function, callback, state)
        End Function

        Protected Overrides Sub OnEndOpen(ByVal result As IAsyncResult)
            Terminar(Of Boolean)(result)
        End Sub

        Protected Overrides Sub OnClose(ByVal timeout As TimeSpan)
            m_canal.Close(timeout)
            m_interno.Close(timeout)
        End Sub

        Protected Overrides Function OnBeginClose(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
            Return Iniciar(Function()
                               OnClose(timeout)
                               Return True
                           End Function, callback, state)
        End Function

        Protected Overrides Sub OnEndClose(ByVal result As IAsyncResult)
            Terminar(Of Boolean)(result)
        End Sub

        Protected Overrides Sub OnAbort()
            m_canal?.Abort()
            m_interno.Abort()
        End Sub

        ''' <summary>
        ''' The timeout is ignored, and every call returns a new Canal over the one shared channel
        ''' without waiting and never Nothing, whereas WCF's AcceptChannel may wait up to the
        ''' timeout and gives Nothing once the listener closes.
        ''' </summary>
        Protected Overrides Function OnAcceptChannel(ByVal timeout As TimeSpan) As IReplyChannel
            Return New Canal(Me, m_canal)
        End Function

        Protected Overrides Function OnBeginAcceptChannel(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
            Return Iniciar(Function() OnAcceptChannel(timeout), callback, state)
        End Function

        Protected Overrides Function OnEndAcceptChannel(ByVal result As IAsyncResult) As IReplyChannel
            Return Terminar(Of IReplyChannel)(result)
        End Function

        ''' <summary>
        ''' This reports a channel as ready at once, which holds because OnAcceptChannel never
        ''' blocks, whereas WCF's WaitForChannel waits up to the timeout.
        ''' </summary>
        Protected Overrides Function OnWaitForChannel(ByVal timeout As TimeSpan) As Boolean
            Return True
        End Function

        Protected Overrides Function OnBeginWaitForChannel(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
            Return Iniciar(Function() True, callback, state)
        End Function

        Protected Overrides Function OnEndWaitForChannel(ByVal result As IAsyncResult) As Boolean
            Return Terminar(Of Boolean)(result)
        End Function

    End Class

    ''' <summary>Receives from the shared HTTP channel; opening or closing it leaves that channel to Ouvinte.</summary>
    Private Class Canal
        Inherits ChannelBase
        Implements IReplyChannel

        Private ReadOnly m_interno As IReplyChannel

        Public Sub New(ByVal ouvinte As ChannelManagerBase, ByVal interno As IReplyChannel)
            MyBase.New(ouvinte)
            m_interno = interno
        End Sub

        Public ReadOnly Property LocalAddress As EndpointAddress Implements IReplyChannel.LocalAddress
            Get
                Return m_interno.LocalAddress
            End Get
        End Property

        Public Function ReceiveRequest() As RequestContext Implements IReplyChannel.ReceiveRequest
            Return m_interno.ReceiveRequest()
        End Function

        Public Function ReceiveRequest(ByVal timeout As TimeSpan) As RequestContext Implements IReplyChannel.ReceiveRequest
            Return m_interno.ReceiveRequest(timeout)
        End Function

        Public Function BeginReceiveRequest(ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IReplyChannel.BeginReceiveRequest
            Return Iniciar(Function() m_interno.ReceiveRequest(), callback, state)
        End Function

        Public Function BeginReceiveRequest(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IReplyChannel.BeginReceiveRequest
            Return Iniciar(Function() m_interno.ReceiveRequest(timeout), callback, state)
        End Function

        Public Function EndReceiveRequest(ByVal result As IAsyncResult) As RequestContext Implements IReplyChannel.EndReceiveRequest
            Return Terminar(Of RequestContext)(result)
        End Function

        Public Function TryReceiveRequest(ByVal timeout As TimeSpan, ByRef context As RequestContext) As Boolean Implements IReplyChannel.TryReceiveRequest
            Return m_interno.TryReceiveRequest(timeout, context)
        End Function

        ''' <summary>
        ''' Through the HTTP channel's TryReceiveRequest, which several threads may wait in at once:
        ''' its own Begin/End pair holds one pending receive only.
        ''' </summary>
        Public Function BeginTryReceiveRequest(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IReplyChannel.BeginTryReceiveRequest
            Return Iniciar(Function()
                               Dim contexto As RequestContext = Nothing
                               Return Tuple.Create(m_interno.TryReceiveRequest(timeout, contexto), contexto)
                           End Function, callback, state)
        End Function

        Public Function EndTryReceiveRequest(ByVal result As IAsyncResult, ByRef context As RequestContext) As Boolean Implements IReplyChannel.EndTryReceiveRequest
            Dim recebido = Terminar(Of Tuple(Of Boolean, RequestContext))(result)
            context = recebido.Item2
            Return recebido.Item1
        End Function

        Public Function WaitForRequest(ByVal timeout As TimeSpan) As Boolean Implements IReplyChannel.WaitForRequest
            Return m_interno.WaitForRequest(timeout)
        End Function

        Public Function BeginWaitForRequest(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IReplyChannel.BeginWaitForRequest
            Return Iniciar(Function() m_interno.WaitForRequest(timeout), callback, state)
        End Function

        Public Function EndWaitForRequest(ByVal result As IAsyncResult) As Boolean Implements IReplyChannel.EndWaitForRequest
            Return Terminar(Of Boolean)(result)
        End Function

        Protected Overrides Sub OnOpen(ByVal timeout As TimeSpan)
        End Sub

        Protected Overrides Function OnBeginOpen(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
            Return Iniciar(Function() True, callback, state)
        End Function

        Protected Overrides Sub OnEndOpen(ByVal result As IAsyncResult)
        End Sub

        Protected Overrides Sub OnClose(ByVal timeout As TimeSpan)
        End Sub

        Protected Overrides Function OnBeginClose(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
            Return OnBeginOpen(timeout, callback, state)
        End Function

        Protected Overrides Sub OnEndClose(ByVal result As IAsyncResult)
        End Sub

        ''' <summary>
        ''' Aborting one Canal leaves the shared HTTP channel running for the others; only Ouvinte's
        ''' OnAbort reaches it.
        ''' </summary>
        Protected Overrides Sub OnAbort()
        End Sub

    End Class

End Class
