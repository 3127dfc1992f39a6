using System.Collections.Generic;
using Xunit;

namespace FXServer.Tests
{
    public class CncModeTests
    {
        /// <summary>The example's path: Init on the group manager's handle, subscribe, write, unsubscribe.</summary>
        [Fact]
        public void WrittenModeComesBackThroughValueChangedUntilUnsubscribed()
        {
            DGroupManager groupManager = new FXCncServer.DGroupManager();
            DCncMode cncMode = new FXCncServer.DCncMode();
            Assert.Equal(0, cncMode.Init(groupManager._Handle));
            var delivered = new List<(short Mode, short Preselected)>();
            IDCncModeEvents_ValueChangedEventHandler onValue = (mode, preselected) => delivered.Add((mode, preselected));
            cncMode.ValueChanged += onValue;
            cncMode.WriteCncMode(groupManager._Handle, 3, 0);
            cncMode.ValueChanged -= onValue;
            cncMode.WriteCncMode(groupManager._Handle, 5, 0);
            Assert.Equal(new[] { ((short)3, (short)3) }, delivered);
        }
    }
}
