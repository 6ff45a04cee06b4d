// Stand-in for ADO's Recordset (the ADODB interop assembly, which no registry serves). Interop.Ponto4DLL
// only names the type as what Ponto4WebLogTarefasEnviadas returns; no member of it is called.
namespace ADODB
{
    public interface Recordset
    {
    }
}
