// Stand-in for the COM side of the CNC servers that the interop libraries talk to (there is no COM
// on this machine): a server object as a managed connection-point container with one connection
// point per source interface, and the step the runtime takes when a COM object is used through an
// `_Event` interface (ComEventInterfaceAttribute names the interop library's internal event
// provider, which is created over the object by reflection). Stand-in components derive from
// ComObject, hand their events to Events<T>() and raise them with Fire.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace ComServer
{
    /// <summary>A COM server object: finds its connection points by IID and keeps its event providers.</summary>
    public class ComObject : IConnectionPointContainer
    {
        /// <summary>The HRESULT for an IID the object does not source, or a cookie not advised.</summary>
        public const int CONNECT_E_NOCONNECTION = unchecked((int)0x80040200);

        private readonly Dictionary<Guid, ConnectionPoint> m_Points = new Dictionary<Guid, ConnectionPoint>();
        private readonly Dictionary<Type, object> m_Providers = new Dictionary<Type, object>();

        /// <summary>The object sources the given event interfaces (the `_I...Events` of a coclass).</summary>
        public ComObject(params Type[] sourceInterfaces)
        {
            foreach (Type sourceInterface in sourceInterfaces)
                m_Points.Add(sourceInterface.GUID, new ConnectionPoint());
        }

        /// <summary>How many times FindConnectionPoint was called, found or not.</summary>
        public int Lookups { get; private set; }

        public ConnectionPoint Point(Type sourceInterface)
        {
            return m_Points[sourceInterface.GUID];
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            Lookups++;
            ConnectionPoint point;
            if (!m_Points.TryGetValue(riid, out point))
                throw new COMException("The object has no connection point for " + riid.ToString("B"), CONNECT_E_NOCONNECTION);
            ppCP = point;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotImplementedException();
        }

        /// <summary>The object used through the `_Event` interface T: its provider, made once per object.</summary>
        public T Events<T>() where T : class
        {
            lock (m_Providers)
            {
                object provider;
                if (!m_Providers.TryGetValue(typeof(T), out provider))
                    m_Providers.Add(typeof(T), provider = CreateEventProvider(typeof(T), this));
                return (T)provider;
            }
        }

        /// <summary>The runtime's step: the provider that the `_Event` interface names, over the COM object.</summary>
        public static object CreateEventProvider(Type eventInterface, object comObject)
        {
            ComEventInterfaceAttribute attribute = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(eventInterface, typeof(ComEventInterfaceAttribute));
            return Activator.CreateInstance(attribute.EventProvider, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new[] { comObject }, null);
        }

        /// <summary>Raises an event: calls every sink advised on the connection point of TSink.</summary>
        protected void Fire<TSink>(Action<TSink> call)
        {
            Point(typeof(TSink)).Fire(call);
        }
    }

    /// <summary>One connection point: advised sinks by cookie.</summary>
    public class ConnectionPoint : IConnectionPoint
    {
        private readonly SortedDictionary<int, object> m_Sinks = new SortedDictionary<int, object>();
        private int m_LastCookie;

        internal ConnectionPoint()
        {
        }

        /// <summary>The cookies of the sinks advised now, oldest first.</summary>
        public int[] Cookies
        {
            get { lock (m_Sinks) return m_Sinks.Keys.ToArray(); }
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            lock (m_Sinks)
            {
                pdwCookie = ++m_LastCookie;
                m_Sinks.Add(pdwCookie, pUnkSink);
            }
        }

        public void Unadvise(int dwCookie)
        {
            lock (m_Sinks)
                if (!m_Sinks.Remove(dwCookie))
                    throw new COMException("No sink is advised with cookie " + dwCookie, ComObject.CONNECT_E_NOCONNECTION);
        }

        public void GetConnectionInterface(out Guid pIID)
        {
            throw new NotImplementedException();
        }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
        {
            throw new NotImplementedException();
        }

        public void EnumConnections(out IEnumConnections ppEnum)
        {
            throw new NotImplementedException();
        }

        /// <summary>Calls a method of every advised sink through its event interface TSink, oldest first.</summary>
        public void Fire<TSink>(Action<TSink> call)
        {
            object[] sinks;
            lock (m_Sinks)
                sinks = m_Sinks.Values.ToArray();
            foreach (object sink in sinks)
                call((TSink)sink);
        }
    }
}
