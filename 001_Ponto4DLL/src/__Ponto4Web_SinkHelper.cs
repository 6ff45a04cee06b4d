/*
 * Serves as the COM event sink that __Ponto4Web_EventProvider registers with Advise. Each instance
 * implements the __Ponto4Web event interface and forwards each incoming event to the delegate it
 * holds for that event. The provider creates one helper per subscription and sets one delegate on
 * it, so calls for any other event find a null field and return without doing anything.
 */
namespace Ponto4DLL
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;

    /// <summary>
    /// ClassInterfaceType.None stops COM from generating a class interface, so the source reaches
    /// the helper only through the __Ponto4Web interface; FHidden marks the type as hidden in the
    /// type library.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __Ponto4Web_SinkHelper : __Ponto4Web
    {
        /// <summary>
        /// These fields are public so the provider can fill them in after construction; each helper
        /// the provider creates has at most one of them non-null.
        /// </summary>
        public __Ponto4Web_PreparaProgressoTemporarioEventHandler m_PreparaProgressoTemporarioDelegate;
        public __Ponto4Web_PreparaProgressoPeriodoEventHandler m_PreparaProgressoPeriodoDelegate;
        public __Ponto4Web_PreparaProgressoDadosEventHandler m_PreparaProgressoDadosDelegate;
        public __Ponto4Web_PreparaProgressoConfiguracoesEventHandler m_PreparaProgressoConfiguracoesDelegate;
        public __Ponto4Web_IncrementaProgressoTemporarioEventHandler m_IncrementaProgressoTemporarioDelegate;
        public __Ponto4Web_IncrementaProgressoPeriodoEventHandler m_IncrementaProgressoPeriodoDelegate;
        public __Ponto4Web_IncrementaProgressoDadosEventHandler m_IncrementaProgressoDadosDelegate;
        public __Ponto4Web_IncrementaProgressoConfiguracoesEventHandler m_IncrementaProgressoConfiguracoesDelegate;
        /// <summary>
        /// The cookie returned by Advise; the provider passes it to Unadvise to end this helper's
        /// registration.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the COM source. It passes the message and description through unchanged, or
        /// does nothing when this helper holds no handler for this event.
        /// </summary>
        public void PreparaProgressoTemporario(string Mensagem, string Descricao)
        {
            if (this.m_PreparaProgressoTemporarioDelegate != null)
            {
                this.m_PreparaProgressoTemporarioDelegate(Mensagem, Descricao);
            }
        }

        public void PreparaProgressoPeriodo(string Mensagem, string Descricao)
        {
            if (this.m_PreparaProgressoPeriodoDelegate != null)
            {
                this.m_PreparaProgressoPeriodoDelegate(Mensagem, Descricao);
            }
        }

        public void PreparaProgressoDados(string Mensagem, string Descricao)
        {
            if (this.m_PreparaProgressoDadosDelegate != null)
            {
                this.m_PreparaProgressoDadosDelegate(Mensagem, Descricao);
            }
        }

        public void PreparaProgressoConfiguracoes(string Mensagem, string Descricao)
        {
            if (this.m_PreparaProgressoConfiguracoesDelegate != null)
            {
                this.m_PreparaProgressoConfiguracoesDelegate(Mensagem, Descricao);
            }
        }

        /// <summary>
        /// The parameterless counterpart: it invokes the handler if one is set and otherwise drops
        /// the event.
        /// </summary>
        public void IncrementaProgressoTemporario()
        {
            if (this.m_IncrementaProgressoTemporarioDelegate != null)
            {
                this.m_IncrementaProgressoTemporarioDelegate();
            }
        }

        public void IncrementaProgressoPeriodo()
        {
            if (this.m_IncrementaProgressoPeriodoDelegate != null)
            {
                this.m_IncrementaProgressoPeriodoDelegate();
            }
        }

        public void IncrementaProgressoDados()
        {
            if (this.m_IncrementaProgressoDadosDelegate != null)
            {
                this.m_IncrementaProgressoDadosDelegate();
            }
        }

        public void IncrementaProgressoConfiguracoes()
        {
            if (this.m_IncrementaProgressoConfiguracoesDelegate != null)
            {
                this.m_IncrementaProgressoConfiguracoesDelegate();
            }
        }

        /// <summary>
        /// Internal, so only this assembly creates helpers. A helper starts with cookie 0 and no
        /// handlers until the provider fills in the cookie and one delegate after Advise.
        /// </summary>
        internal __Ponto4Web_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_PreparaProgressoTemporarioDelegate = null;
            this.m_PreparaProgressoPeriodoDelegate = null;
            this.m_PreparaProgressoDadosDelegate = null;
            this.m_PreparaProgressoConfiguracoesDelegate = null;
            this.m_IncrementaProgressoTemporarioDelegate = null;
            this.m_IncrementaProgressoPeriodoDelegate = null;
            this.m_IncrementaProgressoDadosDelegate = null;
            this.m_IncrementaProgressoConfiguracoesDelegate = null;
        }
    }
}
