/*
 * Declares .NET types that stand in for COM classes and enums, so managed code can call Ponto4Web
 * send, receive and log operations on COM objects. Each class is a COM-imported class whose extern
 * methods have no managed body, so the runtime forwards every call to the underlying COM object.
 * Most send and receive methods return a ResultadoEnvio_VB5 wrapper. Classes that name an event
 * source raise preparation and increment progress events through add_ and remove_ accessor pairs.
 * The enums carry explicit integer values because they cross the COM boundary as plain numbers.
 */
namespace Ponto4DLL
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Creating this class with new creates the COM object registered under this class id.
    /// ClassInterfaceType.None gives it no class interface of its own, so its members are reached
    /// through the listed interfaces. ComSourceInterfaces names the outgoing event interface, and
    /// the double-null-terminated string follows that attribute's list format.
    /// </summary>
    [ComImport, Guid("110DAC19-E458-413E-8596-8855B8138385"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("Ponto4DLL.__Ponto4WebEnvioJustificativa\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class Ponto4WebEnvioJustificativaClass : _Ponto4WebEnvioJustificativa, Ponto4WebEnvioJustificativa, __Ponto4WebEnvioJustificativa_Event
    {
        /// <summary>
        /// The runtime supplies the body and forwards the call to the COM object. The DispId is the
        /// dispatch identifier that late-bound callers use, so it must keep matching the COM side.
        /// The client code crosses as a double passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030000)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030001)]
        public virtual extern void CancelarEnvio();
        /// <summary>
        /// The returned interface pointer comes back wrapped as a ResultadoEnvio_VB5 runtime
        /// callable wrapper. A failing HRESULT from the COM object is thrown as an exception rather
        /// than returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarJustificativas();
        /// <summary>
        /// Each add_/remove_ pair is the accessor of an event on the
        /// __Ponto4WebEnvioJustificativa_Event interface. Adding a handler hooks a sink into the
        /// COM object's connection point. Removing it needs the same delegate instance that was
        /// added.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_PreparaProgressoJustificativa(__Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_PreparaProgressoJustificativa(__Ponto4WebEnvioJustificativa_PreparaProgressoJustificativaEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_IncrementaProgressoJustificativa(__Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_IncrementaProgressoJustificativa(__Ponto4WebEnvioJustificativa_IncrementaProgressoJustificativaEventHandler handler);
    }

    /// <summary>
    /// Values cross to COM as integers in GravarLogPendencia and GravarLogBatidaManual. Renumbering
    /// or reordering members would change what the COM side receives.
    /// </summary>
    [Guid("425EF0AF-9ECD-4AEB-AD42-BE8BB673F31C")]
    public enum Ponto4WebTipoPendencia
    {
        PeriodoEncerrado = 0,
        AlteracaoDadosFuncionario = 1,
        solicitacoesWeb = 2,
        BatidaManual = 3
    }

    /// <summary>
    /// Like the other send classes, this one pairs InformarClienteCodigo and CancelarEnvio with
    /// send methods and progress events. Its DispIds run from 0x60030002 to 0x60030007 but are
    /// declared out of that order. Calls bind through the implemented interfaces, so the order of
    /// declarations here does not matter.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("EE827B76-9601-41AD-9BEC-FE434D5BA831"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("Ponto4DLL.__Ponto4WebEnvioEstruRespon\0\0")]
    public class Ponto4WebEnvioEstruResponClass : _Ponto4WebEnvioEstruRespon, Ponto4WebEnvioEstruRespon, __Ponto4WebEnvioEstruRespon_Event
    {
        /// <summary>
        /// The object parameter is marshalled as a VARIANT, so the caller can pass an array or any
        /// other VARIANT-compatible value. The expected contents are decided by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarEstruturasDosResponsaveis([In, MarshalAs(UnmanagedType.Struct)] object responsaveis);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030003)]
        public virtual extern void LimparItensEnviados();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030007)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarResponsaveisPelaEstrutura([In] int EstruturaID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030004)]
        public virtual extern void CancelarEnvio();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarEstruturasDoResponsavel([In] int responsavelId);
        /// <summary>
        /// Progress events for structure and responsible sends, subscribed through the COM
        /// connection point named in ComSourceInterfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_IncrementaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_IncrementaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_IncrementaProgressoEstruturasResponsaveisEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_PreparaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_PreparaProgressoEstruturasResponsaveis(__Ponto4WebEnvioEstruRespon_PreparaProgressoEstruturasResponsaveisEventHandler handler);
    }

    /// <summary>
    /// No ComSourceInterfaces is given, so this class raises no events and offers no CancelarEnvio.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("507F4863-1825-4F6C-B25E-AF4279020B3F")]
    public class Ponto4WebEnvioFuncaoClass : _Ponto4WebEnvioFuncao, Ponto4WebEnvioFuncao
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030000)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
        /// <summary>
        /// Deletion is keyed by the description string, passed as a BSTR, while sending uses the
        /// integer FuncaoID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 ExcluirFuncao([In, MarshalAs(UnmanagedType.BStr)] string Descricao);
        /// <summary>
        /// chaveAnterior travels as a BSTR next to the numeric id. The COM object decides how it
        /// uses the value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030001)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarFuncao([In] int FuncaoID, [In, MarshalAs(UnmanagedType.BStr)] string chaveAnterior);
    }

    /// <summary>
    /// This class covers the employee send path plus one receive call, and it raises
    /// PreparaProgressoFuncionario and IncrementaProgressoFuncionario while working.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("6EBBD785-06BF-405C-8F26-054B6F41ADED"), ComSourceInterfaces("Ponto4DLL.__Ponto4WebFuncionarios\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class Ponto4WebFuncionariosClass : _Ponto4WebFuncionarios, Ponto4WebFuncionarios, __Ponto4WebFuncionarios_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030003)]
        public virtual extern void LimparItensEnviados();
        /// <summary>
        /// Sends one employee by integer id, with chaveAnterior passed as a BSTR, the same shape as
        /// EnviarFuncao, EnviarHorario and EnviarEstrutura.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarFuncionario([In] int funcionarioId, [In, MarshalAs(UnmanagedType.BStr)] string chaveAnterior);
        /// <summary>
        /// This is the only call in this class that takes no argument and returns a result wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030008)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 ReceberFucionarios();
        /// <summary>
        /// The batch is passed as a VARIANT, in the same way as EnviarHorarios and
        /// EnviarEstruturas.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030004)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarFuncionarios([In, MarshalAs(UnmanagedType.Struct)] object Funcionarios);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        public virtual extern void CancelarEnvio();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
        /// <summary>
        /// Deletion is keyed by the NFolha string rather than by the integer id used by
        /// EnviarFuncionario.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030009)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 ExcluirFuncionario([In, MarshalAs(UnmanagedType.BStr)] string NFolha);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_PreparaProgressoFuncionario(__Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_PreparaProgressoFuncionario(__Ponto4WebFuncionarios_PreparaProgressoFuncionarioEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_IncrementaProgressoFuncionario(__Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_IncrementaProgressoFuncionario(__Ponto4WebFuncionarios_IncrementaProgressoFuncionarioEventHandler handler);
    }

    /// <summary>
    /// A plain receive and status class with no event source. ReceberSolicitacoesWeb and
    /// AlterarStatusListaSolicitacoes both return ResultadoEnvio_VB5.
    /// </summary>
    [ComImport, Guid("CAB28D61-E6A3-4D94-9F0E-AB3E1FC72928"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class Ponto4WebSolicitacoesClass : _Ponto4WebSolicitacoes, Ponto4WebSolicitacoes
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030000)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030001)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 ReceberSolicitacoesWeb();
        /// <summary>
        /// Takes one integer Id per call, so changing the status of several items takes one call
        /// each.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 AlterarStatusListaSolicitacoes([In] int Id);
    }

    /// <summary>
    /// Log and task-tracking calls with no event source. Most methods return void, so a failure
    /// shows up only as an exception thrown from a failing HRESULT.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("0F8714BE-FACE-4531-938A-F397D69D84D0"), ClassInterface(ClassInterfaceType.None)]
    public class Ponto4WebLogTarefasEnviadasClass : _Ponto4WebLogTarefasEnviadas, Ponto4WebLogTarefasEnviadas
    {
        /// <summary>
        /// Returns an ADO Recordset wrapper from the ADODB library. RetornarTarefasRealizadas below
        /// has the same return shape.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000A)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ADODB.Recordset RetornarTarefasAEnviar();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000D)]
        public virtual extern void GravarLogPeriodo([In] int funcionarioId, [In, MarshalAs(UnmanagedType.BStr)] string periodo, [In, MarshalAs(UnmanagedType.BStr)] string Erro);
        /// <summary>
        /// TipoTarefa is an enum passed by value as an integer, and tarefaId identifies the task
        /// within that type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000C)]
        public virtual extern void GravarLogTarefa([In] TipoTarefa tarefa, [In] int tarefaId, [In, MarshalAs(UnmanagedType.BStr)] string Erro);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030010)]
        public virtual extern void GravarLogErro([In, MarshalAs(UnmanagedType.BStr)] string Erro);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000E)]
        public virtual extern void GravarLogPendencia([In] int funcionarioId, [In] Ponto4WebTipoPendencia tipo, [In, MarshalAs(UnmanagedType.BStr)] string Erro);
        /// <summary>
        /// The batch date and time travel as a BSTR string, not as a DateTime, so their text format
        /// is whatever the COM object parses. The tipo argument reuses Ponto4WebTipoPendencia.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000F)]
        public virtual extern void GravarLogBatidaManual([In] int funcionarioId, [In, MarshalAs(UnmanagedType.BStr)] string dataHoraBatida, [In] Ponto4WebTipoPendencia tipo, [In, MarshalAs(UnmanagedType.BStr)] string Erro);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030009)]
        public virtual extern void LimparUltimoId();
        /// <summary>
        /// Takes no value, so the COM object chooses what it records. RetornarUltimaExecucao reads
        /// it back as a BSTR string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030007)]
        public virtual extern void GravarUltimaExecucao();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030008)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string RetornarUltimaExecucao();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000B)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ADODB.Recordset RetornarTarefasRealizadas();
    }

    /// <summary>
    /// A receive-only class with no event source. ReceberPendencias returns the common
    /// ResultadoEnvio_VB5 wrapper.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("45116772-5A8A-4AA2-96C3-08F35D762379"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class Ponto4WebPendenciasClass : _Ponto4WebPendencias, Ponto4WebPendencias
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030001)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 ReceberPendencias();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030000)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
    }

    /// <summary>
    /// Zero is rvbrOK, which is also default(ResultadoVerificacaoBackupRemoto). Values 0, 1, 2, 4
    /// and 5 mean the same things as in ResultadoVerificacaoAtualizacaoAutomatica, and the two
    /// enums differ only at 3.
    /// </summary>
    [Guid("6ABECA5A-EBCB-46AC-8EF3-E197337BF37C")]
    public enum ResultadoVerificacaoBackupRemoto
    {
        rvbrOK = 0,
        rvbrEmpresaNaoEncontrada = 1,
        rvbrValidadeExcedida = 2,
        rvbrFaltaConfigFTP = 3,
        rvbrErroRede = 4,
        rvbrErroAutenticacao = 5
    }

    /// <summary>
    /// At 3, this enum has rvaaSemAtualizacaoDisponivel where the backup enum has
    /// rvbrFaltaConfigFTP. Casting between the two by number therefore only lines up for the other
    /// values.
    /// </summary>
    [Guid("D3400069-0B70-4B9F-A7F0-09DA58B4F254")]
    public enum ResultadoVerificacaoAtualizacaoAutomatica
    {
        rvaaOK = 0,
        rvaaEmpresaNaoEncontrada = 1,
        rvaaValidadeExcedida = 2,
        rvaaSemAtualizacaoDisponivel = 3,
        rvaaErroRede = 4,
        rvaaErroAutenticacao = 5
    }

    /// <summary>
    /// Values rise from 0 to 3. Each name extends the one before it by one more action: remove,
    /// then block, then hide.
    /// </summary>
    [Guid("ACA8A8DB-0A24-4813-AA02-4B94C47A3F34")]
    public enum ResultadoVerificacaoDesregistro
    {
        rvdNadaConsta = 0,
        rvdRemover = 1,
        rvdRemoverBloquear = 2,
        rvdRemoverBloquearEsconder = 3
    }

    /// <summary>
    /// Zero is OK. Values 4 to 9 name which data set failed to open, so a caller can map a code to
    /// its source by number.
    /// </summary>
    [Guid("865798EF-C0FC-46C4-A544-BE3E85C39D4B")]
    public enum RespostaCalculo
    {
        OK = 0,
        ErroDesconhecido = 1,
        FuncionarioNaoEncontrado = 2,
        PeriodoInvalido = 3,
        ErroAbrirHorarios = 4,
        ErroAbrirDescanso = 5,
        ErroAbrirConfigExtra = 6,
        ErroAbrirFaixas = 7,
        ErroAbrirPeriodoFinalizado = 8,
        ErroAbrirFuncionarioFinalizado = 9
    }

    /// <summary>
    /// The numbering differs from the backup and update enums. Here network error is 1 and company
    /// not found is 4, so one comparison table cannot be shared with those enums.
    /// </summary>
    [Guid("BB7BFAD4-A8BC-4B83-93B0-7D1009B3B62A")]
    public enum ResultadoVerificacaoPonto4WebRemoto
    {
        rvp4wOK = 0,
        rvp4wErroRede = 1,
        rvp4wErroAutenticacao = 2,
        rvp4wFaltaConfigServidor = 3,
        rvp4wEmpresaNaoEncontrada = 4,
        rvp4wValidadeExcedida = 5,
        rvp4wCodigoInvalido = 6
    }

    /// <summary>
    /// Only rgbOK is zero. Cancellation and the two input errors each have their own nonzero code.
    /// </summary>
    [Guid("FB938E5B-27D8-4087-850B-F9898B267266")]
    public enum ResultadoGerarBatidas
    {
        rgbOK = 0,
        rgbCancelado = 1,
        rgbLayoutVazio = 2,
        rgbNomeArquivoIncorreto = 3
    }

    /// <summary>
    /// A creatable COM class for the result type that the send and receive methods return as an
    /// interface.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("4E6AB472-E1DE-44A0-96B1-5E908CE2E01F"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class ResultadoEnvio_VB5Class : _ResultadoEnvio_VB5, ResultadoEnvio_VB5
    {
        /// <summary>
        /// The Galnelia ResultadoEnvio reference is passed in and out as an interface, so the
        /// callee may replace it and the caller's variable can refer to a different object
        /// afterwards. The converted value comes back as a VARIANT boxed in object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030000)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ConverteClasseResultadoEnvio([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galnelia.Ponto4Web.Cliente.ResultadoEnvio origem);
    }

    /// <summary>
    /// A three-value outcome: zero is success, and 1 and 2 separate network and authentication
    /// failures.
    /// </summary>
    [Guid("0C88657C-A0C6-481C-A847-30428BC8878C")]
    public enum ResultadoSalvarLogRemoto
    {
        rslrOK = 0,
        rslrErroRede = 1,
        rslrErroAutenticacao = 2
    }

    /// <summary>
    /// A horarios send class with the same pattern of client code, cancel, clear and progress
    /// events as the structure and employee classes.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("82B50CF4-463B-47A6-A45D-F9C6550F106C"), ComSourceInterfaces("Ponto4DLL.__Ponto4WebEnvioHorarios\0\0"), ClassInterface(ClassInterfaceType.None)]
    public class Ponto4WebEnvioHorariosClass : _Ponto4WebEnvioHorarios, Ponto4WebEnvioHorarios, __Ponto4WebEnvioHorarios_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030003)]
        public virtual extern void LimparItensEnviados();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030007)]
        public virtual extern void CancelarEnvio();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarHorario([In] int Numero, [In, MarshalAs(UnmanagedType.BStr)] string chaveAnterior);
        /// <summary>
        /// Deletion takes Numero as a BSTR string, while EnviarHorario takes Numero as an int.
        /// Callers must convert between the two forms.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 ExcluirHorario([In, MarshalAs(UnmanagedType.BStr)] string Numero);
        /// <summary>
        /// Although the parameter is named Funcionarios, it carries the horarios batch as a
        /// VARIANT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030004)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarHorarios([In, MarshalAs(UnmanagedType.Struct)] object Funcionarios);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_IncrementaProgressoHorario(__Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_IncrementaProgressoHorario(__Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_PreparaProgressoHorario(__Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_PreparaProgressoHorario(__Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler handler);
    }

    /// <summary>
    /// A structure send class: a batch call, a single call with chaveAnterior, a delete call, and
    /// progress events through its event interface.
    /// </summary>
    [ComImport, Guid("A1D6DE6F-D8DA-4E7A-BCF5-AB5C71EE578E"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("Ponto4DLL.__Ponto4WebEnvioEstruturas\0\0")]
    public class Ponto4WebEnvioEstruturasClass : _Ponto4WebEnvioEstruturas, Ponto4WebEnvioEstruturas, __Ponto4WebEnvioEstruturas_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030003)]
        public virtual extern void LimparItensEnviados();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        public virtual extern void InformarClienteCodigo([In] double codigo);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030004)]
        public virtual extern void CancelarEnvio();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarEstruturas([In, MarshalAs(UnmanagedType.Struct)] object Funcionarios);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 EnviarEstrutura([In] int EstruturaID, [In, MarshalAs(UnmanagedType.BStr)] string chaveAnterior);
        /// <summary>
        /// Deletion is keyed by the estruturaCodigo string, while EnviarEstrutura sends by the
        /// integer EstruturaID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030007)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ResultadoEnvio_VB5 ExcluirEstrutura([In, MarshalAs(UnmanagedType.BStr)] string estruturaCodigo);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_IncrementaProgressoEstruturas(__Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_IncrementaProgressoEstruturas(__Ponto4WebEnvioEstruturas_IncrementaProgressoEstruturasEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void add_PreparaProgressoEstruturas(__Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void remove_PreparaProgressoEstruturas(__Ponto4WebEnvioEstruturas_PreparaProgressoEstruturasEventHandler handler);
    }
}
