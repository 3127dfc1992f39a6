/*
 * Runs two theories over each event interface that EventProviderChecks.EventInterfaces finds in
 * the assembly holding DCncModeClass, as one test case per row it yields.
 */
using System;
using System.Collections.Generic;
using Xunit;

namespace FXServer.Tests
{
    public class EventProviderTests
    {
        public static IEnumerable<object[]> EventInterfaces => EventProviderChecks.EventInterfaces(typeof(DCncModeClass).Assembly);

        [Theory, MemberData(nameof(EventInterfaces))]
        public void EveryEventSubscribesRaisesUnsubscribesAndDisposes(Type eventInterface) => EventProviderChecks.SubscribeRaiseRemoveDispose(eventInterface);

        /// <summary>
        /// Both theories read the same MemberData property, so they cover exactly the same
        /// interfaces.
        /// </summary>
        [Theory, MemberData(nameof(EventInterfaces))]
        public void MissingSourceInterfaceFailsAtSubscription(Type eventInterface) => EventProviderChecks.MissingSourceInterfaceFailsAtSubscription(eventInterface);
    }
}
