// Shared by the test projects of the COM interop libraries (linked into each): drives every event
// provider of an interop assembly through its own sink helpers over the COM server stand-in, as
// the runtime joins a provider to a COM object.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Runtime.InteropServices;
using ComServer;
using Xunit;

internal static class EventProviderChecks
{
    /// <summary>Theory data: the `_Event` interfaces of an interop assembly, one per event provider.</summary>
    public static IEnumerable<object[]> EventInterfaces(Assembly interop)
    {
        return interop.GetTypes().Where(type => type.IsDefined(typeof(ComEventInterfaceAttribute), false))
            .OrderBy(type => type.FullName).Select(type => new object[] { type });
    }

    /// <summary>
    /// Two handlers on every event: each event raised alone reaches both and no other; removing
    /// one unadvises its own cookie and the other still fires; removing the last releases the
    /// connection point; subscribing again runs Init again, and each event's own last remove
    /// releases it too; Dispose unadvises every sink.
    /// </summary>
    public static void SubscribeRaiseRemoveDispose(Type eventInterface)
    {
        Type source = ((ComEventInterfaceAttribute)Attribute.GetCustomAttribute(eventInterface, typeof(ComEventInterfaceAttribute))).SourceInterface;
        var server = new ComObject(source);
        ConnectionPoint point = server.Point(source);
        object provider = ComObject.CreateEventProvider(eventInterface, server);
        EventInfo[] events = eventInterface.GetEvents();
        MethodInfo[] methods = events.Select(ev => source.GetMethod(ev.Name)).ToArray();
        string Call(int e, int h) => e + "." + h + Describe(Arguments(methods[e]));
        var fired = new List<string>();
        var handlers = new Delegate[events.Length, 2];
        var cookies = new int[events.Length, 2];
        for (int e = 0; e < events.Length; e++)
            for (int h = 0; h < 2; h++)
            {
                handlers[e, h] = Handler(events[e], e + "." + h, fired);
                events[e].AddEventHandler(provider, handlers[e, h]);
                cookies[e, h] = point.Cookies.Last();
            }
        Assert.Equal(events.Length == 0 ? 0 : 1, server.Lookups);
        for (int e = 0; e < events.Length; e++)
            Assert.Equal(new[] { Call(e, 0), Call(e, 1) }, Raise(point, methods[e], fired));
        for (int e = 0; e < events.Length; e++)
        {
            int[] advised = point.Cookies;
            events[e].RemoveEventHandler(provider, handlers[e, 0]);
            Assert.Equal(advised.Where(cookie => cookie != cookies[e, 0]), point.Cookies);
            Assert.Equal(new[] { Call(e, 1) }, Raise(point, methods[e], fired));
        }
        for (int e = 0; e < events.Length; e++)
        {
            Assert.NotNull(ConnectionPointOf(provider));
            events[e].RemoveEventHandler(provider, handlers[e, 1]);
        }
        Assert.Empty(point.Cookies);
        Assert.Null(ConnectionPointOf(provider));
        for (int e = 0; e < events.Length; e++)
        {
            events[e].AddEventHandler(provider, handlers[e, 0]);
            events[e].AddEventHandler(provider, handlers[e, 1]);
            Assert.Equal(2 + e, server.Lookups);
            Assert.Equal(new[] { Call(e, 0), Call(e, 1) }, Raise(point, methods[e], fired));
            events[e].RemoveEventHandler(provider, handlers[e, 0]);
            Assert.NotNull(ConnectionPointOf(provider));
            events[e].RemoveEventHandler(provider, handlers[e, 1]);
            Assert.Empty(point.Cookies);
            Assert.Null(ConnectionPointOf(provider));
        }
        for (int e = 0; e < events.Length; e++)
            events[e].AddEventHandler(provider, handlers[e, 0]);
        Assert.Equal(events.Length, point.Cookies.Length);
        ((IDisposable)provider).Dispose();
        Assert.Empty(point.Cookies);
        Assert.Null(ConnectionPointOf(provider));
    }

    /// <summary>A server that does not source the event interface: the first add surfaces its COMException.</summary>
    public static void MissingSourceInterfaceFailsAtSubscription(Type eventInterface)
    {
        var server = new ComObject();
        object provider = ComObject.CreateEventProvider(eventInterface, server);
        foreach (EventInfo ev in eventInterface.GetEvents().Take(1))
        {
            Exception error = Record.Exception(() => ev.AddEventHandler(provider, Handler(ev, "", new List<string>())));
            error = error is TargetInvocationException ? error.InnerException : error;
            Assert.Equal(ComObject.CONNECT_E_NOCONNECTION, Assert.IsType<COMException>(error).ErrorCode);
        }
        GC.KeepAlive(server);
    }

    private static object ConnectionPointOf(object provider)
    {
        return provider.GetType().GetField("m_ConnectionPoint", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(provider);
    }

    /// <summary>A handler of the event's delegate type that records its tag and the arguments it gets.</summary>
    private static Delegate Handler(EventInfo ev, string tag, List<string> fired)
    {
        ParameterExpression[] parameters = ev.EventHandlerType.GetMethod("Invoke").GetParameters().Select(p => Expression.Parameter(p.ParameterType, p.Name)).ToArray();
        Action<object[]> record = values => fired.Add(tag + Describe(values));
        Expression arguments = Expression.NewArrayInit(typeof(object), parameters.Select(p => Expression.Convert(p, typeof(object))));
        return Expression.Lambda(ev.EventHandlerType, Expression.Invoke(Expression.Constant(record), arguments), parameters).Compile();
    }

    /// <summary>The server raises the event: the method is called on every advised sink through the event interface.</summary>
    private static string[] Raise(ConnectionPoint point, MethodInfo method, List<string> fired)
    {
        fired.Clear();
        object[] args = Arguments(method);
        point.Fire<object>(sink => method.Invoke(sink, args));
        return fired.ToArray();
    }

    /// <summary>Distinct arguments for a call: the n-th parameter gets n in its own type.</summary>
    private static object[] Arguments(MethodInfo method)
    {
        return method.GetParameters().Select((parameter, index) =>
        {
            Type type = parameter.ParameterType.IsByRef ? parameter.ParameterType.GetElementType() : parameter.ParameterType;
            if (type == typeof(object))
                return index + 1;
            if (type.IsEnum)
                return Enum.ToObject(type, index + 1);
            if (type.IsPrimitive || type == typeof(string) || type == typeof(decimal))
                return Convert.ChangeType(index + 1, type);
            return type.IsValueType ? Activator.CreateInstance(type) : null;
        }).ToArray();
    }

    private static string Describe(object[] values)
    {
        return "(" + string.Join(",", values) + ")";
    }
}
