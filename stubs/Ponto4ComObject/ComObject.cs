// Stand-in for a COM object of the Ponto4DLL server (not to be had here), in its part as an event
// source: an IConnectionPointContainer that hands out one connection point per IID asked for. Its
// connection points advise sinks with cookies, unadvise them, and fire an event by calling the
// named method of the source interface on every sink advised, as COM would.
namespace Ponto4ComObject
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    public class ComObject : IConnectionPointContainer
    {
        private readonly Dictionary<Guid, ConnectionPoint> points = new Dictionary<Guid, ConnectionPoint>();

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            ConnectionPoint point;
            if (!points.TryGetValue(riid, out point))
            {
                point = new ConnectionPoint(riid);
                points.Add(riid, point);
            }
            ppCP = point;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Raises an event of the source interface iid: args go to each sink's method in turn, and
        /// what a sink writes to its ref parameters is left in args for the caller.
        /// </summary>
        public void Fire(Guid iid, string method, params object[] args)
        {
            ConnectionPoint point;
            if (points.TryGetValue(iid, out point))
            {
                point.Fire(method, args);
            }
        }

        /// <summary>
        /// The cookies advised on the connection point of iid, in the order given.
        /// </summary>
        public IEnumerable<int> Cookies(Guid iid)
        {
            ConnectionPoint point;
            return points.TryGetValue(iid, out point) ? point.Sinks.Keys.ToArray() : new int[0];
        }
    }

    public class ConnectionPoint : IConnectionPoint
    {
        private const int CONNECT_E_NOCONNECTION = unchecked((int)0x80040200);
        private const int CONNECT_E_CANNOTCONNECT = unchecked((int)0x80040202);
        private readonly Guid iid;
        private int lastCookie;
        internal readonly SortedDictionary<int, object> Sinks = new SortedDictionary<int, object>();

        internal ConnectionPoint(Guid iid)
        {
            this.iid = iid;
        }

        private Type SourceInterface(object sink)
        {
            return sink.GetType().GetInterfaces().FirstOrDefault(type => type.GUID == iid);
        }

        /// <summary>
        /// Connects a sink that implements the source interface; COM refuses any other.
        /// </summary>
        public void Advise(object pUnkSink, out int pdwCookie)
        {
            if (SourceInterface(pUnkSink) == null)
            {
                throw new COMException("The sink does not implement the source interface.", CONNECT_E_CANNOTCONNECT);
            }
            pdwCookie = ++lastCookie;
            Sinks.Add(pdwCookie, pUnkSink);
        }

        public void Unadvise(int dwCookie)
        {
            if (!Sinks.Remove(dwCookie))
            {
                throw new COMException("No sink is advised with this cookie.", CONNECT_E_NOCONNECTION);
            }
        }

        internal void Fire(string method, object[] args)
        {
            foreach (object sink in Sinks.Values.ToArray())
            {
                SourceInterface(sink).GetMethod(method).Invoke(sink, args);
            }
        }

        public void GetConnectionInterface(out Guid pIID)
        {
            throw new NotSupportedException();
        }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
        {
            throw new NotSupportedException();
        }

        public void EnumConnections(out IEnumConnections ppEnum)
        {
            throw new NotSupportedException();
        }
    }
}
