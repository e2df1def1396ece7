/*
 * Tests the fuz_extractor command-line tool end to end. Each test writes small LIP and XWM byte
 * blobs into a fresh temporary folder, runs the built executable under mono there, and compares
 * the files left behind. Fuz builds the expected container bytes, so create, extract and insert
 * results are checked byte for byte. Error cases check the printed message and that no new file
 * appeared.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using Xunit;

namespace fuz_extractor.Tests
{
    /// <summary>Runs the built fuz_extractor.exe with mono, as its users do, in a folder of its own.</summary>
    public class FuzExtractorTests : IDisposable
    {
        static readonly byte[] Lip = Encoding.ASCII.GetBytes("LIP-DATA-1");
        static readonly byte[] Xwm = Encoding.ASCII.GetBytes("RIFF....XWMA-audio");
        /// <summary>
        /// xUnit builds a new instance per test, so each test gets its own folder named from a
        /// 32-hex-digit Guid, and Dispose deletes it with everything in it.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "fuzx-" + Guid.NewGuid().ToString("N"));

        public FuzExtractorTests() => Directory.CreateDirectory(dir);

        public void Dispose() => Directory.Delete(dir, true);

        string PathOf(string name) => Path.Combine(dir, name);

        void Write(string name, byte[] data) => File.WriteAllBytes(PathOf(name), data);

        string Run(params string[] args)
        {
            string exe = Path.Combine(Path.GetDirectoryName(typeof(FuzExtractorTests).Assembly.Location), "fuz_extractor.exe");
            // Arguments are joined with single spaces, so a test may pass one string or separate
            // words; relative names resolve against dir through WorkingDirectory.
            var start = new ProcessStartInfo("mono", "\"" + exe + "\" " + string.Join(" ", args))
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                WorkingDirectory = dir
            };
            using (Process p = Process.Start(start))
            {
                // Reading stdout to the end before WaitForExit keeps a full pipe buffer from
                // stalling the child; stderr is not captured.
                string output = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return output;
            }
        }

        /// <summary>
        /// "FUZE", the int 1, the LIP length as an int, then the LIP and XWM bytes, with ints in
        /// machine byte order; here 4+4+4+10+18 = 40 bytes.
        /// </summary>
        static byte[] Fuz(byte[] lip, byte[] xwm) =>
            Encoding.ASCII.GetBytes("FUZE").Concat(BitConverter.GetBytes(1)).Concat(BitConverter.GetBytes(lip.Length))
                .Concat(lip).Concat(xwm).ToArray();

        [Theory]
        [InlineData("-c out.fuz a.lip b.xwm")]
        [InlineData("-c b.xwm out.fuz a.lip")]
        public void CreateWritesHeaderLipThenXwm(string args)
        {
            Write("a.lip", Lip);
            Write("b.xwm", Xwm);
            Run(args);
            Assert.Equal(Fuz(Lip, Xwm), File.ReadAllBytes(PathOf("out.fuz")));
        }

        [Fact]
        public void ExtractWritesLipAndXwmBesideTheFuz()
        {
            Write("voice.fuz", Fuz(Lip, Xwm));
            Run("-e", "voice.fuz");
            Assert.Equal(Lip, File.ReadAllBytes(PathOf("voice.lip")));
            Assert.Equal(Xwm, File.ReadAllBytes(PathOf("voice.xwm")));
        }

        [Theory]
        [InlineData("new.xwm")]
        [InlineData("new.lip")]
        public void InsertSwapsOnePartAndKeepsTheOther(string part)
        {
            byte[] replacement = Encoding.ASCII.GetBytes("replacement " + part);
            Write("voice.fuz", Fuz(Lip, Xwm));
            Write(part, replacement);
            Run("-c", "voice.fuz", part);
            // A lone .xwm or .lip given with an existing FUZ replaces only that part.
            byte[] expected = part.EndsWith(".xwm") ? Fuz(Lip, replacement) : Fuz(replacement, Xwm);
            Assert.Equal(expected, File.ReadAllBytes(PathOf("voice.fuz")));
        }

        [Theory]
        [InlineData("-e", "Usage:")]
        [InlineData("-x voice.fuz", "unknown action '-x'")]
        [InlineData("-c voice.fuz a.lip b.txt", "Extension unknown")]
        [InlineData("-e missing.fuz", "FUZ-File")]
        [InlineData("-c out.fuz missing.lip b.xwm", "LIP-File")]
        [InlineData("-c out.fuz missing.xwm", "XWM-File")]
        [InlineData("-c missing.fuz a.lip", "FUZ-File")]
        [InlineData("-c a.lip b.xwm", "No FUZ-File")]
        [InlineData("-c voice.fuz", "Neither a LIP-File nor a XWM-File")]
        public void ErrorsPrintTheirMessageAndWriteNoFile(string args, string message)
        {
            Write("a.lip", Lip);
            Write("b.xwm", Xwm);
            string output = Run(args);
            Assert.Contains(message, output);
            // voice.fuz is never written in this test, so its cases run against a missing FUZ;
            // afterwards the folder must still hold just the two inputs.
            Assert.Equal(new[] { "a.lip", "b.xwm" }, Directory.GetFiles(dir).Select(Path.GetFileName).OrderBy(n => n));
        }
    }
}
