using System;

namespace SetGamma
{
    internal partial class Program
    {
        /// <summary>
        /// Sets one curve for red, green and blue: entry i = 65535 * (i / 255)^(1 / value), so 1 gives
        /// the identity ramp, larger values brighten the mid-tones and smaller ones darken them.
        /// </summary>
        private static unsafe void SetBrightness(double value)
        {
            InitializeClass();
            ushort* ramp = stackalloc ushort[3 * 256];
            for (int i = 0; i < 256; i++)
            {
                double entry = Math.Round(65535 * Math.Pow(i / 255.0, 1 / value));
                ramp[i] = ramp[256 + i] = ramp[512 + i] = (ushort)(entry > 65535 ? 65535 : entry > 0 ? entry : 0);
            }
            SetDeviceGammaRamp(hdc, ramp);
        }
    }
}
