/*
 * Connects .NET code to a COM component's methods and events. A sink helper receives the
 * component's two progress callbacks and passes each one to a stored delegate. An event provider,
 * built on an object cast to IConnectionPointContainer, finds the connection point when the first
 * handler is added. It then advises a separate sink helper for each handler and keeps the returned
 * cookie so that handler can be unadvised later. Removing the last handler releases the connection
 * point and drops the helper list, so the next add starts over. The imported classes send their
 * calls to the COM object by dispatch id, and the enums give the result codes those calls return.
 */
namespace Ponto4DLL
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	using System.Collections;

	/// <summary>
	/// The connection point calls this object through the __Ponto4WebEnvioHorarios interface it
	/// implements. Each instance carries one handler, so for any given helper one of its two
	/// delegate fields stays null.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __Ponto4WebEnvioHorarios_SinkHelper : __Ponto4WebEnvioHorarios
	{
		/// <summary>
		/// This is set only by add_IncrementaProgressoHorario. It is compared with Equals in
		/// remove_IncrementaProgressoHorario to find the helper to unadvise.
		/// </summary>
		public __Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler m_IncrementaProgressoHorarioDelegate;
		/// <summary>
		/// This is set only by add_PreparaProgressoHorario. On a helper advised for the other event
		/// it stays null, so PreparaProgressoHorario calls on that helper do nothing.
		/// </summary>
		public __Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler m_PreparaProgressoHorarioDelegate;
		/// <summary>
		/// This holds the cookie that Advise returned for this helper. Unadvise needs the same
		/// value to detach exactly this sink.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// The COM source calls this for each progress step. If no handler for this event is stored
		/// on this helper, it returns without doing anything.
		/// </summary>
		public void IncrementaProgressoHorario()
		{
			// Reading the field into a local once means the null check and the call both see the
			// same delegate, even if the field is cleared between them.
			__Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler tmp1 = this.m_IncrementaProgressoHorarioDelegate;
			if (tmp1 != null) 
			{
				tmp1();
				return;
			}
		}

		/// <summary>
		/// The COM source calls this with two strings, and both are passed through unchanged to the
		/// stored handler.
		/// </summary>
		public void PreparaProgressoHorario(string a, string b)
		{
			__Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler tmp1 = this.m_PreparaProgressoHorarioDelegate;
			if (tmp1 != null) 
			{
				tmp1(a, b);
				return;
			}
		}

		/// <summary>
		/// The constructor is internal, so helpers are created only inside this assembly, such as
		/// by the provider's add methods. A helper starts with no cookie and no handlers until the
		/// add method fills them in.
		/// </summary>
		internal __Ponto4WebEnvioHorarios_SinkHelper()
		{
				m_dwCookie = 0;
				m_IncrementaProgressoHorarioDelegate = null;
				m_PreparaProgressoHorarioDelegate = null;
		}
	}

	// This class wraps the IConnectionPoint and provides an easier means to connect
	// and disconnect to it.
	internal sealed partial class __Ponto4WebEnvioHorarios_EventProvider : __Ponto4WebEnvioHorarios_Event, IDisposable
	{
		/// <summary>
		/// This is the object passed to the constructor. Init uses it to look up the connection
		/// point.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// This list holds one sink helper for each handler that is currently added. It is null
		/// before the first add and again after the last handler is removed.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// A null value here means not connected. The add methods check it to decide whether Init
		/// must run first.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Init finds the connection point for the event interface and creates an empty helper
		/// list. It runs lazily from the add methods whenever m_ConnectionPoint is null, so it also
		/// runs again after a full release.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
			System.Guid tmpIID;
			// These 16 bytes are passed to the Guid byte-array constructor, which reads them in
			// Guid byte order. The result is the interface id used in the lookup below.
			byte[] tmpBytes = new byte[16];
			tmpBytes[0] = 192;		//0xc0;
			tmpBytes[1] = 80;		//0x50;
			tmpBytes[2] = 205;		//0xcd;
			tmpBytes[3] = 97;		//0x61;
			tmpBytes[4] = 232;		//0xe8;
			tmpBytes[5] = 212;		//0xd4;
			tmpBytes[6] = 244;		//0xf4;
			tmpBytes[7] = 77;		//0x4d;
			tmpBytes[8] = 169;		//0xa9;
			tmpBytes[9] = 51;		//0x33;
			tmpBytes[10] = 10;	//0xa;
			tmpBytes[11] = 215;	//0xd7;
			tmpBytes[12] = 137;	//0x89;
			tmpBytes[13] = 115;	//0x73;
			tmpBytes[14] = 185;	//0xb9;
			tmpBytes[15] = 180;	//0xb4;
			tmpIID = new System.Guid(tmpBytes);
			// If the container has no connection point for this id, FindConnectionPoint fails, and
			// the exception passes out through the add method that called Init.
			m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
			m_ConnectionPoint = tmpConnectionPoint;

			//  initialize arraylist
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Adding the same handler twice advises two separate helpers. Each one then receives the
		/// callbacks, so the handler runs twice per event.
		/// </summary>
		public void add_IncrementaProgressoHorario(__Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler handler)
		{
			lock(this)
			{
				// This is true on the first add and after the last handler has been removed. Both
				// cases need a fresh connection point and a new list.
				if (m_ConnectionPoint == null) 
				{
					Init();
				}

				__Ponto4WebEnvioHorarios_SinkHelper tmpEventSinkHelper = new __Ponto4WebEnvioHorarios_SinkHelper();
				int tmpCookie = 0;
				// The sink is advised before the handler is stored on it. If Advise throws, the
				// helper is never added to the list.
				this.m_ConnectionPoint.Advise(tmpEventSinkHelper, out tmpCookie);
				tmpEventSinkHelper.m_dwCookie = tmpCookie;

				tmpEventSinkHelper.m_IncrementaProgressoHorarioDelegate = handler;

				m_aEventSinkHelpers.Add(tmpEventSinkHelper);	
			}
		}

		/// <summary>
		/// Only the first helper whose handler is Equal to the one given is removed. A handler that
		/// was added twice needs two removals.
		/// </summary>
		public void remove_IncrementaProgressoHorario(__Ponto4WebEnvioHorarios_IncrementaProgressoHorarioEventHandler handler)
		{
			lock(this)
			{
				//  this means we never initialized
				if (m_aEventSinkHelpers == null)	
					return;

				//  find the event sink helper that has the right event handler
				int tmpCount = m_aEventSinkHelpers.Count;
				// tmpCount is read before RemoveAt changes the list. This is safe because the loop
				// breaks right after the one removal.
				for (int i = 0 ; i < tmpCount ; i++) 
				{
					__Ponto4WebEnvioHorarios_SinkHelper tmpCandidate = (__Ponto4WebEnvioHorarios_SinkHelper)m_aEventSinkHelpers[i];

					// Helpers advised for PreparaProgressoHorario have a null field here, so the
					// null check skips them.
					if ((tmpCandidate.m_IncrementaProgressoHorarioDelegate != null) && (tmpCandidate.m_IncrementaProgressoHorarioDelegate.Equals(handler))) 
					{
						//  remove this one
						m_aEventSinkHelpers.RemoveAt(i);

						//  unadvise this helper
						m_ConnectionPoint.Unadvise(tmpCandidate.m_dwCookie);

						//  special case: last one so do some more cleanup
						if (tmpCount == 1) 
						{
							//  release the connection point
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							// tmpCount == 1 means the list held only this helper. Clearing both
							// fields makes the next add method run Init again, and makes the other
							// remove method return early.
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}

						//  nothing more to do now
						break;
					}
				}
			}
		}
		/// <summary>
		/// This mirrors add_IncrementaProgressoHorario, except that the handler is stored in the
		/// PreparaProgressoHorario field. Both events share one connection point and one helper
		/// list.
		/// </summary>
		public void add_PreparaProgressoHorario(__Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler handler)
		{
			lock(this)
			{
				if (m_ConnectionPoint == null) 
				{
					Init();
				}

				__Ponto4WebEnvioHorarios_SinkHelper tmpEventSinkHelper = new __Ponto4WebEnvioHorarios_SinkHelper();
				int tmpCookie = 0;
				this.m_ConnectionPoint.Advise(tmpEventSinkHelper, out tmpCookie);
				tmpEventSinkHelper.m_dwCookie = tmpCookie;

				tmpEventSinkHelper.m_PreparaProgressoHorarioDelegate = handler;

				m_aEventSinkHelpers.Add(tmpEventSinkHelper);	
			}
		}

		/// <summary>
		/// This mirrors remove_IncrementaProgressoHorario. Because the list is shared, removing the
		/// last helper of either event releases the connection point for both.
		/// </summary>
		public void remove_PreparaProgressoHorario(__Ponto4WebEnvioHorarios_PreparaProgressoHorarioEventHandler handler)
		{
			lock(this)
			{
				//  this means we never initialized
				if (m_aEventSinkHelpers == null)	
					return;

				//  find the event sink helper that has the right event handler
				int tmpCount = m_aEventSinkHelpers.Count;
				for (int i = 0 ; i < tmpCount ; i++) 
				{
					__Ponto4WebEnvioHorarios_SinkHelper tmpCandidate = (__Ponto4WebEnvioHorarios_SinkHelper)m_aEventSinkHelpers[i];

					if ((tmpCandidate.m_PreparaProgressoHorarioDelegate != null) && (tmpCandidate.m_PreparaProgressoHorarioDelegate.Equals(handler))) 
					{
						//  remove this one
						m_aEventSinkHelpers.RemoveAt(i);

						//  unadvise this helper
						m_ConnectionPoint.Unadvise(tmpCandidate.m_dwCookie);

						//  special case: last one so do some more cleanup
						if (tmpCount == 1) 
						{
							//  release the connection point
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}

						//  nothing more to do now
						break;
					}
				}
			}
		}

		/// <summary>
		/// The cast throws InvalidCastException if pInterface is not a connection point container.
		/// No connection is made here; that waits for the first handler to be added.
		/// </summary>
		public __Ponto4WebEnvioHorarios_EventProvider(Object pInterface)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pInterface;
		}

		/// <summary>
		/// Dispose runs the Finalize logic directly. SuppressFinalize then keeps the garbage
		/// collector from running it a second time.
		/// </summary>
		public void Dispose()
		{
			Finalize();
			System.GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// The Guid is the COM class id the runtime uses to create the object. ComSourceInterfaces
	/// names the interface whose callbacks back ProcessoTotal and ProcessoParcial.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("Ponto4DLL.__ArquivarCalculos\0\0")]
	[Guid("13FA9FA5-BE71-4577-9FB0-1C3340F91F68")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class ArquivarCalculosClass : _ArquivarCalculos, ArquivarCalculos,__ArquivarCalculos_Event
	{
		/// <summary>
		/// Each extern method has no managed body. The runtime turns each call into a COM call
		/// under the dispatch id given.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030000)]
		public virtual extern TResultadoSalvarConfigArquivarCalculos SalvaConfiguracoes([In] System.DateTime dataArquivar, [In, Out] ref Array respostaErroPeriodo);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030001)]
		public virtual extern bool RetornaConfiguracoes([In, Out] ref System.DateTime dataArquivar);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030002)]
		public virtual extern TResultadoSalvarConfigArquivarCalculos SalvarPeriodo([In, Out] ref System.DateTime dataArquivar);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030004)]
		public virtual extern bool ExcluirUltimoArquivamento([In, Out] ref System.DateTime dataArquivamento);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030006)]
		public virtual extern bool ExcluirTodosArquivamentos();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030007)]
		public virtual extern bool RetornaDadosFuncionarioPeriodo([In] System.DateTime dataInicio, [In] System.DateTime dataFim, [In] int funcionarioId, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Funcao, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Departamento);

		/// <summary>
		/// Adding or removing a handler on these events goes through the runtime's COM event
		/// support, using the source interface named on the class.
		/// </summary>
		public virtual extern event __ArquivarCalculos_ProcessoTotalEventHandler ProcessoTotal;
		public virtual extern event __ArquivarCalculos_ProcessoParcialEventHandler ProcessoParcial;
	}

	/// <summary>
	/// The Guid is the COM class id of the object that this class creates and calls.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("Ponto4DLL.__ExportarBatidas\0\0")]
	[Guid("824BEF48-43CF-457F-AC2C-4E7E55F74CFB")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class ExportarBatidasClass : _ExportarBatidas, ExportarBatidas, __ExportarBatidas_Event
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030001)]
		public virtual extern short RetornaQuantidadeCampos();

		/// <summary>
		/// Index selects a field. Id and Descricao are [In, Out] references that receive that
		/// field's data.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030002)]
		public virtual extern void RetornaDadosCampo([In] short Index, [In, Out] ref int Id, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string Descricao);

		/// <summary>
		/// Id is optional and defaults to 0 if the caller leaves it out.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030003)]
		public virtual extern void SalvaConfig([In] short campo, [In, MarshalAs(UnmanagedType.BStr)] string formato, [In, Optional, DefaultParameterValue(0)] int Id);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030004)]
		public virtual extern void ExcluirConfig([In] int Id);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030005)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GeraExemplo();

		/// <summary>
		/// Callers can leave out every parameter after exportarJustificativas. The defaults are
		/// HoraIni -1, ordering tobNIdentificador, desc false, UsaSeparador false, Separador empty,
		/// HoraInicioDia 0, HoraFimDia 1440, and TipoBatidasExportacao with no explicit default.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030006)]
		public virtual extern ResultadoGerarBatidas GerarBatidas([In][MarshalAs(UnmanagedType.BStr)] string caminho, [In] System.DateTime DataIni, [In] System.DateTime dataFim, [In] int empresaId, [In] int HorarioNum, [In] int DepartamentoID, [In] int funcionarioId, [In] bool exportarJustificativas, [In][Optional, DefaultParameterValue((short)(-1))] short HoraIni, [In][Optional, DefaultParameterValue(TipoOrdenacaoBatidas.tobNIdentificador)] TipoOrdenacaoBatidas Ordenacao, [In][Optional, DefaultParameterValue(false)] bool desc, [In][Optional, DefaultParameterValue(false)] bool UsaSeparador, [In][Optional, DefaultParameterValue("")][MarshalAs(UnmanagedType.BStr)] string Separador, [In][Optional, DefaultParameterValue((short)0)] short HoraInicioDia, [In][Optional, DefaultParameterValue((short)1440)] short HoraFimDia, [In][Optional] short TipoBatidasExportacao);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030009)]
		public virtual extern TTipoDadosExportacao RetornaTipo([In, Out] ref int Id);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000A)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string RetornaDica([In, Out] ref int Id);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000B)]
		public virtual extern void Cancelar();

		/// <summary>
		/// Handlers for this event are attached through the __ExportarBatidas source interface
		/// named on the class.
		/// </summary>
		public virtual extern event __ExportarBatidas_ProcessoEventHandler Processo;
	}

	/// <summary>
	/// This class declares no ComSourceInterfaces attribute, so it exposes no events.
	/// </summary>
	[ComImport]
	[Guid("7AE240A7-8CCB-4AAE-83A7-F99C7BFD1B58")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class FuncionariosClass : _Funcionarios, Funcionarios
	{
		/// <summary>
		/// The result comes back as a VARIANT marshaled to object. valor is passed by reference, so
		/// the component may change it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030001)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object NaoChecarNPis([In, Out] ref bool valor);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030002)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object NaoSalvarHistoricoCentroCusto([In] bool valor);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030003)]
		public virtual extern int RetornaID([In, Out, MarshalAs(UnmanagedType.BStr)] ref string N_FOLHA);

		/// <summary>
		/// funcionarioId and DadosFunc are both passed in and out. permitirDadosSensiveis is
		/// optional and defaults to true.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030004)]
		public virtual extern FuncionariosResultadoGravacao IncluiAlterarFuncionario([In, Out] ref int funcionarioId, [In, Out, MarshalAs(UnmanagedType.Interface)] ref stuFUNCIONARIO DadosFunc, [In, Out, Optional, DefaultParameterValue(true)] ref bool permitirDadosSensiveis);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030005)]
		public virtual extern FuncionariosResultadoExclusao ExcluirFuncionario([In] int funcionarioId);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030006)]
		public virtual extern bool LocalizaFuncionario([In] int funcionarioId, [In, Out, MarshalAs(UnmanagedType.Interface)] ref stuFUNCIONARIO ret);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030007)]
		public virtual extern void ConfigurarInvisivel([In] int funcionarioId, [In] bool invisivel);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030008)]
		public virtual extern void AlteraHorario([In] int funcionarioId, [In] int HorarioNum);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030009)]
		public virtual extern void AlteraBHInicio([In] int funcionarioId, [In] System.DateTime BHInicio);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000A)]
		public virtual extern void AlteraEstruturaID([In] int funcionarioId, [In] int EstruturaID);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000B)]
		public virtual extern void AlteraEscalaMensal([In] int funcionarioId, [In] bool EscalaMensal);

		/// <summary>
		/// Every filter argument is optional. FiltroValor is marshaled as a VARIANT, so callers can
		/// pass a value of any type.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000C)]
		public virtual extern void AlteraEscalaID([In] int EscalaID, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroCampo, [In, Optional][MarshalAs(UnmanagedType.Struct)] object FiltroValor, [In, Optional] TipoDados FiltroTipoDado, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroOperacao);

		/// <summary>
		/// Unlike AlteraEscalaID, ValorTemporario is required, and it is also sent as a VARIANT.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000D)]
		public virtual extern void AlteraSelecaoTemporaria([In][MarshalAs(UnmanagedType.Struct)] object ValorTemporario, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroCampo, [In, Optional][MarshalAs(UnmanagedType.Struct)] object FiltroValor, [In, Optional] TipoDados FiltroTipoDado, [In, Optional][MarshalAs(UnmanagedType.BStr)] string FiltroOperacao);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000E)]
		public virtual extern void LimparCamposAfastamento([In, Out] ref int funcionarioId);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030014)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string RetornaNFolha([In] int funcionarioId);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030015)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string RetornaNome([In] int funcionarioId);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030016)]
		public virtual extern void SalvaPerifericosFuncionario([In] int funcionarioId, [In] TEstadoPeriferico teclado, [In] TEstadoPeriferico barras, [In] TEstadoPeriferico proximidade);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030017)]
		public virtual extern void ApagarPerifericosFuncionario([In] int funcionarioId);

		/// <summary>
		/// The three TEstadoPeriferico arguments are [In, Out] references that receive this
		/// employee's settings.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030018)]
		public virtual extern void RetornaPerifericosFuncionario([In] int funcionarioId, [In, Out] ref TEstadoPeriferico teclado, [In, Out] ref TEstadoPeriferico barras, [In, Out] ref TEstadoPeriferico proximidade);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x60030019)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string RetornaSenhaFuncionario([In] int funcionarioId);

		/// <summary>
		/// Both dates are passed as BSTR strings, not as DateTime values.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003001A)]
		public virtual extern void ProcessaAfastamento([In][MarshalAs(UnmanagedType.BStr)] string DataInicial, [In][MarshalAs(UnmanagedType.BStr)] string DataFinal, [In] int funcionarioId, [In][MarshalAs(UnmanagedType.BStr)] string descricaoJustificativa);
	}

	[ComImport]
	[Guid("E869DDB8-7E49-46EC-9BD6-7A65FADEDD86")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class CSHA256Class : _CSHA256, CSHA256
	{
		/// <summary>
		/// The message is passed by reference as a BSTR, and the result comes back as a BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0x6003000D)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string SHA256([In, Out, MarshalAs(UnmanagedType.BStr)] ref string sMessage);
	}

	/// <summary>
	/// The values are not written out, so they are 0, 1 and 2 in the order listed. The COM side
	/// uses these same numbers.
	/// </summary>
	[Guid("DB0C8858-893B-425B-9298-5D01D5F20E76")]
	public enum BatTipoInsercao
	{
		btiNenhum,
		btiSomenteIncluir,
		btiSomenteAtualizar
	}

	/// <summary>
	/// fugOK is 0, and each later member counts up by one in the order listed. Reordering members
	/// would change the codes that IncluiAlterarFuncionario results map to.
	/// </summary>
	[Guid("0ABF8771-C0C4-4ABA-94AC-A32EB765127F")]
	public enum FuncionariosResultadoGravacao
	{
		fugOK,
		fugNIdentificadorJaExistenteEmNIdentificador,
		fugNIdentificadorJaExistenteEmNProvisorio,
		fugNProvisorioJaExistenteEmNIdentificador,
		fugNProvisorioJaExistenteEmNProvisorio,
		fugNPISJaExistente,
		fugNFolhaJaExistente,
		fugNIdentificadorCaracsInvalidos,
		fugNFolhaCaracsInvalidos,
		fugNPISCaracsInvalidos,
		fugNomeCaracsInvalidos,
		fugNProvisorioCaracsInvalidos,
		fugNPISVazio,
		fugEmpresaIDVazia,
		fugHorarioNumVazio,
		fugNomeVazio,
		fugNFolhaVazio,
		fugNPISInvalido,
		fugAdmissaoVazia,
		fugAfastamentoDataInicialVazio,
		fugAfastamentoDataFinalVazio,
		fugAfastamentoDataInicialMaiorQueFinal,
		fugDataDemissaoVazio,
		fugMotivoDemissaoIDVazio,
		fugJustificativaAfastamentoIDVazio
	}

	/// <summary>
	/// fueOK is 0, fueRegistrosEmEstruturas is 1 and fueRegistrosEmSolicitacoes is 2. These are the
	/// values ExcluirFuncionario returns.
	/// </summary>
	[Guid("8F115646-B71E-46D0-9580-0318FD85D703")]
	public enum FuncionariosResultadoExclusao
	{
		fueOK,
		fueRegistrosEmEstruturas,
		fueRegistrosEmSolicitacoes
	}
}
