/*
 * Runs the console program end to end through run.sh in a fresh temporary folder per test
 * instance, with HOME pointing at that folder, and checks both its printed output and the library
 * XML it leaves behind. WriteLibrary seeds a library file before a run, RunConsole starts the
 * process and gathers stdout, stderr and event-log text into one string, and LibraryPaths reads
 * the track locations back afterwards. Dispose removes the whole folder, including the event log
 * the run wrote there.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using iTunesLibraryUpdater;
using Xunit;

namespace ConsoleTests
{
    /// <summary>
    /// Runs ITLUconsole as its users do, through the README's start command (run.sh console), in a
    /// scratch folder that is also HOME, so the iTunes stand-in keeps its library there.
    /// </summary>
    public class ConsoleTests : IDisposable
    {
        /// <summary>
        /// Climbs five directories up from the test assembly's folder to reach run.sh, so this only
        /// resolves while the build output stays at that depth below the script.
        /// </summary>
        private static readonly string RunScript = Path.GetFullPath(Path.Combine(
            Path.GetDirectoryName(typeof(ConsoleTests).Assembly.Location), "..", "..", "..", "..", "..", "run.sh"));

        /// <summary>
        /// The Guid "N" format is 32 hex digits without hyphens; xUnit builds a new instance for
        /// each test, so no two tests share a folder.
        /// </summary>
        private readonly string root = Path.Combine(Path.GetTempPath(), "itlu-console-" + Guid.NewGuid().ToString("N"));
        private readonly string libraryXml;

        public ConsoleTests()
        {
            // The library file sits under root/Music/iTunes, and every run sets HOME to root.
            libraryXml = Path.Combine(root, "Music", "iTunes", "iTunes Music Library.xml");
            Directory.CreateDirectory(Path.GetDirectoryName(libraryXml));
        }

        public void Dispose()
        {
            // Recursive delete, so created music files, extra XML copies and the event log all go
            // with it.
            Directory.Delete(root, true);
        }

        private string MakeFile(string name)
        {
            // Names use forward slashes relative to root; missing parent folders are created
            // first.
            string file = Path.Combine(root, name);
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.WriteAllText(file, "music");
            return file;
        }

        /// <summary>
        /// The library XML as iTunes writes it, one track per path.
        /// </summary>
        private void WriteLibrary(string file, params string[] paths)
        {
            var tracks = paths.Select((p, i) => string.Format(
                "\t\t<key>{0}</key>\n\t\t<dict>\n\t\t\t<key>Track ID</key><integer>{0}</integer>\n\t\t\t<key>Location</key><string>file://localhost/{1}</string>\n\t\t</dict>\n", i + 1, p));
            File.WriteAllText(file, "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<plist version=\"1.0\">\n<dict>\n\t<key>Tracks</key>\n\t<dict>\n"
                + string.Concat(tracks) + "\t</dict>\n\t<key>Playlists</key>\n\t<array>\n\t</array>\n</dict>\n</plist>\n");
        }

        private string[] LibraryPaths()
        {
            // Splitting on both markers gives ["...<string>", "/tmp/x/a.mp3", ""], so element 1 is
            // the absolute path; the ordinal sort lets tests compare against arrays in a fixed
            // order.
            return File.ReadAllLines(libraryXml).Where(l => l.Contains("<key>Location</key>"))
                .Select(l => Uri.UnescapeDataString(l.Split(new[] { "file://localhost/", "</string>" }, StringSplitOptions.None)[1]))
                .OrderBy(p => p, StringComparer.Ordinal).ToArray();
        }

        /// <summary>
        /// What the program prints; what it writes to standard error and to the event log follows,
        /// to tell why a run went wrong.
        /// </summary>
        private string RunConsole(params string[] arguments)
        {
            // Each argument is wrapped in double quotes so bash passes it as one word; with no
            // arguments only "console" follows the script.
            var start = new ProcessStartInfo("bash", "\"" + RunScript + "\" console " + string.Join(" ", arguments.Select(a => "\"" + a + "\"")))
            {
                WorkingDirectory = root,
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            start.EnvironmentVariables["HOME"] = root;
            // Drops any value inherited from the test process so only HOME decides the environment
            // the program sees.
            start.EnvironmentVariables.Remove("XDG_MUSIC_DIR");
            // Points Mono's event log at a local store inside root, which is read back below.
            start.EnvironmentVariables["MONO_EVENTLOG_TYPE"] = "local:" + Path.Combine(root, "eventlog");
            using (Process console = Process.Start(start))
            {
                // Standard error drains in the background while standard output is read, so a full
                // stderr pipe cannot stall the child.
                var errors = console.StandardError.ReadToEndAsync();
                string output = console.StandardOutput.ReadToEnd();
                // Fails the test if the program is still running after 60 seconds.
                Assert.True(console.WaitForExit(60000), "the console program did not end");
                string log = Path.Combine(root, "eventlog");
                // With no event-log folder, this part is empty.
                string logged = Directory.Exists(log) ? string.Concat(Directory.GetFiles(log, "*.log", SearchOption.AllDirectories).Select(File.ReadAllText)) : "";
                // Because all three streams are joined, a Contains check can match text from
                // standard error or the log too.
                return output + "\nstandard error:\n" + errors.Result + "\nevent log:\n" + logged;
            }
        }

        [Fact]
        public void SyntaxIsPrintedAndNothingStarts()
        {
            string output = RunConsole("/?");

            Assert.Contains("Syntax: [/p:\"<file>\"]", output);
            Assert.DoesNotContain("initializing the engine", output);
        }

        /// <summary>
        /// The first case passes no arguments, so params yields an empty array.
        /// </summary>
        [Theory]
        [InlineData("Invalid syntax\nTry /? for help.")]
        [InlineData("Invalid parameter /z", "/z", "./Music")]
        [InlineData("Missing extension", "/e:", "./Music")]
        [InlineData("Invalid extension format", "/e:mp3", "./Music")]
        public void BadCommandLinesAreRefused(string message, params string[] arguments)
        {
            // Carriage returns are removed so the expected messages with \n match.
            string output = RunConsole(arguments).Replace("\r", "");

            Assert.Contains(message, output);
            Assert.DoesNotContain("initializing the engine", output);
        }

        [Fact]
        public void UpdateCleansAndAddsFromTheSwitches()
        {
            string kept = MakeFile("Music/a.mp3");
            string added = MakeFile("Music/b.mp3");
            WriteLibrary(libraryXml, kept, Path.Combine(root, "Music/gone.mp3"));

            string output = RunConsole("/c", "/a", "./Music");

            // For root /tmp/r this expects \\tmp\r\Music\gone.mp3: the leading slash is dropped,
            // the rest turned into backslashes and two backslashes put in front.
            Assert.Contains("Removed track: \\\\" + Path.Combine(root, "Music/gone.mp3").Substring(1).Replace('/', '\\'), output);
            Assert.Contains("Added track: " + added, output);
            Assert.Contains("\r\nCompleted\n", output);
            Assert.Equal(new[] { kept, added }, LibraryPaths());
        }

        [Fact]
        public void UpdateTakesEveryOtherSwitch()
        {
            string song = MakeFile("Music/sub/a.ogg");
            MakeFile("Music/b.mp3");
            MakeFile("More/c.ogg");
            WriteLibrary(libraryXml, song, MakeFile("Elsewhere/d.ogg"));
            WriteLibrary(Path.Combine(root, "copy.xml"), song, Path.Combine(root, "Elsewhere/d.ogg"));

            // copy.xml resolves against the working directory, root; d.ogg exists on disk yet is
            // expected to be removed, and b.mp3 is expected to stay out of the library.
            string output = RunConsole("/s", "/a", "/r", "/t", "/u", "/x", "/e:.ogg", "/db:copy.xml", "./Music", "./More");

            Assert.Contains("Parsing iTunes XML database", output);
            Assert.Contains("Removed track: " + Path.Combine(root, "Elsewhere/d.ogg"), output);
            Assert.Contains("Updating iTunes trackinfo", output);
            Assert.Contains("Updating iPod", output);
            Assert.Contains("Closing iTunes", output);
            // More sorts before Music ordinally, since 'o' precedes 'u'.
            Assert.Equal(new[] { Path.Combine(root, "More/c.ogg"), song }, LibraryPaths());
            // The title written for More/c.ogg is its file name without extension.
            Assert.Contains("<key>Name</key><string>c</string>", File.ReadAllText(libraryXml));
        }

        [Fact]
        public void UpdateFromAProfileIgnoresEverythingAfterIt()
        {
            var profile = new Settings { addNewFiles = true, iTunesXMLDB = libraryXml };
            profile.localDirectories.Add("./Music");
            profile.SaveConfigToFile(Path.Combine(root, "a.itlu"));
            string added = MakeFile("Music/a.mp3");
            WriteLibrary(libraryXml);

            // /z is refused on its own in the theory above, so its absence from the output shows
            // the trailing arguments were skipped.
            string output = RunConsole("/p:a.itlu", "/z");

            Assert.Contains("Profile loaded.\nAll other parameters are ignored!", output);
            Assert.DoesNotContain("Invalid parameter", output);
            Assert.Contains("Added track: " + added, output);
            Assert.Equal(new[] { added }, LibraryPaths());
        }

        [Fact]
        public void MissingProfileFallsBackToTheOtherArguments()
        {
            string added = MakeFile("Music/a.mp3");
            WriteLibrary(libraryXml);

            string output = RunConsole("/p:none.itlu", "/afoo", "./Music");

            Assert.Contains("The profile couldn't be found.\nUsing other parameters or default values.", output);
            Assert.Contains("Added track: " + added, output);
            Assert.Contains("\r\nCompleted", output);
        }
    }
}
