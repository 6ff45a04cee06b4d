/*
 * Serves as the COM event sink for the Processo event. __clsREGS_OFFLINE_EventProvider creates one
 * helper per subscription, stores the Advise cookie in m_dwCookie and sets m_ProcessoDelegate. The
 * source's Processo calls are forwarded to that delegate, or ignored while it is null.
 */
namespace Ponto4DLL
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __clsREGS_OFFLINE_SinkHelper : __clsREGS_OFFLINE
    {
        public __clsREGS_OFFLINE_ProcessoEventHandler m_ProcessoDelegate;
        public int m_dwCookie;

        /// <summary>
        /// All three arguments reach the delegate by reference, so any values the handler assigns
        /// become this method's ref results.
        /// </summary>
        public void Processo(ref TipoProcessoRegOffline Processo, ref int TotalRegistros, ref int RegistrosProcessados)
        {
            if (this.m_ProcessoDelegate != null)
            {
                this.m_ProcessoDelegate(ref Processo, ref TotalRegistros, ref RegistrosProcessados);
            }
        }

        internal __clsREGS_OFFLINE_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ProcessoDelegate = null;
        }
    }
}
