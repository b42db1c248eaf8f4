/*
 * Runs a native conversion as a console process: two Base64-encoded UTF-8 arguments give the input
 * file and output folder, the DLL beside the executable is checked, and its ConvertFile export is
 * called. The exit code reports the outcome: 0 success, 1 nonzero native result, 2 wrong argument
 * count, 3 missing input, 4 missing or unloadable DLL, 5 missing export, 6 bad image, 7 other
 * errors.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace C5BinConverterHost
{
    internal static class Program
    {
        /// <summary>
        /// Both paths are marshalled as ANSI strings in the system code page, even though they
        /// arrive as UTF-8.
        /// </summary>
        [DllImport("DrawUpDataFileC5.dll", CallingConvention = CallingConvention.StdCall,
            CharSet = CharSet.Ansi, ExactSpelling = true, EntryPoint = "ConvertFile")]
        private static extern int ConvertFileC5(string strFile, string strFolder);

        [STAThread]
        public static int Main(string[] args)
        {
            if (args.Length != 2)
            {
                Console.Error.WriteLine("Invalid arguments.");
                return 2;
            }

            try
            {
                string inputPath = DecodeArgument(args[0]);
                string outputFolder = DecodeArgument(args[1]);
                string dllPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DrawUpDataFileC5.dll");

                // This only checks the base directory. The DLL is actually loaded at the first
                // call below, so a missing dependency surfaces there as DllNotFoundException.
                if (!File.Exists(dllPath))
                {
                    Console.Error.WriteLine("DrawUpDataFileC5.dll was not found: " + dllPath);
                    return 4;
                }

                if (!File.Exists(inputPath))
                {
                    Console.Error.WriteLine("Input file was not found.");
                    return 3;
                }

                if (!Directory.Exists(outputFolder))
                {
                    Directory.CreateDirectory(outputFolder);
                }

                // Any nonzero return counts as failure, and its value is echoed to standard error.
                int nResult = ConvertFileC5(inputPath, outputFolder);
                if (nResult != 0)
                {
                    Console.Error.WriteLine("ConvertFile failed. Result=" + nResult);
                    return 1;
                }

                return 0;
            }
            catch (DllNotFoundException ex)
            {
                Console.Error.WriteLine("DrawUpDataFileC5.dll or one of its dependent DLLs could not be loaded. " + ex.Message);
                return 4;
            }
            catch (EntryPointNotFoundException ex)
            {
                Console.Error.WriteLine("ConvertFile was not found.");
                return 5;
            }
            catch (BadImageFormatException ex)
            {
                Console.Error.WriteLine("DrawUpDataFileC5.dll is not a valid x86 DLL.");
                return 6;
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex.Message);
                return 7;
            }
        }

        private static string DecodeArgument(string value)
        {
            // Invalid Base64 throws FormatException, which the general catch maps to exit code 7.
            // For example, "YQ==" decodes to "a".
            return Encoding.UTF8.GetString(Convert.FromBase64String(value));
        }
    }
}
