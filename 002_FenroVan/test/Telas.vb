' Shared test helpers: PrepararSessao (fresh program folder), Using New Mensagens(respostas) (answers each MsgBox, keeps its text), Chamar/Campo (a form's private handler/field).
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports Galnelia.WatchComm

' The program keeps its state in shared members (Sessao, Utils), so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Telas

    ''' <summary>
    ''' Points the program at a new empty folder as equipment numeroEquipamento, with every switch
    ''' off and Brazilian dates, and returns the folder (ending with a separator).
    ''' </summary>
    Public Function PrepararSessao(Optional numeroEquipamento As Integer = 1) As String
        Dim pasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "fenrovan-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(pasta)

        Sessao.CaminhoAplicacao = pasta
        Sessao.NumeroEquipamento = numeroEquipamento
        Sessao.ReportarEventosOnline = False
        Utils.TipoSistema = Nothing
        Utils.ListaEquipamentosBobina.Clear()
        Utils.AgendDataHora = False
        Utils.AgendLista = False
        Utils.AgendHorarios = False
        Utils.AgendSirene = False
        Utils.AgendColeta = False
        Utils.UsaMADIS = False
        Utils.Silence = False

        CultureInfo.DefaultThreadCurrentCulture = New CultureInfo("pt-BR")
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture
        Return pasta
    End Function

    ''' <summary>
    ''' Calls the object's method of that name, private ones included; with no arguments given, each
    ''' parameter gets Nothing (an event handler's sender and e).
    ''' </summary>
    Public Function Chamar(alvo As Object, metodo As String, ParamArray argumentos() As Object) As Object
        Dim info As MethodInfo = alvo.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).
            First(Function(m) m.Name = metodo AndAlso (argumentos.Length = 0 OrElse m.GetParameters().Length = argumentos.Length))
        If argumentos.Length = 0 Then argumentos = New Object(info.GetParameters().Length - 1) {}
        Try
            Return info.Invoke(alvo, argumentos)
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Throw
        End Try
    End Function

    Public Function Campo(alvo As Object, nome As String) As Object
        Return alvo.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(alvo)
    End Function

    ''' <summary>A screen's drive list holding that one folder, as EncherComboDrives lists a drive.</summary>
    Public Sub OferecerDrive(combo As ComboBox, caminho As String)
        Dim drives As New DataTable
        drives.Columns.Add("caminho", GetType(String))
        drives.Rows.Add(caminho)
        combo.DataSource = drives
        combo.ValueMember = "caminho"
    End Sub

    ''' <summary>The biometrics screen's clock grid as a list leaves it, with one template code, selected.</summary>
    Public Sub SelecionarDigitalListada(tela As frmMANUTENCAO_BIOMETRIA, codigo As String)
        Dim listadas As New DataTable
        listadas.Columns.Add("template_codigo")
        listadas.Rows.Add(codigo)
        tela.dgvDIGITAIS_EQUIPAMENTO.DataSource = listadas
        tela.dgvDIGITAIS_EQUIPAMENTO.Rows(0).Selected = True
    End Sub

End Module

''' <summary>
''' While in use, answers every message box that opens, on any thread, with the given answers in
''' order (OK once none is left), and keeps the text of each.
''' </summary>
Public NotInheritable Class Mensagens
    Implements IDisposable

    Private ReadOnly m_respostas As Queue(Of MsgBoxResult)
    Private ReadOnly m_respondidas As New HashSet(Of Form)
    Private ReadOnly m_textos As New List(Of String)
    Private ReadOnly m_relogio As Threading.Timer

    Public Sub New(ParamArray respostas() As MsgBoxResult)
        m_respostas = New Queue(Of MsgBoxResult)(respostas)
        m_relogio = New Threading.Timer(AddressOf Responder, Nothing, 20, 20)
    End Sub

    Public ReadOnly Property Textos As List(Of String)
        Get
            SyncLock m_textos
                Return m_textos.ToList()
            End SyncLock
        End Get
    End Property

    Private Sub Responder(estado As Object)
        SyncLock m_textos
            Dim abertas() As Form
            Try
                abertas = Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As InvalidOperationException
                Return
            End Try

            For Each janela As Form In abertas
                If janela.GetType().Name = "MessageBoxForm" AndAlso janela.IsHandleCreated AndAlso janela.Visible AndAlso m_respondidas.Add(janela) Then
                    m_textos.Add(CStr(janela.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(janela)))
                    Dim resposta As DialogResult = CType(If(m_respostas.Count > 0, m_respostas.Dequeue(), MsgBoxResult.Ok), DialogResult)
                    janela.BeginInvoke(Sub() janela.DialogResult = resposta)
                End If
            Next
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using parado As New Threading.ManualResetEvent(False)
            m_relogio.Dispose(parado)
            parado.WaitOne()
        End Using
    End Sub

End Class
