using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Text.RegularExpressions;
using Ralvero.Common;
using Ralvero.Common.Data;

namespace Ralvero.Valvario.TORDAVEX
{
    /// <summary>
    /// Switches network adapters and joins wireless (WLAN) and mobile (MBN) profiles through Windows' netsh command.
    /// </summary>
    static class Netsh
    {
        /// <summary>Outcome of one netsh command: its value, or no success where it failed.</summary>
        public class Result<T>
        {
            public bool IsSuccess { get; set; }
            public T Value { get; set; }
        }

        static class Result
        {
            public static Result<T> Of<T>(System.Func<T> func)
            {
                try
                {
                    return new Result<T>() { IsSuccess = true, Value = func() };
                }
                catch (System.Exception ex)
                {
                    Log.Add($"netsh: {ex.Message}", false);
                    return new Result<T>();
                }
            }
        }

        /// <summary>Runs netsh with args and gives its output; a non-zero exit throws.</summary>
        static string Run(string args)
        {
            var info = new ProcessStartInfo("netsh", args)
            {
                UseShellExecute = false,
                CreateNoWindow = true,
                RedirectStandardOutput = true,
            };
            using (var p = Process.Start(info))
            {
                var output = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                if (p.ExitCode != 0)
                {
                    ClientApp.ThrowException($"netsh {args}: {output}");
                }
                return output;
            }
        }

        /// <summary>Enables or disables the adapter name.</summary>
        public static Result<string> SetNetworkEnable(string name, bool enable)
            => Result.Of(() => Run($"interface set interface name=\"{name}\" admin={(enable ? "enabled" : "disabled")}"));

        /// <summary>The names of the profiles listed after "label : " in the output of args.</summary>
        static Result<List<string>> GetProfiles(string args)
            => Result.Of(() => Regex.Matches(Run(args), @"^\s*[^:\r\n]+?\s+:\s*(.+?)\s*$", RegexOptions.Multiline)
                .Cast<Match>().Select(m => m.Groups[1].Value).ToList());

        /// <summary>Wireless profiles of the adapter name.</summary>
        public static Result<List<string>> GetWLanProfiles(string name)
            => GetProfiles($"wlan show profiles interface=\"{name}\"");

        /// <summary>Mobile broadband profiles of the adapter name.</summary>
        public static Result<List<string>> GetMbnProfiles(string name)
            => GetProfiles($"mbn show profiles interface=\"{name}\"");

        public static Result<string> ConnectWLan(string profile, string name)
            => Result.Of(() => Run($"wlan connect name=\"{profile}\" interface=\"{name}\""));

        public static Result<string> ConnectMbn(string profile, string name)
            => Result.Of(() => Run($"mbn connect interface=\"{name}\" connmode=name name=\"{profile}\""));
    }
}
