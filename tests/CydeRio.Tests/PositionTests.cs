using System.Collections.Generic;
using System.Linq;
using Xunit;

namespace CydeRio.Tests
{
    public class PositionTests
    {
        /// <summary>The example's path: the axis values come back through PositionChanged after Init with the group-manager handle.</summary>
        [Fact]
        public void FireValuesDeliversTheAxisValuesAfterInitWithTheGroupManagerHandle()
        {
            int[] axisValues = { 120, -35, 7 };
            var server = new CydeRioServer.DPosition();
            for (short axis = 0; axis < axisValues.Length; axis++)
                server.Move(axis, axisValues[axis]);
            DPosition position = server;
            DGroupManager groupManager = new CydeRioServer.DGroupManager();
            var delivered = new List<(short Index, int Value)>();
            position.PositionChanged += (vtArrayIndex, vtArrayValues) => delivered.AddRange(((short[])vtArrayIndex).Zip((int[])vtArrayValues, (index, value) => (index, value)));

            Assert.Equal(0, position.Init(groupManager._Handle));
            Assert.Equal(0, position.FireValues());

            Assert.Equal(axisValues.Select((value, axis) => ((short)axis, value)), delivered);
        }
    }
}
