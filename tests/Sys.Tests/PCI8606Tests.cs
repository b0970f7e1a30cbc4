/*
 * Sets PCI8606_DI to a digit string, opens card 0, and asserts that the read succeeds and gives
 * one byte per character; the variable is cleared in finally.
 */
using System;
using Xunit;

namespace Sys.Tests
{
    public class PCI8606Tests
    {
        [Fact]
        public void InputsReadBackAsGiven()
        {
            Environment.SetEnvironmentVariable("PCI8606_DI", "01100001");
            try
            {
                IntPtr hDevice = PCI8606.PCI8606_CreateDevice(0);
                byte[] bDISts = new byte[8];

                Assert.Equal(1, PCI8606.PCI8606_GetDeviceDI(hDevice, ref bDISts[0]));
                // Character i of "01100001" becomes byte i, so DI1, DI2 and DI7 are 1.
                Assert.Equal(new byte[] { 0, 1, 1, 0, 0, 0, 0, 1 }, bDISts);
                Assert.Equal(1, PCI8606.PCI8606_ReleaseDevice(hDevice));
            }
            finally
            {
                Environment.SetEnvironmentVariable("PCI8606_DI", null);
            }
        }
    }
}
