/*
 * Tests run SetGamma.exe as a separate Mono process and then check the gamma ramp it wrote, by
 * reading it back in-process with Program.GetDeviceGammaRamp. Run points STUB_GAMMA_FILE at the
 * same path in the child's environment and then in this process, so the write and the read-back
 * use one file.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace SetGamma.Tests
{
    public class SetGammaTests
    {
        // Runs SetGamma.exe under Mono with the gdi32 stand-in keeping the ramp in gammaFile, then
        // reads the ramp back through the program's own GetDeviceGammaRamp.
        static string Run(string gammaFile, string args, out Program.RAMP ramp)
        {
            var start = new ProcessStartInfo("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SetGamma.exe") + "\" " + args)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true
            };
            start.EnvironmentVariables["STUB_GAMMA_FILE"] = gammaFile;
            string output;
            using (var process = Process.Start(start))
            {
                // Standard output is read to the end before WaitForExit, so the child cannot stall
                // on a full output pipe.
                output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                Assert.True(process.ExitCode == 0, process.StandardError.ReadToEnd());
            }
            Environment.SetEnvironmentVariable("STUB_GAMMA_FILE", gammaFile);
            ramp = new Program.RAMP();
            Program.GetDeviceGammaRamp(0, ref ramp);
            return output;
        }

        static string NewGammaFile()
        {
            // Each call gives a fresh GUID path, so tests keep no ramp state in common.
            return Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".ramp");
        }

        [Fact]
        public void ValueBendsAllThreeTables()
        {
            Program.RAMP ramp;
            Assert.Contains("Gamma set to 2", Run(NewGammaFile(), "2", out ramp));
            // With value 2 the entry is 65535 * sqrt(i / 255): for i = 64 that is 65535 * 0.50098
            // ≈ 32832, and for i = 128 it is 65535 * 0.70850 ≈ 46431.
            Assert.Equal(new ushort[] { 0, 32832, 46431, 65535 }, new[] { ramp.Red[0], ramp.Red[64], ramp.Red[128], ramp.Red[255] });
            Assert.Equal(ramp.Red, ramp.Green);
            Assert.Equal(ramp.Red, ramp.Blue);
        }

        [Fact]
        public void MissingOrBadValueShowsUsageAndSetsIdentity()
        {
            string file = NewGammaFile();
            foreach (string args in new[] { "", "bright" })
            {
                Program.RAMP ramp;
                // Bending the ramp first means an identity result can only come from the following
                // run.
                Run(file, "2", out ramp);
                Assert.Contains("Usage: SetGamma", Run(file, args, out ramp));
                for (int i = 0; i < 256; i++)
                {
                    // The identity ramp is 65535 * i / 255 = 257 * i, so i = 255 gives 65535.
                    Assert.Equal(i * 257, ramp.Red[i]);
                    Assert.Equal(i * 257, ramp.Blue[i]);
                }
            }
        }
    }
}
