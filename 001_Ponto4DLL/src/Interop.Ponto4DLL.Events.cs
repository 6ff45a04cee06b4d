/*
 * Declares the managed half of the event contract for the Ponto4DLL COM classes as groups of
 * three: a hidden dispatch-only source interface, one delegate per source method, and a
 * managed-only __X_Event interface. A client subscribes by calling add_X on the __X_Event
 * interface, as the example program does after casting the provider it creates, and unsubscribes
 * with remove_X. Each delegate's parameter list copies its source method's list, by-reference
 * markers included, so a change to one has to be made to the other as well. Some __X_Event
 * interfaces are written with C# event declarations and others with explicit add_ and remove_
 * methods; both forms declare the same accessor methods.
 */
namespace Ponto4DLL
{
    using System.Runtime.InteropServices;

    // The event source interfaces the COM server calls back, one per event-raising class. Each
    // Guid is the IID that the matching provider's Init passes to FindConnectionPoint, and the
    // sink helpers implement these interfaces. Beside each one: the delegates its sink helper
    // calls, and the __X_Event interface that ComEventInterface ties to the sink interface and to
    // the provider the runtime creates to serve add_ and remove_.

    [ComImport, Guid("F2FA0D13-DA1F-4568-9D42-3713918C99C4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebEnvioConfiguracoes
    {
        /// <summary>
        /// There are no DispId attributes on these members, so which incoming call reaches which
        /// method depends on the runtime's own mapping for a dispatch interface, not on ids written
        /// here; renaming, retyping or reordering members needs care.
        /// </summary>
        void IncrementaProgressoConfiguracoes();
        /// <summary>
        /// Max arrives as a string rather than a number, so a handler that wants to size a progress
        /// bar from it has to convert it itself and decide what to do when the text is not numeric.
        /// </summary>
        void PreparaProgressoConfiguracoes(string Max, string Texto);
    }

    /// <summary>
    /// Takes no arguments, like its source method, so a handler learns only that one step has
    /// passed; any running count has to be kept by the handler, starting from the value it got in
    /// the matching Prepara event.
    /// </summary>
    public delegate void __Ponto4WebEnvioConfiguracoes_IncrementaProgressoConfiguracoesEventHandler();
    public delegate void __Ponto4WebEnvioConfiguracoes_PreparaProgressoConfiguracoesEventHandler(string Max, string Texto);

    /// <summary>
    /// The first type named is the source interface whose Guid the example reads as the connection
    /// point IID. The second is the provider class that Activator.CreateInstance builds around the
    /// COM object. ComVisible(false) keeps this interface out of what COM sees.
    /// </summary>
    [ComEventInterface(typeof(__Ponto4WebEnvioConfiguracoes), typeof(__Ponto4WebEnvioConfiguracoes_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebEnvioConfiguracoes_Event
    {
        /// <summary>
        /// Each add_ and remove_ takes the delegate type declared for that event only; a handler
        /// built for another event cannot be passed here even if its parameters are the same.
        /// </summary>
        void add_IncrementaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_IncrementaProgressoConfiguracoesEventHandler handler);
        void remove_IncrementaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_IncrementaProgressoConfiguracoesEventHandler handler);
        void add_PreparaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_PreparaProgressoConfiguracoesEventHandler handler);
        void remove_PreparaProgressoConfiguracoes(__Ponto4WebEnvioConfiguracoes_PreparaProgressoConfiguracoesEventHandler handler);
    }

    [ComImport, Guid("77E07363-BAE2-454A-8CF7-7F749AE24E17"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebEnvioEmpresas
    {
        void IncrementaProgressoEmpresa();
        void PreparaProgressoEmpresa(string Max, string Texto);
    }

    public delegate void __Ponto4WebEnvioEmpresas_IncrementaProgressoEmpresaEventHandler();
    public delegate void __Ponto4WebEnvioEmpresas_PreparaProgressoEmpresaEventHandler(string Max, string Texto);

    [ComEventInterface(typeof(__Ponto4WebEnvioEmpresas), typeof(__Ponto4WebEnvioEmpresas_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebEnvioEmpresas_Event
    {
        void add_IncrementaProgressoEmpresa(__Ponto4WebEnvioEmpresas_IncrementaProgressoEmpresaEventHandler handler);
        void remove_IncrementaProgressoEmpresa(__Ponto4WebEnvioEmpresas_IncrementaProgressoEmpresaEventHandler handler);
        void add_PreparaProgressoEmpresa(__Ponto4WebEnvioEmpresas_PreparaProgressoEmpresaEventHandler handler);
        void remove_PreparaProgressoEmpresa(__Ponto4WebEnvioEmpresas_PreparaProgressoEmpresaEventHandler handler);
    }

    [ComImport, Guid("0A13564F-DEA0-4A0B-89DB-60A37C086009"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebFuncionarios
    {
        /// <summary>
        /// In this interface the Prepara method is declared before the Incrementa method, the
        /// reverse of the two interfaces above, so no positional pattern can be assumed across
        /// these interfaces.
        /// </summary>
        void PreparaProgressoFuncionario(string Max, string Texto);
        void IncrementaProgressoFuncionario();
    }

    public delegate void __Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler(string Max, string Texto);
    public delegate void __Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler();

    [ComEventInterface(typeof(__Ponto4WebFuncionarios), typeof(__Ponto4WebFuncionarios_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebFuncionarios_Event
    {
        void add_PreparaProgressoFuncionario(__Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler handler);
        void remove_PreparaProgressoFuncionario(__Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler handler);
        void add_IncrementaProgressoFuncionario(__Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler handler);
        void remove_IncrementaProgressoFuncionario(__Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler handler);
    }

    [ComImport, Guid("F8987812-8D2B-4F57-82D3-659DF35FDCC5"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __clsIMP_FUNCIONARIOS
    {
        /// <summary>
        /// tipo is a 16-bit short while qtd is a 32-bit int; the delegate below repeats both
        /// widths, and widening tipo to int in only one of the two declarations would break the
        /// match between them.
        /// </summary>
        void Progresso(short tipo, int qtd);
        void PerguntaSobrescrever(string codigoArquivo, string descricaoArquivo);
    }

    /// <summary>
    /// Handlers receive tipo as a raw short with no enum type attached, so the meaning of each
    /// value comes from the COM server, not from anything declared here.
    /// </summary>
    public delegate void __clsIMP_FUNCIONARIOS_ProgressoEventHandler(short tipo, int qtd);
    public delegate void __clsIMP_FUNCIONARIOS_PerguntaSobrescreverEventHandler(string codigoArquivo, string descricaoArquivo);

    [ComEventInterface(typeof(__clsIMP_FUNCIONARIOS), typeof(__clsIMP_FUNCIONARIOS_EventProvider)), ComVisible(false)]
    public interface __clsIMP_FUNCIONARIOS_Event
    {
        void add_Progresso(__clsIMP_FUNCIONARIOS_ProgressoEventHandler handler);
        void remove_Progresso(__clsIMP_FUNCIONARIOS_ProgressoEventHandler handler);
        void add_PerguntaSobrescrever(__clsIMP_FUNCIONARIOS_PerguntaSobrescreverEventHandler handler);
        void remove_PerguntaSobrescrever(__clsIMP_FUNCIONARIOS_PerguntaSobrescreverEventHandler handler);
    }

    [ComImport, Guid("62C56D35-3EFD-44BE-8495-DB03D2AEE4DC"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __ExportarBatidas
    {
        void Processo(int intContador, int intMaximo);
    }

    public delegate void __ExportarBatidas_ProcessoEventHandler(int intContador, int intMaximo);

    [ComEventInterface(typeof(__ExportarBatidas), typeof(__ExportarBatidas_EventProvider)), ComVisible(false)]
    public interface __ExportarBatidas_Event
    {
        /// <summary>
        /// An interface event compiles to add_Processo and remove_Processo accessor methods, the
        /// same pair the other __X_Event interfaces spell out by hand, so the provider serves both
        /// forms alike.
        /// </summary>
        event __ExportarBatidas_ProcessoEventHandler Processo;
    }

    [ComImport, Guid("EC874206-575C-494F-9FC3-81A3FD0238A3"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __ArquivarCalculos
    {
        /// <summary>
        /// Both parameters are by reference, so a handler may assign new values to Progresso and
        /// Valor; this differs from __ExportarBatidas.Processo, whose counter and maximum are plain
        /// inputs.
        /// </summary>
        void ProcessoTotal(ref int Progresso, ref int Valor);
        void ProcessoParcial(ref int Progresso, ref int Valor);
    }

    /// <summary>
    /// The delegate keeps both ref markers; without them a handler's assignments would only change
    /// local copies and could never be passed back toward the source.
    /// </summary>
    public delegate void __ArquivarCalculos_ProcessoTotalEventHandler(ref int Progresso, ref int Valor);
    public delegate void __ArquivarCalculos_ProcessoParcialEventHandler(ref int Progresso, ref int Valor);

    [ComEventInterface(typeof(__ArquivarCalculos), typeof(__ArquivarCalculos_EventProvider)), ComVisible(false)]
    public interface __ArquivarCalculos_Event
    {
        /// <summary>
        /// Declared as C# events, so subscribers can use += and -= on this interface; those
        /// operators call the same add_ and remove_ accessors that the providers implement.
        /// </summary>
        event __ArquivarCalculos_ProcessoTotalEventHandler ProcessoTotal;
        event __ArquivarCalculos_ProcessoParcialEventHandler ProcessoParcial;
    }

    [ComImport, Guid("F576D5CB-510E-483F-A406-88472FFF839C"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __clsSOLICITACOES_WEB
    {
        void SolicitaMotivoDescarte(string Chave, string Empresa);
        void SolicitaMotivoInclusao(string Chave, string Empresa);
        /// <summary>
        /// Empresa is an int here but a string in the two SolicitaMotivo methods above, so handlers
        /// for these events cannot share one Empresa parameter type.
        /// </summary>
        void SolicitaEquipamento(string Chave, int Empresa, int Equipamento);
        void AceitouSolicacao(int Empresa);
    }

    /// <summary>
    /// Four separate delegate types follow, one per source method, even where two of them share the
    /// parameter list (string, string); each event's add_ accepts only its own type.
    /// </summary>
    public delegate void __clsSOLICITACOES_WEB_SolicitaMotivoDescarteEventHandler(string Chave, string Empresa);
    public delegate void __clsSOLICITACOES_WEB_SolicitaMotivoInclusaoEventHandler(string Chave, string Empresa);
    public delegate void __clsSOLICITACOES_WEB_SolicitaEquipamentoEventHandler(string Chave, int Empresa, int Equipamento);
    public delegate void __clsSOLICITACOES_WEB_AceitouSolicacaoEventHandler(int Empresa);

    [ComEventInterface(typeof(__clsSOLICITACOES_WEB), typeof(__clsSOLICITACOES_WEB_EventProvider)), ComVisible(false)]
    public interface __clsSOLICITACOES_WEB_Event
    {
        event __clsSOLICITACOES_WEB_SolicitaMotivoDescarteEventHandler SolicitaMotivoDescarte;
        event __clsSOLICITACOES_WEB_SolicitaMotivoInclusaoEventHandler SolicitaMotivoInclusao;
        event __clsSOLICITACOES_WEB_SolicitaEquipamentoEventHandler SolicitaEquipamento;
        event __clsSOLICITACOES_WEB_AceitouSolicacaoEventHandler AceitouSolicacao;
    }

    [ComImport, Guid("F8353FAE-A0DD-49D7-B4F4-9301612AAFF6"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __ImportarArquivoTexto
    {
        /// <summary>
        /// TipoProcessoEquipamento is passed by value here, whereas __clsEQUIPAMENTO.Processo
        /// passes the same enum by reference, so a handler's change to Processo stays local to that
        /// handler.
        /// </summary>
        void ProgressoImportacao(TipoProcessoEquipamento Processo, int Progresso, int Total);
    }

    public delegate void __ImportarArquivoTexto_ProgressoImportacaoEventHandler(TipoProcessoEquipamento Processo, int Progresso, int Total);

    [ComEventInterface(typeof(__ImportarArquivoTexto), typeof(__ImportarArquivoTexto_EventProvider)), ComVisible(false)]
    public interface __ImportarArquivoTexto_Event
    {
        event __ImportarArquivoTexto_ProgressoImportacaoEventHandler ProgressoImportacao;
    }

    [ComImport, Guid("61CD50C0-D4E8-4DF4-A933-0AD78973B9B4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebEnvioHorarios
    {
        void IncrementaProgressoHorario();
        /// <summary>
        /// Its two string parameters are named a and b, but they sit in the same positions as Max
        /// and Texto in the sibling Prepara methods; for a dispatch call only their order and types
        /// take part.
        /// </summary>
        void PreparaProgressoHorario(string a, string b);
    }

    public delegate void __Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler();
    public delegate void __Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler(string a, string b);

    [ComEventInterface(typeof(__Ponto4WebEnvioHorarios), typeof(__Ponto4WebEnvioHorarios_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebEnvioHorarios_Event
    {
        void add_IncrementaProgressoHorario(__Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler handler);
        void remove_IncrementaProgressoHorario(__Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler handler);
        void add_PreparaProgressoHorario(__Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler handler);
        void remove_PreparaProgressoHorario(__Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler handler);
    }

    [ComImport, Guid("6118A4D0-1991-4D87-97C3-E62764FBE3F4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebEnvioJustificativa
    {
        void PreparaProgressoJustificativa(string Titulo, string Mensagem);
        void IncrementaProgressoJustificativa();
    }

    public delegate void __Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler(string Titulo, string Mensagem);
    public delegate void __Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler();

    [ComEventInterface(typeof(__Ponto4WebEnvioJustificativa), typeof(__Ponto4WebEnvioJustificativa_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebEnvioJustificativa_Event
    {
        void add_PreparaProgressoJustificativa(__Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler handler);
        void remove_PreparaProgressoJustificativa(__Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler handler);
        void add_IncrementaProgressoJustificativa(__Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler handler);
        void remove_IncrementaProgressoJustificativa(__Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler handler);
    }

    [ComImport, Guid("F8DE67FA-DF79-45D9-BDFC-90F9A19CFA1A"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4Web
    {
        /// <summary>
        /// The largest source interface: four Prepara methods with (Mensagem, Descricao) and four
        /// matching Incrementa methods, one pair per progress stage, so a client tracking every
        /// stage subscribes to eight events.
        /// </summary>
        void PreparaProgressoTemporario(string Mensagem, string Descricao);
        void PreparaProgressoPeriodo(string Mensagem, string Descricao);
        void PreparaProgressoDados(string Mensagem, string Descricao);
        void PreparaProgressoConfiguracoes(string Mensagem, string Descricao);
        void IncrementaProgressoTemporario();
        void IncrementaProgressoPeriodo();
        void IncrementaProgressoDados();
        void IncrementaProgressoConfiguracoes();
    }

    /// <summary>
    /// Eight delegate types are declared even though four share one signature and four share
    /// another, because C# does not convert a delegate instance from one delegate type to a
    /// different one.
    /// </summary>
    public delegate void __Ponto4Web_PreparaProgressoTemporarioEventHandler(string Mensagem, string Descricao);
    public delegate void __Ponto4Web_PreparaProgressoPeriodoEventHandler(string Mensagem, string Descricao);
    public delegate void __Ponto4Web_PreparaProgressoDadosEventHandler(string Mensagem, string Descricao);
    public delegate void __Ponto4Web_PreparaProgressoConfiguracoesEventHandler(string Mensagem, string Descricao);
    public delegate void __Ponto4Web_IncrementaProgressoTemporarioEventHandler();
    public delegate void __Ponto4Web_IncrementaProgressoPeriodoEventHandler();
    public delegate void __Ponto4Web_IncrementaProgressoDadosEventHandler();
    public delegate void __Ponto4Web_IncrementaProgressoConfiguracoesEventHandler();

    [ComEventInterface(typeof(__Ponto4Web), typeof(__Ponto4Web_EventProvider)), ComVisible(false)]
    public interface __Ponto4Web_Event
    {
        /// <summary>
        /// Subscribing to some of these events and not the others is allowed; any event with no
        /// handler simply has nothing to call when the source raises it.
        /// </summary>
        void add_PreparaProgressoTemporario(__Ponto4Web_PreparaProgressoTemporarioEventHandler handler);
        void remove_PreparaProgressoTemporario(__Ponto4Web_PreparaProgressoTemporarioEventHandler handler);
        void add_PreparaProgressoPeriodo(__Ponto4Web_PreparaProgressoPeriodoEventHandler handler);
        void remove_PreparaProgressoPeriodo(__Ponto4Web_PreparaProgressoPeriodoEventHandler handler);
        void add_PreparaProgressoDados(__Ponto4Web_PreparaProgressoDadosEventHandler handler);
        void remove_PreparaProgressoDados(__Ponto4Web_PreparaProgressoDadosEventHandler handler);
        void add_PreparaProgressoConfiguracoes(__Ponto4Web_PreparaProgressoConfiguracoesEventHandler handler);
        void remove_PreparaProgressoConfiguracoes(__Ponto4Web_PreparaProgressoConfiguracoesEventHandler handler);
        void add_IncrementaProgressoTemporario(__Ponto4Web_IncrementaProgressoTemporarioEventHandler handler);
        void remove_IncrementaProgressoTemporario(__Ponto4Web_IncrementaProgressoTemporarioEventHandler handler);
        void add_IncrementaProgressoPeriodo(__Ponto4Web_IncrementaProgressoPeriodoEventHandler handler);
        void remove_IncrementaProgressoPeriodo(__Ponto4Web_IncrementaProgressoPeriodoEventHandler handler);
        void add_IncrementaProgressoDados(__Ponto4Web_IncrementaProgressoDadosEventHandler handler);
        void remove_IncrementaProgressoDados(__Ponto4Web_IncrementaProgressoDadosEventHandler handler);
        void add_IncrementaProgressoConfiguracoes(__Ponto4Web_IncrementaProgressoConfiguracoesEventHandler handler);
        void remove_IncrementaProgressoConfiguracoes(__Ponto4Web_IncrementaProgressoConfiguracoesEventHandler handler);
    }

    [ComImport, Guid("37A1D6D4-7B92-4653-AD4F-163EB36B27D0"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __clsREGS_OFFLINE
    {
        /// <summary>
        /// All three arguments are by reference, including the Processo enum, so a handler may
        /// change the process kind as well as the two counts.
        /// </summary>
        void Processo(ref TipoProcessoRegOffline Processo, ref int TotalRegistros, ref int RegistrosProcessados);
    }

    /// <summary>
    /// The parameter list repeats the source method, with the same order and ref markers, so
    /// TotalRegistros comes before RegistrosProcessados here just as in the interface above.
    /// </summary>
    public delegate void __clsREGS_OFFLINE_ProcessoEventHandler(ref TipoProcessoRegOffline Processo, ref int TotalRegistros, ref int RegistrosProcessados);

    [ComEventInterface(typeof(__clsREGS_OFFLINE), typeof(__clsREGS_OFFLINE_EventProvider)), ComVisible(false)]
    public interface __clsREGS_OFFLINE_Event
    {
        void add_Processo(__clsREGS_OFFLINE_ProcessoEventHandler handler);
        void remove_Processo(__clsREGS_OFFLINE_ProcessoEventHandler handler);
    }

    [ComImport, Guid("55AB910A-0F1A-491D-AB9B-47F44F94951E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __clsEQUIPAMENTO
    {
        /// <summary>
        /// Worked example from the sample program: Processo is fired with (1, 3, 10) and the
        /// handler assigns valorAtual = valorTotal, so valorAtual goes from 3 to 10 inside the
        /// handler, and that by-reference value is what the program then reads from args[1].
        /// </summary>
        void Processo(ref TipoProcessoEquipamento tipoProcesso, ref int valorAtual, ref int valorTotal);
        /// <summary>
        /// MudaEstado takes its enum by value; the sample program fires it with state 2 while
        /// subscribed and, after remove_MudaEstado, with state 3, when no MudaEstado handler
        /// remains.
        /// </summary>
        void MudaEstado(TipoEstadoEquipamento estado);
        /// <summary>
        /// The argument is an object of type clsREGS_OFFLINE rather than a number or string, so a
        /// TemRejeitados handler receives an object reference from the server.
        /// </summary>
        void TemRejeitados(clsREGS_OFFLINE registros);
    }

    /// <summary>
    /// Both ref markers and the parameter order must stay as in the source method, because the
    /// sample program assigns valorAtual through this delegate and reads the result back from its
    /// argument array.
    /// </summary>
    public delegate void __clsEQUIPAMENTO_ProcessoEventHandler(ref TipoProcessoEquipamento tipoProcesso, ref int valorAtual, ref int valorTotal);
    public delegate void __clsEQUIPAMENTO_MudaEstadoEventHandler(TipoEstadoEquipamento estado);
    public delegate void __clsEQUIPAMENTO_TemRejeitadosEventHandler(clsREGS_OFFLINE registros);

    [ComEventInterface(typeof(__clsEQUIPAMENTO), typeof(__clsEQUIPAMENTO_EventProvider)), ComVisible(false)]
    public interface __clsEQUIPAMENTO_Event
    {
        /// <summary>
        /// The sample program adds Processo and MudaEstado and later removes only MudaEstado, so
        /// one connection point can serve several events while only some of them have handlers.
        /// </summary>
        void add_Processo(__clsEQUIPAMENTO_ProcessoEventHandler handler);
        void remove_Processo(__clsEQUIPAMENTO_ProcessoEventHandler handler);
        void add_MudaEstado(__clsEQUIPAMENTO_MudaEstadoEventHandler handler);
        void remove_MudaEstado(__clsEQUIPAMENTO_MudaEstadoEventHandler handler);
        void add_TemRejeitados(__clsEQUIPAMENTO_TemRejeitadosEventHandler handler);
        void remove_TemRejeitados(__clsEQUIPAMENTO_TemRejeitadosEventHandler handler);
    }

    [ComImport, Guid("8D1219B1-431C-448C-B527-4DF372A3470E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebEnvioCalculos
    {
        /// <summary>
        /// Same two-string shape as the other Prepara methods, here carrying StrMensagem and
        /// StrUltimoCalculo; both stay as strings in the delegate below.
        /// </summary>
        void PreparaProgressoCalculo(string StrMensagem, string StrUltimoCalculo);
        void IncrementaProgressoCalculo();
    }

    public delegate void __Ponto4WebEnvioCalculos_PreparaProgressoCalculoEventHandler(string StrMensagem, string StrUltimoCalculo);
    public delegate void __Ponto4WebEnvioCalculos_IncrementaProgressoCalculoEventHandler();

    [ComEventInterface(typeof(__Ponto4WebEnvioCalculos), typeof(__Ponto4WebEnvioCalculos_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebEnvioCalculos_Event
    {
        void add_PreparaProgressoCalculo(__Ponto4WebEnvioCalculos_PreparaProgressoCalculoEventHandler handler);
        void remove_PreparaProgressoCalculo(__Ponto4WebEnvioCalculos_PreparaProgressoCalculoEventHandler handler);
        void add_IncrementaProgressoCalculo(__Ponto4WebEnvioCalculos_IncrementaProgressoCalculoEventHandler handler);
        void remove_IncrementaProgressoCalculo(__Ponto4WebEnvioCalculos_IncrementaProgressoCalculoEventHandler handler);
    }

    [ComImport, Guid("E629C488-75E7-46FE-906D-B4B57F8BF4B8"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebEnvioEstruturas
    {
        void IncrementaProgressoEstruturas();
        /// <summary>
        /// Parameter lists in this interface and in __Ponto4WebEnvioEstruRespon below are the same,
        /// yet each has its own Guid and delegate types, so the two event sets stay separate.
        /// </summary>
        void PreparaProgressoEstruturas(string lpwMensagem, string lpwUltimaEstrutura);
    }

    public delegate void __Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler();
    public delegate void __Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler(string lpwMensagem, string lpwUltimaEstrutura);

    [ComEventInterface(typeof(__Ponto4WebEnvioEstruturas), typeof(__Ponto4WebEnvioEstruturas_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebEnvioEstruturas_Event
    {
        void add_IncrementaProgressoEstruturas(__Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler handler);
        void remove_IncrementaProgressoEstruturas(__Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler handler);
        void add_PreparaProgressoEstruturas(__Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler handler);
        void remove_PreparaProgressoEstruturas(__Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler handler);
    }

    [ComImport, Guid("A7CBF71D-763D-4A66-ADB5-6C9090BAD8D3"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __Ponto4WebEnvioEstruRespon
    {
        void IncrementaProgressoEstruturasResponsaveis();
        /// <summary>
        /// Shares lpwMensagem and lpwUltimaEstrutura with PreparaProgressoEstruturas above; only
        /// the method name and the owning interface's Guid set this event apart from that one.
        /// </summary>
        void PreparaProgressoEstruturasResponsaveis(string lpwMensagem, string lpwUltimaEstrutura);
    }

    public delegate void __Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler();
    public delegate void __Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler(string lpwMensagem, string lpwUltimaEstrutura);

    [ComEventInterface(typeof(__Ponto4WebEnvioEstruRespon), typeof(__Ponto4WebEnvioEstruRespon_EventProvider)), ComVisible(false)]
    public interface __Ponto4WebEnvioEstruRespon_Event
    {
        /// <summary>
        /// As in the other add_ and remove_ interfaces, each event has its own pair, so removing
        /// one handler here leaves any handler on the other event of this interface in place.
        /// </summary>
        void add_IncrementaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler handler);
        void remove_IncrementaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler handler);
        void add_PreparaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler handler);
        void remove_PreparaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler handler);
    }
}
