namespace Ponto4DLL
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    // The providers' Dispose runs Finalize() for the cleanup, then SuppressFinalize. C# lets no class
    // override Object.Finalize, so each provider's part here declares its own Finalize, which
    // Dispose calls: it unadvises every sink still advised and releases the connection point.
#pragma warning disable CS0465 // a method named Finalize is meant here; the call sites name it

    internal sealed partial class __Ponto4WebEnvioConfiguracoes_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebEnvioConfiguracoes_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __Ponto4WebEnvioEmpresas_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebEnvioEmpresas_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __Ponto4WebFuncionarios_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebFuncionarios_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __clsIMP_FUNCIONARIOS_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__clsIMP_FUNCIONARIOS_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __ExportarBatidas_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__ExportarBatidas_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __ArquivarCalculos_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__ArquivarCalculos_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __clsSOLICITACOES_WEB_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__clsSOLICITACOES_WEB_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __ImportarArquivoTexto_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__ImportarArquivoTexto_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __Ponto4WebEnvioHorarios_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebEnvioHorarios_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __Ponto4WebEnvioJustificativa_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4WebEnvioJustificativa_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __Ponto4Web_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__Ponto4Web_SinkHelper sink) => sink.m_dwCookie);
    }

    internal sealed partial class __clsREGS_OFFLINE_EventProvider
    {
        private void Finalize() => EventProviderCleanup.Release(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, (__clsREGS_OFFLINE_SinkHelper sink) => sink.m_dwCookie);
    }

#pragma warning restore CS0465

    internal static class EventProviderCleanup
    {
        /// <summary>
        /// Under the provider's lock, like its add_ and remove_: unadvises each sink by its cookie,
        /// clears both fields (as the last remove_ does, so a later add_ runs Init again) and
        /// releases the connection point. Before the first add_ and after the last remove_ there
        /// is nothing to do.
        /// </summary>
        internal static void Release<TSink>(object provider, ref IConnectionPoint connectionPoint, ref ArrayList sinks, Func<TSink, int> cookie)
        {
            lock (provider)
            {
                IConnectionPoint released = connectionPoint;
                if (released == null)
                {
                    return;
                }
                foreach (TSink sink in sinks)
                {
                    released.Unadvise(cookie(sink));
                }
                connectionPoint = null;
                sinks = null;
                Marshal.ReleaseComObject(released);
            }
        }
    }
}
