/*
 * Drives the updater's form in xUnit tests through the Driver helpers: Ui, Dialogs, Call, Get,
 * Set, Pump, Cancel, Ok and the other answers. Each test gets its own temporary folder and deletes
 * the settings key at start and end. The folder holds src, an update source with its update.dat
 * index and files, and app, the installed folder. A test builds the index with Put or Line and may
 * serve src through Web. It stores settings in the registry and opens the form with Open. It then
 * checks the grid rows, the dialog texts Dialogs returns, the registry values and the files on
 * disk. Parallel runs are turned off because all tests share one registry key.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;
using static update.Tests.Driver;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace update.Tests
{
    // The updater's jobs, through its own form. Tests begin behind the licence check: they set the licence
    // string as GetLicString leaves it for a licence held (no key exists here); the source is this machine.
    public sealed class UpdateTests : IClassFixture<UiFixture>, IDisposable
    {
        /// <summary>
        /// Full path in the form Registry.SetValue and GetValue take; the form reads its settings
        /// from here at start and writes them back on close.
        /// </summary>
        const string Key = @"HKEY_CURRENT_USER\Software\AlreMex\WebUpdApp\Settings";
        /// <summary>
        /// Put into the LicStr field before Load, so Open and the start test skip the licence
        /// prompt; the licence tests leave it unset and expect LicStr to end empty.
        /// </summary>
        const string Lic = "TP0018-NOT-A-KEY";
        /// <summary>
        /// New is also the write time new.dll must carry after an update, and it is compared
        /// exactly, so neither value has fractional seconds.
        /// </summary>
        static readonly DateTime Old = new DateTime(2024, 1, 8, 9, 0, 0), New = new DateTime(2024, 3, 5, 10, 20, 30);
        /// <summary>
        /// xUnit builds a new instance for each test, so each test gets its own folder under the
        /// temp path.
        /// </summary>
        readonly string Dir = Path.Combine(Path.GetTempPath(), "updtest-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Index lines in the order Line was called; every call rewrites update.dat from the whole
        /// list, so the file always holds every line so far.
        /// </summary>
        readonly List<string> Index = new List<string>();
        string Src => Path.Combine(Dir, "src");
        string App => Path.Combine(Dir, "app");

        public UpdateTests()
        {
            Directory.CreateDirectory(Src);
            Directory.CreateDirectory(App);
            Registry.CurrentUser.DeleteSubKeyTree(@"Software\AlreMex\WebUpdApp", false);
        }

        public void Dispose()
        {
            Registry.CurrentUser.DeleteSubKeyTree(@"Software\AlreMex\WebUpdApp", false);
            Directory.Delete(Dir, true);
        }

        // update.dat: one "name,date,time,size" line a file
        void Line(string name, DateTime dat, int size)
        {
            // Index {1} is formatted twice, once as the date and once as the time; the invariant
            // culture keeps separators fixed on any machine, and the line ends with the size, e.g.
            // ",3", then CRLF.
            Index.Add(string.Format(CultureInfo.InvariantCulture, "{0},{1:yyyy-MM-dd},{1:HH:mm:ss},{2}\r\n", name, dat, size));
            File.WriteAllText(Path.Combine(Src, "update.dat"), string.Concat(Index));
        }

        void Put(string name, byte[] data, DateTime dat)
        {
            File.WriteAllBytes(Path.Combine(Src, name), data);
            // The size listed is the stored byte length, so for a .gz file it is the packed size.
            Line(name, dat, data.Length);
        }

        void Installed(string name, string text, DateTime dat)
        {
            File.WriteAllText(Path.Combine(App, name), text);
            // The write time is set after the write, which would otherwise replace it; same.dll
            // gets its listed time and content this way and is shown as already up to date.
            File.SetLastWriteTime(Path.Combine(App, name), dat);
        }

        static byte[] Gz(string text)
        {
            var ms = new MemoryStream();
            // text.Length is the byte count here only because the text is ASCII; disposing the
            // GZipStream flushes the packed data into ms before ToArray, which still works on a
            // closed MemoryStream.
            using (var z = new GZipStream(ms, CompressionMode.Compress)) z.Write(Encoding.ASCII.GetBytes(text), 0, text.Length);
            return ms.ToArray();
        }

        static byte[] Bytes(string text) => Encoding.ASCII.GetBytes(text);

        /// <summary>
        /// SetValue creates the key if it is missing, which it is after the constructor deletes the
        /// tree; ints are stored as DWORD values and strings as string values.
        /// </summary>
        static void Reg(string name, object value) => Registry.SetValue(Key, name, value);

        /// <summary>
        /// Returns null when the value is absent.
        /// </summary>
        static object Reg(string name) => Registry.GetValue(Key, name, null);

        // The licence file as GetLicString writes it: one float a character
        static void WriteLic(string file, string code)
        {
            // Each character becomes one 4-byte float of its code times 10000, so 'A' (65) is
            // written as 650000 and a 24-character code makes a 96-byte file.
            using (var w = new BinaryWriter(File.Create(file)))
                foreach (char c in code) w.Write((float)(c * 10000.0d));
        }

        // The form as the program opens it: Load (its licence prompt left unanswered), then Shown
        update Open() => Open(out _);

        /// <summary>
        /// seen gets the texts of dialogs raised during Shown, answered by answers; those raised
        /// during Load are answered with Cancel and dropped.
        /// </summary>
        update Open(out List<string> seen, params Action<Form>[] answers)
        {
            var f = new update();
            Set(f, "LicStr", Lic);
            Dialogs(() => Call(f, "MainForm_Load"), Cancel);
            // Set after Load and before Shown, so Shown reads the test's app folder whatever Load
            // put there; the trailing backslash matches how the form's folders are written.
            Set(f, "AppFol", App + "\\");
            seen = Dialogs(() => Call(f, "MainForm_Shown"), answers);
            return f;
        }

        static DataGridView Grid(update f) => Get<DataGridView>(f, "WrkGrd");

        static string[] Rows(update f)
        {
            var g = Grid(f);
            // Each row becomes column 0 (tick), column 2 (status) and column 1 (name); an empty
            // cell adds nothing, so "True||a.dll" is a ticked row with no status.
            return Enumerable.Range(0, g.RowCount).Select(i => g[0, i].Value + "|" + g[2, i].Value + "|" + g[1, i].Value).ToArray();
        }

        [Fact]
        public void Start_RestoresItsSettingsAndStoresThemOnClose()
        {
            Put("a.dll", Bytes("A"), New);
            Reg("FrmTop", 40); Reg("FrmLft", 50); Reg("FrmWid", 420); Reg("FrmHgt", 460);
            // SkpCnt says how many numbered skip values exist; Skp000 is the first one.
            Reg("UpdLoc", Src + "\\"); Reg("SkpCnt", 1); Reg("Skp000", "b.dll");
            Ui(() =>
            {
                var f = new update();
                Set(f, "LicStr", Lic);
                // Show raises Load and Shown; Pump is given the form's IsInit field so the checks
                // below run after start-up.
                Dialogs(() => { f.Show(); Pump(() => !Get<bool>(f, "IsInit")); }, Cancel);
                Assert.True(f.Visible);
                // Bounds is (x, y, width, height), so FrmLft 50 is x and FrmTop 40 is y.
                Assert.Equal(new Rectangle(50, 40, 420, 460), f.Bounds);
                Assert.Equal(Src + "\\", Get<TextBox>(f, "SrcLoc").Text);
                Assert.Equal(new[] { "b.dll" }, Get<List<string>>(f, "SkpLst"));
                Assert.Equal(new[] { "True||a.dll" }, Rows(f));
                f.Bounds = new Rectangle(60, 70, 430, 470);
                f.Close();
            });
            // The new bounds were stored on close: top 70 from y and left 60 from x; the source
            // and skip list are written back unchanged.
            Assert.Equal(new object[] { 70, 60, 430, 470, Src + "\\", 1, "b.dll" },
                new[] { "FrmTop", "FrmLft", "FrmWid", "FrmHgt", "UpdLoc", "SkpCnt", "Skp000" }.Select(Reg));
        }

        [Fact]
        public void Licence_ReadsTheLicenceFileInItsFolder()
        {
            // A 24-character code, the length GetLicString accepts.
            WriteLic(Path.Combine(App, "zalvavio.lic"), "ABCDEFGHIJKLMNOPQRSTUVWX");
            Ui(() =>
            {
                using (var f = new update())
                {
                    Set(f, "AppFol", App + "\\");
                    Assert.Empty(Dialogs(() => Call(f, "GetLicString")));
                    // read and taken as a 24-character code; it holds no licence under this build's key
                    Assert.Equal("AlreMex Check for Updates []", f.Text);
                    Assert.Equal("", Get<string>(f, "LicStr"));
                }
            });
        }

        [Fact]
        public void Licence_RefusesACodeOfAnotherLength()
        {
            Ui(() =>
            {
                using (var f = new update())
                {
                    Set(f, "AppFol", App + "\\");
                    // No licence file exists, so GetLicString prompts; the answer types a
                    // five-character code, and Ok closes the error that follows.
                    var seen = Dialogs(() => Call(f, "GetLicString"), Type("ABCDE"), Ok);
                    Assert.Equal(2, seen.Count);
                    Assert.StartsWith("AlreMex License: License Code:", seen[0]);
                    Assert.EndsWith(": The code entered was not 24 characters", seen[1]);
                    // A refused code writes no licence file.
                    Assert.Empty(Directory.GetFiles(App, "*.lic"));
                    Assert.Equal("", Get<string>(f, "LicStr"));
                }
            });
        }

        [Fact]
        public void Licence_WithoutALicenceTheUpdaterCloses()
        {
            // Copies the built updater and the assemblies beside it into app, next to a licence
            // file, and runs it as a separate process from that folder.
            var bin = AppDomain.CurrentDomain.BaseDirectory;
            foreach (var file in Directory.GetFiles(bin, "update.exe*").Concat(Directory.GetFiles(bin, "*.dll")))
                File.Copy(file, Path.Combine(App, Path.GetFileName(file)));
            WriteLic(Path.Combine(App, "zalvavio.lic"), "ABCDEFGHIJKLMNOPQRSTUVWX");
            Reg("UpdLoc", Src + "\\");
            using (var p = Process.Start(new ProcessStartInfo("mono", "update.exe") { WorkingDirectory = App, UseShellExecute = false }))
            {
                // The process must end by itself within 60 seconds with exit code 0.
                Assert.True(p.WaitForExit(60000));
                Assert.Equal(0, p.ExitCode);
            }
        }

        [Fact]
        public void FileList_MarksEachFileFromAWebSource()
        {
            Put("new.dll", Bytes("N"), New);
            Put("same.dll", Bytes("S"), New);
            Installed("same.dll", "S", New);
            Put("ZalvaVio18B.dll.gz", Gz("B"), New);
            // skip.dll is on the skip list stored below, so it shows unticked with the skip
            // status.
            Put("skip.dll", Bytes("K"), New);
            // Web serves the src folder at web.Url, which becomes the source location.
            using (var web = new Web(Src))
            {
                Reg("UpdLoc", web.Url); Reg("SkpCnt", 1); Reg("Skp000", "skip.dll");
                Ui(() =>
                {
                    using (var f = Open())
                        Assert.Equal(new[] { "True||new.dll", "False|Already Up To Date|same.dll",
                            "False|CAD Engine Not Found|ZalvaVio18B.dll", "False|File Will Be Skipped|skip.dll" }, Rows(f));
                });
            }
        }

        [Fact]
        public void SelectAllAndNone_KeepTheSkipList()
        {
            Put("a.dll", Bytes("A"), New);
            Put("b.txt", Bytes("B"), New);
            Reg("UpdLoc", Src + "\\");
            Ui(() =>
            {
                using (var f = Open())
                {
                    // Select none unticks every row; only a.dll is added to the skip list and
                    // given the skip status, while b.txt gets neither.
                    Call(f, "SelNon_Click");
                    Assert.Equal(new[] { "False|File Will Be Skipped|a.dll", "False||b.txt" }, Rows(f));
                    Assert.Equal(new[] { "a.dll" }, Get<List<string>>(f, "SkpLst"));
                    Call(f, "SelAll_Click");
                    Assert.Equal(new[] { "True||a.dll", "True||b.txt" }, Rows(f));
                    Assert.Empty(Get<List<string>>(f, "SkpLst"));
                }
            });
        }

        [Fact]
        public void StartButton_UpdatesUnpacksDatesAndRemoves()
        {
            // help.chm unpacks to far more than five times its packed size
            string help = string.Concat(Enumerable.Repeat("HELP", 50000));
            Put("new.dll", Bytes("NEW"), New);
            Put("help.chm.gz", Gz(help), New);
            // Listed with size 0 and never put in src; the installed copy is older than the
            // listing, and the first run shows its row ticked as removed.
            Line("old.dll", New, 0);
            Installed("old.dll", "OLD", Old);
            using (var web = new Web(Src))
            {
                Reg("UpdLoc", web.Url);
                Ui(() =>
                {
                    using (var f = Open())
                    {
                        // The first click raises no dialog; updated rows end unticked, with
                        // help.chm listed without its .gz suffix.
                        Assert.Empty(Dialogs(() => Call(f, "StartStop_Click")));
                        Assert.Equal(new[] { "False|Processed, File Updated|new.dll", "False|Processed, File Updated|help.chm",
                            "True|File Removed, Obsolete|old.dll" }, Rows(f));
                        // With the last ticked row unticked, nothing is left to process, so the
                        // second click gives one message, answered with Ok.
                        Grid(f)[0, 2].Value = false;
                        Assert.Equal(new[] { "AlreMex Check for Updates: Nothing To Do" }, Dialogs(() => Call(f, "StartStop_Click"), Ok));
                    }
                });
            }
            Assert.Equal("NEW", File.ReadAllText(Path.Combine(App, "new.dll")));
            // The updated file carries the date and time listed for it.
            Assert.Equal(New, File.GetLastWriteTime(Path.Combine(App, "new.dll")));
            Assert.Equal(help, File.ReadAllText(Path.Combine(App, "help.chm")));
            Assert.False(File.Exists(Path.Combine(App, "old.dll")));
        }

        [Fact]
        public void StartButton_RefusesADownloadOfTheWrongSize()
        {
            File.WriteAllText(Path.Combine(Src, "a.dll"), "A");
            // The served file is 1 byte but listed as 99, so the download is refused.
            Line("a.dll", New, 99);
            Reg("UpdLoc", Src + "\\");
            Ui(() =>
            {
                using (var f = Open())
                {
                    Call(f, "StartStop_Click");
                    Assert.Equal(new[] { "True|Error Downloading File|a.dll" }, Rows(f));
                    // Column 2, the status cell, is drawn red.
                    Assert.Equal(Color.Red, Grid(f)[2, 0].Style.ForeColor);
                }
            });
            Assert.False(File.Exists(Path.Combine(App, "a.dll")));
        }

        [Fact]
        public void ZipButton_PacksEveryListedFile()
        {
            Put("a.dll", Bytes("A"), New);
            Put("help.chm.gz", Gz("HELP"), New);
            // Line adds an index entry without a file in src, so Web has nothing to serve for it.
            Line("gone.dll", New, 4); // listed, not served: left out
            var zip = Path.Combine(Dir, "upd.zip");
            using (var web = new Web(Src))
            {
                Reg("UpdLoc", web.Url);
                Ui(() =>
                {
                    using (var f = Open())
                        Assert.Single(Dialogs(() => Call(f, "GetZip_Click"), SaveAs(zip)));
                });
            }
            using (var z = ZipFile.OpenRead(zip))
            {
                Assert.Equal(new[] { "a.dll", "help.chm.gz", "update.dat" }, z.Entries.Select(e => e.FullName).OrderBy(n => n));
                foreach (var e in z.Entries)
                    using (var s = e.Open())
                    {
                        var ms = new MemoryStream();
                        s.CopyTo(ms);
                        // Entries match the source bytes, so .gz files are stored still packed and
                        // update.dat as written.
                        Assert.Equal(File.ReadAllBytes(Path.Combine(Src, e.FullName)), ms.ToArray());
                    }
            }
        }

        [Fact]
        public void FolderButton_ListsThatFolder_AndHelpShowsItsText()
        {
            Put("a.dll", Bytes("A"), New);
            Directory.CreateDirectory(Path.Combine(Dir, "none"));
            // An empty folder as the source, so Shown finds no files and shows one message,
            // answered by Ok.
            Reg("UpdLoc", Path.Combine(Dir, "none") + "\\");
            Ui(() =>
            {
                using (var f = Open(out var seen, Ok))
                {
                    Assert.Equal(new[] { "AlreMex Check for Updates: No Source Files Found" }, seen);
                    // Pick answers the folder dialog with src; the text box and the grid then
                    // follow the new folder.
                    Assert.Single(Dialogs(() => Call(f, "LocSel_Click"), Pick(Src)));
                    Assert.Equal(Src + "\\", Get<TextBox>(f, "SrcLoc").Text);
                    Assert.Equal(new[] { "True||a.dll" }, Rows(f));
                    var help = Dialogs(() => Call(f, "SrcHlp_Click"), Ok);
                    Assert.StartsWith("Source Selection: You can specify the AlreMex server", Assert.Single(help));
                }
            });
        }
    }
}
