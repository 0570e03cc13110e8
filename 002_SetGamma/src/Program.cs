using System;

namespace SetGamma
{
#pragma warning disable 1591 // disable missing XML-comments
    internal partial class Program
    {
        /// <summary>
        /// SetDeviceGammaRamp expects a block of three consecutive 256-entry 16-bit tables (red,
        /// then green, then blue), which is why it takes a raw pointer.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("gdi32.dll")]
        private static extern unsafe bool SetDeviceGammaRamp(int hdc, void* ramp);
        [System.Runtime.InteropServices.DllImport("gdi32.dll")]
        public static extern int GetDeviceGammaRamp(int hdc, ref RAMP lpRamp);

        /// <summary>
        /// Sequential layout with fixed 256-element arrays matches the 3×256 WORD block the gdi32
        /// calls read and write.
        /// </summary>
        [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)]
        public struct RAMP
        {
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 256)]
            public UInt16[] Red;
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 256)]
            public UInt16[] Green;
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst = 256)]
            public UInt16[] Blue;
        }

        static bool initialized = false;
        static Int32 hdc = 0;
        private static void Main(string[] args)
        {
            double value = 1.0;
            bool parsed = false;
            if (args.Length > 0) parsed = double.TryParse(args[0], out value);
            if (args.Length > 0 && parsed)
            {
                // Parses args[0] a second time and uses the current culture like TryParse did, so
                // any number TryParse accepted is passed on even when it falls outside the printed
                // range.
                SetBrightness(Convert.ToDouble(args[0]));
                Console.WriteLine("Gamma set to " + args[0]);
            }
            else
            {
                SetBrightness(1);
                Console.WriteLine("\nSetGamma (C) 2015 Example Soft\nThis Software is part of SampleSuite - see www.samplesuite.example\n\nChanges the display adapter's gamma value\n\nUsage: SetGamma [Value(0.23-4.46, default value is 1)]");
            }
        }

        private static void InitializeClass()
        {
            if (initialized)
            {
                return;
            }
            // A null window handle yields a device context for the whole screen; the handle is
            // narrowed to Int32 to match the imports.
            hdc = System.Drawing.Graphics.FromHwnd(IntPtr.Zero).GetHdc().ToInt32();
            initialized = true;
        }
    }
#pragma warning restore 1591 // re-enable missing XML-comments
}
