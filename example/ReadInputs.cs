// Reads the 8 digital inputs of the first PCI8606 card through the Sys library.
using System;
using Sys;

class ReadInputs
{
    static void Main()
    {
        IntPtr hDevice = PCI8606.PCI8606_CreateDevice(0);
        // A handle of -1 means card 0 could not be opened, so nothing else runs.
        if (hDevice == (IntPtr)(-1))
        {
            Console.WriteLine("The PCI8606 card could not be opened.");
            return;
        }

        byte[] bDISts = new byte[8];
        // Passing bDISts[0] by ref lets the call write the states into the array from its first
        // element; a return of 0 means failure.
        if (PCI8606.PCI8606_GetDeviceDI(hDevice, ref bDISts[0]) == 0)
            Console.WriteLine("PCI8606_GetDeviceDI error...");
        else
            for (int i = 0; i < 8; i++)
                Console.WriteLine("DI{0} = {1}", i, bDISts[i] != 0 ? "On" : "Off");

        PCI8606.PCI8606_ReleaseDevice(hDevice);
    }
}
