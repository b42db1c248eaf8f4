/*
 * Wraps the WinForms open, save and folder dialogs so that each one returns the chosen path, or ""
 * when the user cancels. The open and save dialogs start from a path that is split into a starting
 * folder and a file name, with a filter built from the given extensions. The class also draws
 * random values of any numeric type from one shared generator, which is locked around every draw.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common
{
    /// <summary>ファイル・フォルダの選択と乱数</summary>
    public static class Utils
    {
        /// <summary>
        /// Shared by all callers and locked around each draw, because System.Random is not
        /// thread-safe.
        /// </summary>
        static readonly Random _Random = new Random();

        /// <summary>
        /// Each pattern appears both as the label and as the pattern of the filter entry, followed
        /// by an all-files entry.
        /// </summary>
        static string Filter(IEnumerable<string> exts)
        {
            // Empty entries and "*" are dropped, and leading stars and dots are trimmed, so
            // {"csv", ".txt", "*"} gives *.csv and *.txt.
            var list = exts.Where(x => x.IsNullOrEmpty().Not() && x != "*").Select(x => "*." + x.TrimStart('*', '.')).ToList();
            // With no usable extension, only the all-files entry remains. Otherwise {"csv","txt"}
            // gives "*.csv;*.txt|*.csv;*.txt|*.*|*.*".
            return list.Count == 0 ? "*.*|*.*" : string.Join(";", list) + "|" + string.Join(";", list) + "|*.*|*.*";
        }

        static void SplitPath(string path, out string dir, out string name)
        {
            dir = "";
            name = "";
            if (path.IsNullOrEmpty()) { return; }
            // A trailing separator or an existing folder is treated as the starting folder with no
            // file name.
            if (path.EndsWith("\\") || path.EndsWith("/") || Directory.Exists(path)) { dir = path; return; }
            // A bare name such as "a.csv" yields an empty folder, so the dialog keeps its own
            // default folder.
            dir = Path.GetDirectoryName(path) ?? "";
            name = Path.GetFileName(path);
        }

        /// <summary>Lets the user pick a file to read; "" when cancelled.</summary>
        public static string SelectReadFile(IWin32Window owner, string ext, string path = "", bool checkExists = true)
            => SelectReadFile(owner, new[] { ext }, path, checkExists);

        public static string SelectReadFile(IWin32Window owner, IEnumerable<string> exts, string path = "", bool checkExists = true)
        {
            SplitPath(path, out var dir, out var name);
            using (var dlg = new OpenFileDialog { Filter = Filter(exts), InitialDirectory = dir, FileName = name, CheckFileExists = checkExists })
            {
                return dlg.ShowDialog(owner) == DialogResult.OK ? dlg.FileName : "";
            }
        }

        /// <summary>Lets the user pick a file to write (proposing path); "" when cancelled.</summary>
        public static string SelectWriteFile(IWin32Window owner, string ext, string path = "")
        {
            SplitPath(path, out var dir, out var name);
            using (var dlg = new SaveFileDialog { Filter = Filter(new[] { ext }), InitialDirectory = dir, FileName = name })
            {
                return dlg.ShowDialog(owner) == DialogResult.OK ? dlg.FileName : "";
            }
        }

        /// <summary>Lets the user pick a folder (starting at path); "" when cancelled.</summary>
        public static string SelectFolder2(IWin32Window owner, string path)
        {
            using (var dlg = new FolderBrowserDialog { SelectedPath = path ?? "" })
            {
                return dlg.ShowDialog(owner) == DialogResult.OK ? dlg.SelectedPath : "";
            }
        }

        /// <summary>A random value from min to max (both included), a multiple of step from min.</summary>
        public static T GetRandom<T>(T min, T max, T step) where T : struct, IComparable<T>
        {
            double lo = Convert.ToDouble(min), hi = Convert.ToDouble(max), st = Convert.ToDouble(step);
            double v;
            lock (_Random)
            {
                // With a step, one of floor((hi-lo)/st)+1 grid points is picked: min 1, max 10,
                // step 3 gives 1, 4, 7 or 10. A step of zero or less gives a continuous value in
                // [lo, hi).
                v = st > 0 ? lo + st * _Random.Next((int)Math.Floor((hi - lo) / st) + 1) : lo + _Random.NextDouble() * (hi - lo);
            }
            // Convert rounds to the nearest value rather than truncating when T is an integer
            // type.
            return (T)Convert.ChangeType(v, typeof(T));
        }

        public static T GetRandom<T>(T min, T max) where T : struct, IComparable<T>
        {
            // Integer types get a step of 1, so every whole value from min to max is possible
            // (1..3 gives 1, 2 or 3). Float, double and decimal get a step of 0 and use the
            // continuous branch.
            var integral = typeof(T) != typeof(float) && typeof(T) != typeof(double) && typeof(T) != typeof(decimal);
            return GetRandom(min, max, (T)Convert.ChangeType(integral ? 1 : 0, typeof(T)));
        }

        /// <summary>count random values in the range.</summary>
        public static T[] GetRandoms<T>(int count, Range<T> range) where T : struct, IComparable<T>
            => Enumerable.Range(0, count).Select(_ => range.Step.HasValue ? GetRandom(range.Min, range.Max, range.Step.Value) : GetRandom(range.Min, range.Max)).ToArray();
    }

    public static class SpecialFolderMixIn
    {
        /// <summary>The folder's path.</summary>
        public static string Path(this Environment.SpecialFolder folder) => Environment.GetFolderPath(folder);
    }
}
