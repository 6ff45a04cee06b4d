/*
 * Declares the managed view of a COM type library: class interfaces whose members carry fixed
 * DispIds, coclass interfaces that tie each class interface to a creatable class through CoClass,
 * and the enums and record interfaces that those members take. Callers create an object through a
 * coclass interface and call the class-interface members on that same reference. Parameters marked
 * In and Out pass a value in and may carry a new one back, so results arrive both as return values
 * and through ref arguments. Strings cross as BSTR, and members that return object cross as a
 * VARIANT.
 */
namespace Ponto4DLL
{
    using System;
    using System.Runtime.InteropServices;

    // Class interfaces whose coclasses in Ponto4DLL.cs implement them. No IID is known for them,
    // so they carry no Guid and are not ComImport.
    public interface _ArquivarCalculos
    {
        /// <summary>
        /// respostaErroPeriodo is passed by ref in and out, so the callee can replace the caller's
        /// array. The result enum declares no values, so callers can only compare its underlying
        /// int.
        /// </summary>
        [DispId(0x60030000)] TResultadoSalvarConfigArquivarCalculos SalvaConfiguracoes([In] System.DateTime dataArquivar, [In, Out] ref Array respostaErroPeriodo);
        /// <summary>
        /// The bool is the call's outcome, and the date comes back through dataArquivar.
        /// </summary>
        [DispId(0x60030001)] bool RetornaConfiguracoes([In, Out] ref System.DateTime dataArquivar);
        [DispId(0x60030002)] TResultadoSalvarConfigArquivarCalculos SalvarPeriodo([In, Out] ref System.DateTime dataArquivar);
        /// <summary>
        /// dataArquivamento goes in and out, so the caller's variable may be changed when the call
        /// returns.
        /// </summary>
        [DispId(0x60030004)] bool ExcluirUltimoArquivamento([In, Out] ref System.DateTime dataArquivamento);
        [DispId(0x60030006)] bool ExcluirTodosArquivamentos();
        /// <summary>
        /// Funcao and Departamento are ref BSTRs, so the caller passes string variables and reads
        /// them back after the call.
        /// </summary>
        [DispId(0x60030007)] bool RetornaDadosFuncionarioPeriodo([In] System.DateTime dataInicio, [In] System.DateTime dataFim, [In] int funcionarioId, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Funcao, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Departamento);
    }

    /// <summary>
    /// Export interface: callers read the field list, save or remove field formats, then produce
    /// the export with GerarBatidas.
    /// </summary>
    public interface _ExportarBatidas
    {
        /// <summary>
        /// Gives the count of fields that callers step through with RetornaDadosCampo.
        /// </summary>
        [DispId(0x60030001)] short RetornaQuantidadeCampos();
        /// <summary>
        /// Index picks the field, and its Id and Descricao come back through the two ref arguments.
        /// </summary>
        [DispId(0x60030002)] void RetornaDadosCampo([In] short Index, [In, Out] ref int Id, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Descricao);
        /// <summary>
        /// A caller that leaves Id out sends the declared default of 0.
        /// </summary>
        [DispId(0x60030003)] void SalvaConfig([In] short campo, [In, MarshalAs(UnmanagedType.BStr)] string formato, [In, Optional, DefaultParameterValue(0)] int Id);
        [DispId(0x60030004)] void ExcluirConfig([In] int Id);
        [DispId(0x60030005)][return: MarshalAs(UnmanagedType.BStr)] string GeraExemplo();
        /// <summary>
        /// Callers may omit every argument after exportarJustificativas. The declared defaults are
        /// HoraIni -1, Ordenacao tobNIdentificador, desc false, UsaSeparador false, Separador "",
        /// HoraInicioDia 0 and HoraFimDia 1440. TipoBatidasExportacao is Optional but has no
        /// DefaultParameterValue.
        /// </summary>
        [DispId(0x60030006)] ResultadoGerarBatidas GerarBatidas([In][MarshalAs(UnmanagedType.BStr)] string caminho, [In] System.DateTime DataIni, [In] System.DateTime dataFim, [In] int empresaId, [In] int HorarioNum, [In] int DepartamentoID, [In] int funcionarioId, [In] bool exportarJustificativas, [In][Optional, DefaultParameterValue((short)(-1))] short HoraIni, [In][Optional, DefaultParameterValue(TipoOrdenacaoBatidas.tobNIdentificador)] TipoOrdenacaoBatidas Ordenacao, [In][Optional, DefaultParameterValue(false)] bool desc, [In][Optional, DefaultParameterValue(false)] bool UsaSeparador, [In][Optional, DefaultParameterValue("")][MarshalAs(UnmanagedType.BStr)] string Separador, [In][Optional, DefaultParameterValue((short)0)] short HoraInicioDia, [In][Optional, DefaultParameterValue((short)1440)] short HoraFimDia, [In][Optional] short TipoBatidasExportacao);
        /// <summary>
        /// Id is passed by ref even though it only identifies the field.
        /// </summary>
        [DispId(0x60030009)] TTipoDadosExportacao RetornaTipo([In, Out] ref int Id);
        [DispId(0x6003000A)][return: MarshalAs(UnmanagedType.BStr)] string RetornaDica([In, Out] ref int Id);
        /// <summary>
        /// Takes no arguments and returns nothing, so the caller gets no sign of whether anything
        /// was cancelled.
        /// </summary>
        [DispId(0x6003000B)] void Cancelar();
    }

    public interface _Funcionarios
    {
        /// <summary>
        /// valor is passed by ref here, while the next member takes it by value. Both return a
        /// VARIANT.
        /// </summary>
        [DispId(0x60030001)][return: MarshalAs(UnmanagedType.Struct)] object NaoChecarNPis([In, Out] ref bool valor);
        [DispId(0x60030002)][return: MarshalAs(UnmanagedType.Struct)] object NaoSalvarHistoricoCentroCusto([In] bool valor);
        /// <summary>
        /// Looks up the int ID from N_FOLHA, which is passed by ref.
        /// </summary>
        [DispId(0x60030003)] int RetornaID([In, Out, MarshalAs(UnmanagedType.BStr)] ref string N_FOLHA);
        /// <summary>
        /// funcionarioId and DadosFunc both go in and out, so the ID and the record may come back
        /// changed. permitirDadosSensiveis defaults to true.
        /// </summary>
        [DispId(0x60030004)] FuncionariosResultadoGravacao IncluiAlterarFuncionario([In, Out] ref int funcionarioId, [In, Out, MarshalAs(UnmanagedType.Interface)] ref stuFUNCIONARIO DadosFunc, [In, Out, Optional, DefaultParameterValue(true)] ref bool permitirDadosSensiveis);
        [DispId(0x60030005)] FuncionariosResultadoExclusao ExcluirFuncionario([In] int funcionarioId);
        /// <summary>
        /// The bool tells whether a record was found, and the record itself comes back through ret.
        /// </summary>
        [DispId(0x60030006)] bool LocalizaFuncionario([In] int funcionarioId, [In, Out, MarshalAs(UnmanagedType.Interface)] ref stuFUNCIONARIO ret);
        [DispId(0x60030007)] void ConfigurarInvisivel([In] int funcionarioId, [In] bool invisivel);
        [DispId(0x60030008)] void AlteraHorario([In] int funcionarioId, [In] int HorarioNum);
        [DispId(0x60030009)] void AlteraBHInicio([In] int funcionarioId, [In] System.DateTime BHInicio);
        [DispId(0x6003000A)] void AlteraEstruturaID([In] int funcionarioId, [In] int EstruturaID);
        [DispId(0x6003000B)] void AlteraEscalaMensal([In] int funcionarioId, [In] bool EscalaMensal);
        /// <summary>
        /// The four optional Filtro arguments select the target rows: a field name, a VARIANT
        /// value, a TipoDados and an operation string.
        /// </summary>
        [DispId(0x6003000C)] void AlteraEscalaID([In] int EscalaID, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroCampo, [In, Optional][MarshalAs(UnmanagedType.Struct)] object FiltroValor, [In, Optional] TipoDados FiltroTipoDado, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroOperacao);
        /// <summary>
        /// ValorTemporario is a VARIANT, followed by the same optional filter arguments as
        /// AlteraEscalaID.
        /// </summary>
        [DispId(0x6003000D)] void AlteraSelecaoTemporaria([In][MarshalAs(UnmanagedType.Struct)] object ValorTemporario, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroCampo, [In, Optional][MarshalAs(UnmanagedType.Struct)] object FiltroValor, [In, Optional] TipoDados FiltroTipoDado, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroOperacao);
        [DispId(0x6003000E)] void LimparCamposAfastamento([In, Out] ref int funcionarioId);
        [DispId(0x60030014)][return: MarshalAs(UnmanagedType.BStr)] string RetornaNFolha([In] int funcionarioId);
        [DispId(0x60030015)][return: MarshalAs(UnmanagedType.BStr)] string RetornaNome([In] int funcionarioId);
        [DispId(0x60030016)] void SalvaPerifericosFuncionario([In] int funcionarioId, [In] TEstadoPeriferico teclado, [In] TEstadoPeriferico barras, [In] TEstadoPeriferico proximidade);
        [DispId(0x60030017)] void ApagarPerifericosFuncionario([In] int funcionarioId);
        /// <summary>
        /// The three peripheral states come back through ref arguments and mirror those written by
        /// SalvaPerifericosFuncionario.
        /// </summary>
        [DispId(0x60030018)] void RetornaPerifericosFuncionario([In] int funcionarioId, [In, Out] ref TEstadoPeriferico teclado, [In, Out] ref TEstadoPeriferico barras, [In, Out] ref TEstadoPeriferico proximidade);
        [DispId(0x60030019)][return: MarshalAs(UnmanagedType.BStr)] string RetornaSenhaFuncionario([In] int funcionarioId);
        /// <summary>
        /// Unlike AlteraBHInicio, the dates cross as BSTR strings rather than DateTime values.
        /// </summary>
        [DispId(0x6003001A)] void ProcessaAfastamento([In][MarshalAs(UnmanagedType.BStr)] string DataInicial, [In][MarshalAs(UnmanagedType.BStr)] string DataFinal, [In] int funcionarioId, [In][MarshalAs(UnmanagedType.BStr)] string descricaoJustificativa);
    }

    /// <summary>
    /// Hash interface with a single member.
    /// </summary>
    public interface _CSHA256
    {
        /// <summary>
        /// sMessage is passed by ref in and out, and the hash comes back as a BSTR.
        /// </summary>
        [DispId(0x6003000D)][return: MarshalAs(UnmanagedType.BStr)] string SHA256([In, Out, MarshalAs(UnmanagedType.BStr)] ref string sMessage);
    }

    // Coclass interfaces: each names the class that `new` creates. Those whose class interface has
    // an IID share it, as the runtime expects; the others cannot be ComImport without one, and
    // their CoClass attribute only records the tie.
#pragma warning disable CS0684
    [CoClass(typeof(ArquivarCalculosClass))]
    public interface ArquivarCalculos : _ArquivarCalculos, __ArquivarCalculos_Event
    {
    }

    /// <summary>
    /// Extending the events interface lets callers subscribe to events on the same reference they
    /// call methods on.
    /// </summary>
    [CoClass(typeof(ExportarBatidasClass))]
    public interface ExportarBatidas : _ExportarBatidas, __ExportarBatidas_Event
    {
    }

    /// <summary>
    /// This interface has no events interface, so it offers no events.
    /// </summary>
    [CoClass(typeof(FuncionariosClass))]
    public interface Funcionarios : _Funcionarios
    {
    }

    [CoClass(typeof(CSHA256Class))]
    public interface CSHA256 : _CSHA256
    {
    }

    /// <summary>
    /// ComImport with a Guid, so the runtime maps `new` on this interface to the class named in
    /// CoClass. It also takes events from its events interface.
    /// </summary>
    [ComImport, Guid("E40B2655-E89E-441D-A354-33E16CAC0909"), CoClass(typeof(Ponto4WebEnvioJustificativaClass))]
    public interface Ponto4WebEnvioJustificativa : _Ponto4WebEnvioJustificativa, __Ponto4WebEnvioJustificativa_Event
    {
    }

    [ComImport, Guid("D3A281A4-8AA6-41C2-BF76-9F95A7F03048"), CoClass(typeof(Ponto4WebEnvioEstruResponClass))]
    public interface Ponto4WebEnvioEstruRespon : _Ponto4WebEnvioEstruRespon, __Ponto4WebEnvioEstruRespon_Event
    {
    }

    /// <summary>
    /// No events interface is extended, so this type exposes methods only.
    /// </summary>
    [ComImport, Guid("1C4C6B2A-FA9D-4206-B934-7E5C3856194D"), CoClass(typeof(Ponto4WebEnvioFuncaoClass))]
    public interface Ponto4WebEnvioFuncao : _Ponto4WebEnvioFuncao
    {
    }

    [ComImport, Guid("86B66265-5F08-4684-9A2A-6804DE48DDCE"), CoClass(typeof(Ponto4WebFuncionariosClass))]
    public interface Ponto4WebFuncionarios : _Ponto4WebFuncionarios, __Ponto4WebFuncionarios_Event
    {
    }

    [ComImport, Guid("4731715A-4EBA-4F54-8F0C-5E9B1C776D31"), CoClass(typeof(Ponto4WebSolicitacoesClass))]
    public interface Ponto4WebSolicitacoes : _Ponto4WebSolicitacoes
    {
    }

    [ComImport, Guid("429D24EF-D243-4E53-B73B-E03D46920339"), CoClass(typeof(Ponto4WebLogTarefasEnviadasClass))]
    public interface Ponto4WebLogTarefasEnviadas : _Ponto4WebLogTarefasEnviadas
    {
    }

    [ComImport, Guid("946FD148-FB00-4900-891A-034677298760"), CoClass(typeof(Ponto4WebPendenciasClass))]
    public interface Ponto4WebPendencias : _Ponto4WebPendencias
    {
    }

    /// <summary>
    /// Coclass interface for the result converter whose input type is declared at the end of this
    /// file.
    /// </summary>
    [ComImport, Guid("1AC8FF4A-7698-4FD7-BB44-147061869AFC"), CoClass(typeof(ResultadoEnvio_VB5Class))]
    public interface ResultadoEnvio_VB5 : _ResultadoEnvio_VB5
    {
    }

    [ComImport, Guid("404107B7-5667-4987-83F6-A828BC8292BB"), CoClass(typeof(Ponto4WebEnvioHorariosClass))]
    public interface Ponto4WebEnvioHorarios : _Ponto4WebEnvioHorarios, __Ponto4WebEnvioHorarios_Event
    {
    }

    [ComImport, Guid("D6098E4A-E933-4E7E-8130-799148F3AA78"), CoClass(typeof(Ponto4WebEnvioEstruturasClass))]
    public interface Ponto4WebEnvioEstruturas : _Ponto4WebEnvioEstruturas, __Ponto4WebEnvioEstruturas_Event
    {
    }

#pragma warning restore CS0684

    // Interface of the offline-records object that __clsEQUIPAMENTO's TemRejeitados hands over; its
    // events come through __clsREGS_OFFLINE_Event. No class for it is declared here.
    public interface clsREGS_OFFLINE : __clsREGS_OFFLINE_Event
    {
    }

    // The employee record passed by reference to IncluiAlterarFuncionario and LocalizaFuncionario.
    public interface stuFUNCIONARIO
    {
    }

    // Enums of the type library that the members above take; of their values, only the one that a
    // parameter default names is declared.
    public enum TEstadoPeriferico
    {
    }

    /// <summary>
    /// With no declared values, any int can be cast in and passed as a filter's TipoDados.
    /// </summary>
    public enum TipoDados
    {
    }

    public enum TipoTarefa
    {
    }

    public enum TResultadoSalvarConfigArquivarCalculos
    {
    }

    public enum TTipoDadosExportacao
    {
    }

    /// <summary>
    /// The one value is declared because GerarBatidas names it as the default for Ordenacao.
    /// </summary>
    public enum TipoOrdenacaoBatidas
    {
        /// <summary>
        /// As the first member with no initializer, its value is 0.
        /// </summary>
        tobNIdentificador
    }

    /// <summary>
    /// Empty, like the other enums here, so it holds whatever int value crosses the interop
    /// boundary.
    /// </summary>
    public enum TipoProcessoEquipamento
    {
    }

    public enum TipoEstadoEquipamento
    {
    }

    public enum TipoProcessoRegOffline
    {
    }
}

namespace Galnelia.Ponto4Web.Cliente
{
    // The maker's send-result class that ResultadoEnvio_VB5.ConverteClasseResultadoEnvio converts.
    public class ResultadoEnvio
    {
    }
}
