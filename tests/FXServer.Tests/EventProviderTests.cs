using System;
using System.Collections.Generic;
using Xunit;

namespace FXServer.Tests
{
    public class EventProviderTests
    {
        public static IEnumerable<object[]> EventInterfaces => EventProviderChecks.EventInterfaces(typeof(DCncModeClass).Assembly);

        /// <summary>The providers whose Init asks for another IID than their event interface's Guid.</summary>
        private static readonly Dictionary<Type, Guid> AskedIids = new Dictionary<Type, Guid>
        {
            { typeof(IDDriveSafetyEvents_Event), new Guid("B3670A15-E1B6-4897-A2C9-FF0EFE8CB932") },
            { typeof(IDReadDriveErrorEvents_Event), new Guid("1BBFA400-9119-4B44-986E-D88B3B80DE99") },
            { typeof(IDReadEquivalentAddressEvents_Event), new Guid("26E56793-D6C1-4C9F-BEE8-172D48393821") },
            { typeof(IDReadOperatorMessageEvents_Event), new Guid("6E368F2B-E076-4A48-B3FC-D4B9909E414F") },
        };

        [Theory, MemberData(nameof(EventInterfaces))]
        public void EveryEventSubscribesRaisesUnsubscribesAndDisposes(Type eventInterface) =>
            EventProviderChecks.SubscribeRaiseRemoveDispose(eventInterface, AskedIids.TryGetValue(eventInterface, out Guid iid) ? iid : (Guid?)null);

        [Theory, MemberData(nameof(EventInterfaces))]
        public void MissingSourceInterfaceFailsAtSubscription(Type eventInterface) => EventProviderChecks.MissingSourceInterfaceFailsAtSubscription(eventInterface);
    }
}
