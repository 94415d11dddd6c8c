using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Xunit;

namespace LORVAVEX.Tests.AuditaNET
{
    /// <summary>
    /// The AuditaNET example (examples/AuditaNET) as its command runs it, in its folder with the
    /// settings the scripts write: it shows the screen asked for once it signs the user in, and
    /// refuses an unknown user.
    /// </summary>
    [Collection("AuditaNET")]
    public class HostExampleTests
    {
        private static Process Start(string arguments)
        {
            string folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "examples", "AuditaNET", "bin", "Debug");
            return Process.Start(new ProcessStartInfo("mono", "AuditaNET.exe " + arguments) { WorkingDirectory = folder, UseShellExecute = false, RedirectStandardError = true });
        }

        /// <summary>
        /// True once a window of that title is on the display (a minute at the most).
        /// </summary>
        private static bool Shown(string title)
        {
            for (int i = 0; i < 240; i++)
            {
                using (Process search = Process.Start(new ProcessStartInfo("xdotool", "search --name \"^" + title + "$\"") { UseShellExecute = false, RedirectStandardOutput = true }))
                {
                    if (search.StandardOutput.ReadToEnd().Trim() != "")
                        return true;
                }
                Thread.Sleep(250);
            }
            return false;
        }

        [Fact]
        public void ExampleShowsTheScreenAskedForToTheUserItSignsIn()
        {
            using (Process example = Start("prueba prueba xANP100017"))
            {
                try
                {
                    Assert.True(Shown("Seguimiento de Doctos de Pago39"), "the screen was not shown");
                }
                finally
                {
                    example.Kill();
                }
            }

            using (Process refused = Start("prueba mala xANP100017"))
            {
                Assert.Equal("No existe el usuario", refused.StandardError.ReadToEnd().Trim());
                refused.WaitForExit();
                Assert.Equal(1, refused.ExitCode);
            }
        }
    }
}
