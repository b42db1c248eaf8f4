/*
 * Runs the converter host executable as a child process with Base64-encoded UTF-8 path arguments
 * and checks only its exit code. On success the host turns one input file into a single .RBT file
 * under the output folder. Each kind of failure gives its own nonzero code. RunHost takes the
 * folder to start from, so the same helper drives the host beside the test binaries or a bare copy
 * of it in a temp folder.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using Xunit;

namespace Parts.Tests
{
    /// <summary>The converter host as Bridavel's frmC5BinConverter starts it: Base64 arguments, exit code.</summary>
    public class C5BinConverterHostTests
    {
        /// <summary>
        /// The test output folder, where the host executable and its converter DLL are expected to
        /// sit.
        /// </summary>
        static readonly string Dir = AppDomain.CurrentDomain.BaseDirectory;

        static int RunHost(string hostDir, params string[] args)
        {
            // Arguments are joined with single spaces, which works because Base64 text never holds
            // a space.
            var info = new ProcessStartInfo(Path.Combine(hostDir, "C5BinConverterHost.exe"), string.Join(" ", args))
            {
                UseShellExecute = false,
                CreateNoWindow = true,
                RedirectStandardError = true,
                WorkingDirectory = hostDir,
            };
            using (var p = Process.Start(info))
            {
                // Standard error is drained before waiting, because a child that fills the
                // redirected pipe would block and WaitForExit would never return.
                p.StandardError.ReadToEnd();
                p.WaitForExit();
                return p.ExitCode;
            }
        }

        /// <summary>
        /// Encodes the text as UTF-8 bytes, then as Base64, so spaces and non-ASCII characters in
        /// temp paths survive the command line; "x" becomes "eA==".
        /// </summary>
        static string B64(string s) => Convert.ToBase64String(Encoding.UTF8.GetBytes(s));

        static string NewTempDir()
        {
            // Each call makes a new folder named with 32 hex digits and no hyphens; nothing in
            // this class deletes it.
            var d = Path.Combine(Path.GetTempPath(), "c5host_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(d);
            return d;
        }

        [Fact]
        public void ConvertsC5BinIntoRbtFiles()
        {
            var work = NewTempDir();
            var input = Path.Combine(work, "ALL_DATA.c5bin");
            var data = new byte[] { 1, 2, 3, 4, 5, 6, 7, 8 };
            File.WriteAllBytes(input, data);
            var output = Path.Combine(work, "out");

            Assert.Equal(0, RunHost(Dir, B64(input), B64(output)));

            // Subfolders are searched too, so the test passes wherever under the output the file
            // lands, as long as there is exactly one and its bytes equal the input.
            var rbt = Directory.GetFiles(output, "*.RBT", SearchOption.AllDirectories);
            Assert.Single(rbt);
            Assert.Equal(data, File.ReadAllBytes(rbt[0]));
        }

        [Fact]
        public void ReportsEachErrorByItsExitCode()
        {
            var work = NewTempDir();
            // Exit code 2: only one argument is given.
            Assert.Equal(2, RunHost(Dir, B64("x")));
            // Exit code 7: '*' is not in the Base64 alphabet, so the first argument cannot be
            // decoded.
            Assert.Equal(7, RunHost(Dir, "not*base64", B64(work)));
            Assert.Equal(3, RunHost(Dir, B64(Path.Combine(work, "missing.c5bin")), B64(work)));

            // A copy of the host without the converter DLL beside it.
            var bare = NewTempDir();
            File.Copy(Path.Combine(Dir, "C5BinConverterHost.exe"), Path.Combine(bare, "C5BinConverterHost.exe"));
            // The input is also missing here, yet the code is 4 rather than 3, so the missing DLL
            // is reported before the input file is checked.
            Assert.Equal(4, RunHost(bare, B64(Path.Combine(work, "missing.c5bin")), B64(work)));
        }
    }
}
