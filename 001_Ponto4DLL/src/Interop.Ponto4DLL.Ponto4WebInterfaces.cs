/*
 * Declares thirteen COM interfaces so that .NET code can call a COM server through the runtime's
 * COM marshalling. The C# methods have no bodies, which is why every one is marked InternalCall.
 * Each interface is matched to its COM counterpart by its Guid. Most members are named for
 * sending, deleting, cancelling or receiving records and return a ResultadoEnvio_VB5 object.
 * _Ponto4WebLogTarefasEnviadas instead writes log entries and returns ADO Recordsets, and
 * _ResultadoEnvio_VB5 converts a managed ResultadoEnvio into a VARIANT. Strings travel as BSTRs,
 * object parameters as VARIANTs and returned objects as interface pointers.
 */
namespace Ponto4DLL {
    /// <summary>
    /// The runtime asks the COM object for this interface by the Guid, so a changed Guid makes the
    /// cast fail with InvalidCastException. With no InterfaceType attribute the interface counts as
    /// dual, so the CLR calls methods by vtable slot in declaration order. Reordering, inserting or
    /// removing members here would route calls to the wrong COM method.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("66833376-4209-4D46-9738-2AB1B9D06A3B")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioConfiguracoes {
            
        /// <summary>
        /// The client code is passed by value as a double (VT_R8), so a caller holding an integer
        /// code is widened to double before the call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809344)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        /// <summary>
        /// Takes no argument, so whatever it sends comes from the COM object's own state rather
        /// than from the caller. The result comes back as an interface pointer wrapped as
        /// ResultadoEnvio_VB5.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809345)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarConfiguracoes();
                
        /// <summary>
        /// Returns nothing and is not marked PreserveSig, so a failing HRESULT from the COM side
        /// surfaces in .NET as a COMException rather than as a return value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        void CancelarEnvio();
                
        /// <summary>
        /// Singular counterpart of EnviarConfiguracoes: the configuration is passed in as a BSTR,
        /// and it is In only, so nothing flows back through the parameter.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809347)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarConfiguracao([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string configuracao);
    }

    /// <summary>
    /// Its DispIds start again at 1610809344, the same value used by the configuration interface.
    /// The ids are scoped to each interface, so equal numbers across interfaces do not clash.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("3CB33504-8D11-4F4B-A835-06ADC4B07345")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioDepartamento {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809344)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        /// <summary>
        /// Takes an integer department id plus a string named chaveAnterior passed as a BSTR. Both
        /// parameters are In only, so any change the COM side makes to them is not seen by the
        /// caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809345)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarDepartamento([System.Runtime.InteropServices.In()] int DepartamentoID, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string chaveAnterior);
                
        /// <summary>
        /// Deletion is keyed by a description string, not by the integer id used for sending, so a
        /// caller must hold the text to remove a department.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ExcluirDepartamento([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string departamentoDescricao);
    }

    /// <summary>
    /// Unlike the configuration and department interfaces, its first DispId is 1610809346. Keep
    /// each number as written, since dispatch callers find methods by these ids, and do not copy
    /// ids between interfaces.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("2732009A-AEF7-4B64-A6A9-F3D4A4A9E360")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioEmpresas {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        /// <summary>
        /// Takes and returns nothing, so its whole effect stays inside the COM object. The
        /// declarations here fix no required order between it and the send methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809347)]
        void LimparItensEnviados();
                
        /// <summary>
        /// The parameter, named Funcionarios, is marshalled as UnmanagedType.Struct, which means a
        /// VARIANT. An array or any other VARIANT-compatible value can therefore be passed as a
        /// plain object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809348)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarEmpresas([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Funcionarios);
                
        /// <summary>
        /// Sits between the bulk and single send methods in vtable order, so its position must not
        /// change even though it returns nothing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809349)]
        void CancelarEnvio();
                
        /// <summary>
        /// Sends one company chosen by its integer id, with chaveAnterior passed alongside as a
        /// BSTR, following the same shape as the department and function single sends.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809350)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarEmpresa([System.Runtime.InteropServices.In()] int empresaId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string chaveAnterior);
                
        /// <summary>
        /// Deletion is keyed by the string passed as cnpj rather than by empresaId, so the two
        /// calls identify a company in different ways.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809351)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ExcluirEmpresa([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string cnpj);
    }

    /// <summary>
    /// Shares the clear, cancel and bulk send pattern of the companies interface, with DispIds
    /// again starting at 1610809346. Its two singular calls take only an integer and no
    /// chaveAnterior.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("D3A281A4-8AA6-41C2-BF76-9F95A7F03048")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioEstruRespon {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809347)]
        void LimparItensEnviados();
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809348)]
        void CancelarEnvio();
                
        /// <summary>
        /// The responsaveis value is marshalled as a VARIANT, like the bulk parameters of the other
        /// interfaces.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809349)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarEstruturasDosResponsaveis([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object responsaveis);
                
        /// <summary>
        /// Takes a single integer id and no chaveAnterior string, unlike the single sends elsewhere
        /// in this file.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809350)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarEstruturasDoResponsavel([System.Runtime.InteropServices.In()] int responsavelId);
                
        /// <summary>
        /// Also keyed by one integer, here named EstruturaID, so this interface can send either by
        /// responsible id or by structure id.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809351)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarResponsaveisPelaEstrutura([System.Runtime.InteropServices.In()] int EstruturaID);
    }

    /// <summary>
    /// Mirrors the companies interface slot for slot: client code, clear, cancel, bulk send, single
    /// send, delete, with DispIds 1610809346 to 1610809351.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("D6098E4A-E933-4E7E-8130-799148F3AA78")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioEstruturas {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809347)]
        void LimparItensEnviados();
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809348)]
        void CancelarEnvio();
                
        /// <summary>
        /// The bulk parameter keeps the name Funcionarios and travels as a VARIANT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809349)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarEstruturas([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Funcionarios);
                
        /// <summary>
        /// Single send by integer EstruturaID plus the chaveAnterior BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809350)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarEstrutura([System.Runtime.InteropServices.In()] int EstruturaID, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string chaveAnterior);
                
        /// <summary>
        /// Deletion takes estruturaCodigo as a string, while the single send above takes an integer
        /// id, so the two calls use different keys.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809351)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ExcluirEstrutura([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string estruturaCodigo);
    }

    /// <summary>
    /// Only three members and DispIds from 1610809344: there is no clear or bulk send here, only
    /// one-by-one send and delete.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("1C4C6B2A-FA9D-4206-B934-7E5C3856194D")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioFuncao {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809344)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        /// <summary>
        /// Sends one function by integer FuncaoID with chaveAnterior passed as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809345)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarFuncao([System.Runtime.InteropServices.In()] int FuncaoID, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string chaveAnterior);
                
        /// <summary>
        /// Deletion is keyed by the Descricao string rather than by FuncaoID.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ExcluirFuncao([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Descricao);
    }

    /// <summary>
    /// Here CancelarEnvio is declared last, after the delete method, unlike in the companies and
    /// structures interfaces. Its slot must stay last to match the COM vtable.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("404107B7-5667-4987-83F6-A828BC8292BB")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioHorarios {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809347)]
        void LimparItensEnviados();
                
        /// <summary>
        /// The bulk parameter again named Funcionarios, marshalled as a VARIANT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809348)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarHorarios([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Funcionarios);
                
        /// <summary>
        /// Takes Numero as an int. ExcluirHorario below takes Numero as a string, so a caller
        /// holding the integer must format it as text to delete.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809349)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarHorario([System.Runtime.InteropServices.In()] int Numero, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string chaveAnterior);
                
        /// <summary>
        /// Numero arrives here as a BSTR, not an int.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809350)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ExcluirHorario([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Numero);
                
        /// <summary>
        /// Carries DispId 1610809351 and the last vtable slot. Moving it up to match the other
        /// interfaces would shift the delete and send slots and misroute calls.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809351)]
        void CancelarEnvio();
    }

    /// <summary>
    /// Three members with no per-item send or delete; the only send takes no arguments.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("E40B2655-E89E-441D-A354-33E16CAC0909")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebEnvioJustificativa {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809344)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809345)]
        void CancelarEnvio();
                
        /// <summary>
        /// Takes no input, so the justifications it sends are chosen by the COM object itself.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarJustificativas();
    }

    /// <summary>
    /// The largest send interface: it adds a receive call next to the clear, bulk, single and
    /// delete calls.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("86B66265-5F08-4684-9A2A-6804DE48DDCE")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebFuncionarios {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809347)]
        void LimparItensEnviados();
                
        /// <summary>
        /// The Funcionarios value is passed as a VARIANT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809348)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarFuncionarios([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Funcionarios);
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809349)]
        void CancelarEnvio();
                
        /// <summary>
        /// Single send by integer funcionarioId with chaveAnterior as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809350)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 EnviarFuncionario([System.Runtime.InteropServices.In()] int funcionarioId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string chaveAnterior);
                
        /// <summary>
        /// DispId 1610809352 follows 1610809350 on the method above; keep both as written, since
        /// dispatch callers rely on the exact ids. The method name is spelled ReceberFucionarios,
        /// and callers must use that exact spelling.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809352)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ReceberFucionarios();
                
        /// <summary>
        /// Deletion is keyed by the NFolha string rather than by funcionarioId.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809353)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ExcluirFuncionario([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NFolha);
    }

    /// <summary>
    /// The only interface here with no InformarClienteCodigo. Its DispIds start at 1610809351, and
    /// its members record and read back log data instead of returning ResultadoEnvio_VB5.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("429D24EF-D243-4E53-B73B-E03D46920339")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebLogTarefasEnviadas {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809351)]
        void GravarUltimaExecucao();
                
        /// <summary>
        /// The BSTR result is converted into a managed string for the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809352)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string RetornarUltimaExecucao();
                
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809353)]
        void LimparUltimoId();
                
        /// <summary>
        /// Returns an ADO Recordset through a runtime callable wrapper. The COM recordset stays
        /// alive until that wrapper is released or collected, so long-running callers may release
        /// it with Marshal.ReleaseComObject when done.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809354)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ADODB.Recordset RetornarTarefasAEnviar();
                
        /// <summary>
        /// Same marshalling as RetornarTarefasAEnviar: an interface pointer wrapped as an
        /// ADODB.Recordset.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809355)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ADODB.Recordset RetornarTarefasRealizadas();
                
        /// <summary>
        /// The TipoTarefa enum is passed by value as its underlying integer, with the task id and
        /// the Erro text as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809356)]
        void GravarLogTarefa([System.Runtime.InteropServices.In()] TipoTarefa tarefa, [System.Runtime.InteropServices.In()] int tarefaId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Erro);
                
        /// <summary>
        /// Logs against an employee id with the period given as text, so the COM side receives no
        /// typed date here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809357)]
        void GravarLogPeriodo([System.Runtime.InteropServices.In()] int funcionarioId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string periodo, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Erro);
                
        /// <summary>
        /// Uses the Ponto4WebTipoPendencia enum for the kind, passed by value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809358)]
        void GravarLogPendencia([System.Runtime.InteropServices.In()] int funcionarioId, [System.Runtime.InteropServices.In()] Ponto4WebTipoPendencia tipo, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Erro);
                
        /// <summary>
        /// The punch time is passed as the string dataHoraBatida, so its format is whatever the
        /// caller builds; the marshaller does not convert it from a DateTime.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809359)]
        void GravarLogBatidaManual([System.Runtime.InteropServices.In()] int funcionarioId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string dataHoraBatida, [System.Runtime.InteropServices.In()] Ponto4WebTipoPendencia tipo, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Erro);
                
        /// <summary>
        /// Logs a bare error string with no task, employee or type attached.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809360)]
        void GravarLogErro([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Erro);
    }

    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("946FD148-FB00-4900-891A-034677298760")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebPendencias {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809344)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        /// <summary>
        /// Takes no argument, so what it receives depends on the COM object's state; the result
        /// arrives as ResultadoEnvio_VB5.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809345)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ReceberPendencias();
    }

    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("4731715A-4EBA-4F54-8F0C-5E9B1C776D31")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _Ponto4WebSolicitacoes {
            
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809344)]
        void InformarClienteCodigo([System.Runtime.InteropServices.In()] double codigo);
                
        /// <summary>
        /// No input parameters; the outcome is reported only through the returned
        /// ResultadoEnvio_VB5.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809345)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 ReceberSolicitacoesWeb();
                
        /// <summary>
        /// Takes a single integer Id, passed In by value; any status change happens on the COM
        /// side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809346)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        ResultadoEnvio_VB5 AlterarStatusListaSolicitacoes([System.Runtime.InteropServices.In()] int Id);
    }

    /// <summary>
    /// The only interface that converts rather than sends: it takes the managed ResultadoEnvio type
    /// and hands back a VARIANT.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("1AC8FF4A-7698-4FD7-BB44-147061869AFC")]
    [System.Runtime.InteropServices.TypeLibType(((short)(4304)))]
    public interface _ResultadoEnvio_VB5 {
            
        /// <summary>
        /// origem is marked In and Out and passed by ref as an interface pointer, so the callee may
        /// replace the reference, and the caller's variable then holds whatever object comes back.
        /// The return value is a VARIANT unmarshalled into a plain object, so callers must cast it
        /// themselves.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809344)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object ConverteClasseResultadoEnvio([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ref Galnelia.Ponto4Web.Cliente.ResultadoEnvio origem);
    }
}
