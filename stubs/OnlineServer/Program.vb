' Stand-in for the online server that FenroVan reaches with /online (a server that commands the
' clocks, not to be had). Usage: OnlineServer.exe port FenroVanFolder
' It hosts Galnelia.WatchComm's service contract on 127.0.0.1 at that port, with BasicHttpBinding.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Dispatcher
Imports System.Threading.Tasks

Public Module Program

    Sub Main(ByVal args As String())
        Dim host = Hospedar(CInt(args(0)), args(1))
        Console.WriteLine("Servidor online em " & host.BaseAddresses(0).ToString())
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Opens the service at http://127.0.0.1:porta/ServicoOnline; each call works on the clocks of
    ''' the equipment settings kept in pastaFenroVan.
    ''' </summary>
    Public Function Hospedar(ByVal porta As Integer, ByVal pastaFenroVan As String) As ServiceHost
        pastaFenroVan = IO.Path.GetFullPath(pastaFenroVan)
        If Not pastaFenroVan.EndsWith("\") AndAlso Not pastaFenroVan.EndsWith("/") Then pastaFenroVan &= "\"
        Dim host As New ServiceHost(New ServicoOnline(pastaFenroVan), New Uri("http://127.0.0.1:" & porta & "/ServicoOnline"))
        ' BasicHttpBinding's elements, with CanaisParalelos so that a Cancelar is taken while a list runs.
        Dim elementos As BindingElementCollection = New BasicHttpBinding().CreateBindingElements()
        elementos.Insert(elementos.Count - 1, New CanaisParalelos())
        host.AddServiceEndpoint(GetType(Galnelia.WatchComm.IServicoOnline), New CustomBinding(elementos), "")
        ' Mono's ServiceHost.Open leaves a transaction scope on the thread that opens it, which would
        ' take in that thread's later database work: it opens on a thread of its own. The service's
        ' instance context opens there too: Mono opens it at the first call, which fails for a second
        ' call that comes meanwhile.
        Task.Factory.StartNew(Sub()
                                  host.Open()
                                  CType(host.ChannelDispatchers(0), ChannelDispatcher).Endpoints(0).DispatchRuntime.SingletonInstanceContext.Open()
                              End Sub, TaskCreationOptions.LongRunning).Wait()
        Return host
    End Function

End Module
