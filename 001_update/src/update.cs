/*
 * A Windows Forms updater that lists the files offered by a web or folder update source, compares
 * them with the installed copies, and fetches the ones the user leaves checked. Load restores
 * window geometry, source text and a skip list from the current user's registry, reads or asks for
 * a license code, and derives SrcFol from it. Shown then calls GetFileIndex and fills the grid
 * from FilLst, tagging each row with its FilLst index. Start runs ProcessUpdate, which calls
 * Download per checked row; Download blocks by pumping messages until the shared WebClient's
 * completion callback sets IsDone. IsInit keeps cell values set by code out of the skip-list
 * bookkeeping.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.IO.Compression;
using System.Net;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using update.My;
using System.Windows.Forms;
using Ionic.Zip;
using static System.Math;
namespace update
{
    public partial class update : Form
    {
        #region Constructor
        /// <summary>
        /// Handlers are attached after InitializeComponent so the controls exist. Load runs before
        /// Shown, so the license and SrcFol are ready before Shown builds the grid.
        /// </summary>
        public update()
        {
            // This call is required by the designer.
            InitializeComponent();

            // Add any initialization after the InitializeComponent() call.
            Resize += MainForm_Resize;
            base.Shown += MainForm_Shown;
            base.FormClosing += MainForm_FormClosing;
            base.Load += MainForm_Load;
        }
        #endregion

        #region Declarations
        /// <summary>
        /// One entry of the file index. SrcKey is appended to SrcFol to form the download path and
        /// also yields the grid label; SrcDat and SrcSiz are what the installed copy and the
        /// fetched file are checked against; TarFil is the full local destination. A SrcSiz of zero
        /// makes ProcessUpdate delete an existing local file instead of downloading.
        /// </summary>
        private struct FileRecord
        {
            public string SrcKey;
            public string SrcNam;
            public DateTime SrcDat;
            public int SrcSiz;
            public string TarPth;
            public string TarFil;
        }

        /// <summary>
        /// Folder searched for the license file and used to build its name, so it must end in a
        /// backslash.
        /// </summary>
        private string AppFol = "";
        /// <summary>
        /// Base of the update source, ending in "/" for the web or "\" for a folder; file names are
        /// appended directly. Empty means no usable source.
        /// </summary>
        private string SrcFol = "";
        private string LicStr = "";
        /// <summary>
        /// True while ProcessUpdate's loop runs. The Stop click can clear it mid-run only because
        /// the loop pumps messages through DoEvents.
        /// </summary>
        private bool PrcAct = false;
        /// <summary>
        /// Set by DownloadCompleteCallback and polled by Download's wait loop.
        /// </summary>
        private bool IsDone = false;
        private bool DlErr = false;
        /// <summary>
        /// A single client serves every web download, so its progress and completion callbacks are
        /// attached once in Load and detached in FormClosing.
        /// </summary>
        private WebClient _WebCli = new System.Net.WebClient();
        private WebClient WebCli
        {
            get { return _WebCli; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _WebCli = value; }
        }
        /// <summary>
        /// Grid labels of files the user chose not to update. Saved on closing as SkpCnt plus
        /// Skp000, Skp001 and so on, and reapplied each time the grid is rebuilt.
        /// </summary>
        private List<string> SkpLst = new List<string>();
        /// <summary>
        /// Field positions within a comma-separated line of update.dat; GetZip reads only the
        /// FilNam field.
        /// </summary>
        private const int FilNam = 0;  // Net to Local File Name
        private const int FilDat = 1;
        private const int FilTim = 2;
        private const int FilSiz = 3;
        /// <summary>
        /// AppKey and ObjKey are appended to RegBas to form the registry key that holds all saved
        /// settings.
        /// </summary>
        private string AppKey = "WebUpdApp";
        private string ObjKey = "Settings";
        /// <summary>
        /// Starts true so rows added before the first Shown pass are not treated as user edits.
        /// </summary>
        private bool IsInit = true;
        /// <summary>
        /// Filled by GetFileIndex; grid row Tags index into it.
        /// </summary>
        private List<FileRecord> FilLst = new List<FileRecord>();
        private const string RegBas = @"HKEY_CURRENT_USER\Software\AlreMex\";

        /// <summary>
        /// Copies the 0–100 percentage straight into the current-file bar.
        /// </summary>
        private void DownloadProgressCallback(object sender, DownloadProgressChangedEventArgs e)
        {
            CurBar.Value = e.ProgressPercentage;
        }

        /// <summary>
        /// DlErr is set before IsDone so that Download's polling loop, which exits as soon as
        /// IsDone is true, reads the final error state. A cancelled transfer counts as a failure.
        /// </summary>
        private void DownloadCompleteCallback(object sender, AsyncCompletedEventArgs e)
        {
            DlErr = e.Error != null || e.Cancelled;
            CurBar.Value = 100; DoEvents();
            IsDone = true;
        }
        #endregion

        #region EventHandlers
        /// <summary>
        /// Mirrors every file named in update.dat into a fresh temporary folder and packs that
        /// folder into a user-chosen zip. SrcFol is recomputed first so the current source text is
        /// used.
        /// </summary>
        private void GetZip_Click(object sender, EventArgs e)
        {
            GetAppParms();
            string SrcFil;
            string TarFil;
            string TarFol;
            string TarPat;
            string TarSav;
            int FilCnt;
            List<string> FilLst;
            string FilStr;
            string[] FilRec;
            ZipFile tarZip;
            if (SrcFol.Length > 0)
            {
                using (var Dialog = new SaveFileDialog())
                {
                    Dialog.Filter = "Compressed Zip Files (*.zip)|*.zip";
                    Dialog.Title = "Designate Zip File";
                    if (Dialog.ShowDialog() == DialogResult.OK)
                    {
                        TarSav = Dialog.FileName;
                        // A new GUID names the temporary folder, so it cannot collide with an
                        // existing one.
                        TarPat = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
                        TarFol = TarPat + @"\";
                        Directory.CreateDirectory(TarPat);
                        // Zero size and default date tell Download to skip the length check and
                        // the timestamp.
                        SrcFil = SrcFol + @"update.dat";
                        TarFil = TarFol + @"update.dat";
                        if (Download(SrcFil, TarFil, 0, default(DateTime)))
                        {
                            FilCnt = 1;
                            // Line feeds are removed and lines split on carriage returns; the last
                            // character, the trailing separator, is dropped first. For
                            // "a.gz,x\r\nb.gz,y\r\n" this gives "a.gz,x" and "b.gz,y".
                            FilStr = File.ReadAllText(TarFil).Replace("\n", "");
                            FilLst = new List<string>(FilStr.Substring(0, FilStr.Length - 1).Split('\r'));
                            foreach (string Rec in FilLst)
                            {
                                FilRec = Rec.Split(',');
                                SrcFil = SrcFol + FilRec[FilNam];
                                TarFil = TarFol + FilRec[FilNam];
                                ActFil.Text = FilRec[FilNam].ToUpper();
                                // The target keeps the .gz name, so Download moves the file as
                                // fetched instead of unpacking it; a failure on one file does not
                                // stop the rest.
                                Download(SrcFil, TarFil, 0, default(DateTime));
                                // For three files the overall bar reads 33, 67, then 100.
                                OvrBar.Value = (int)Round((double)FilCnt / FilLst.Count * 100);
                                FilCnt += 1;
                                DoEvents();
                            }
                        }
                        // Any existing file at the chosen path is replaced; this runs whether or
                        // not the index download succeeded.
                        File.Delete(TarSav);
                        using (tarZip = new ZipFile(TarSav))
                        {
                            // The empty archive path puts the folder's contents at the zip root
                            // rather than under the GUID folder name.
                            tarZip.AddDirectory(TarPat, "");
                            tarZip.Save();
                        }
                        // The temporary folder is removed recursively once the zip has been saved.
                        Directory.Delete(TarPat, true);
                        CurBar.Value = 0;
                        OvrBar.Value = 0;
                        ActFil.Text = "";
                    }
                }
            }
            else
            {
                Interaction.MsgBox("Error Unable To Determine Product", MsgBoxStyle.Exclamation, Text);
            }
        }

        /// <summary>
        /// Lets the user pick a folder as the update source and then rebuilds the file list.
        /// </summary>
        private void LocSel_Click(object sender, EventArgs e)
        {
            using (var Dialog = new FolderBrowserDialog())
            {
                Dialog.Description = "Select Folder";
                Dialog.ShowNewFolderButton = false;
                // The dialog is preselected only when the text looks like a path, so the server
                // marker is never passed as a folder.
                if (SrcLoc.Text.Length > 0 && SrcLoc.Text.Contains(@"\"))
                {
                    Dialog.SelectedPath = SrcLoc.Text;
                }
                if (Dialog.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    // A backslash is appended because file names are concatenated directly onto
                    // SrcFol, and Download treats a backslash as marking a local path.
                    SrcLoc.Text = Dialog.SelectedPath + "\\";
                    SrcFol = SrcLoc.Text;
                    // The Shown handler ignores its arguments, so calling it with nulls simply
                    // rebuilds the grid.
                    MainForm_Shown(null, null);
                }
            }
        }

        /// <summary>
        /// Persists the window bounds, source text and skip list. Indices are formatted as three
        /// digits, so entry 7 becomes "Skp007"; Load reads only the first SkpCnt entries, so
        /// entries left over from a longer earlier list are ignored.
        /// </summary>
        private void MainForm_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            RegPutValue(AppKey, ObjKey, "FrmTop", Top);
            RegPutValue(AppKey, ObjKey, "FrmLft", Left);
            RegPutValue(AppKey, ObjKey, "FrmWid", Width);
            RegPutValue(AppKey, ObjKey, "FrmHgt", Height);
            RegPutValue(AppKey, ObjKey, "UpdLoc", SrcLoc.Text);
            RegPutValue(AppKey, ObjKey, "SkpCnt", SkpLst.Count);
            for (int i = 0; i < SkpLst.Count; i++)
            {
                RegPutValue(AppKey, ObjKey, "Skp" + Strings.Format(i, "000"), SkpLst[i]);
            }
            WebCli.DownloadProgressChanged -= DownloadProgressCallback;
            WebCli.DownloadFileCompleted -= DownloadCompleteCallback;
        }

        /// <summary>
        /// Each setting defaults to its current value, so a first run keeps the designer's size and
        /// centring. The order matters: AppFol must be set before GetLicString searches it, and
        /// LicStr must be set before GetAppParms reads its prefix and version.
        /// </summary>
        private void MainForm_Load(object sender, EventArgs e)
        {
            StartPosition = FormStartPosition.Manual; // Mono centers the form after Load, .NET before it
            Top = Conversions.ToInteger(RegGetValue(AppKey, ObjKey, "FrmTop", Top));
            Left = Conversions.ToInteger(RegGetValue(AppKey, ObjKey, "FrmLft", Left));
            Width = Conversions.ToInteger(RegGetValue(AppKey, ObjKey, "FrmWid", Width));
            Height = Conversions.ToInteger(RegGetValue(AppKey, ObjKey, "FrmHgt", Height));
            SrcLoc.Text = Conversions.ToString(RegGetValue(AppKey, ObjKey, "UpdLoc", "server.alremex.com"));
            int SkpCnt = Conversions.ToInteger(RegGetValue(AppKey, ObjKey, "SkpCnt", 0));
            for (int i = 0; i < SkpCnt; i++)
            {
                SkpLst.Add(Conversions.ToString(RegGetValue(AppKey, ObjKey, "Skp" + Strings.Format(i, "000"), "")));
            }
            // Under a debugger a fixed development folder is used instead of the executable's
            // folder.
            if (Debugger.IsAttached == true)
            {
                AppFol = @"E:\TP18DEV\";
            }
            else
            {
                AppFol = global::update.My.MyProject.Application.Info.DirectoryPath + @"\";
            }
            // Attached once here; every later Download reuses the same client and these callbacks.
            WebCli.DownloadProgressChanged += DownloadProgressCallback;
            WebCli.DownloadFileCompleted += DownloadCompleteCallback;
            GetLicString();
            GetAppParms();
            TopLevel = true;
            StartStop.Focus();
        }

        /// <summary>
        /// Keeps the status label spanning the form; the 6 matches the form's 3-pixel padding on
        /// each side.
        /// </summary>
        private void MainForm_Resize(object sender, EventArgs e)
        {
            StaLab.Width = Width - 6;
        }

        /// <summary>
        /// Builds the grid from the file index; without a decrypted license the form is hidden and
        /// the application ends. DoEvents lets the form paint before the index is fetched.
        /// </summary>
        private void MainForm_Shown(object sender, EventArgs e)
        {
            if (LicStr.Length > 0)
            {
                DoEvents();
                GetFileIndex();
                if (FilLst.Count > 0)
                {

                    IsInit = true; // Mono's Rows.Add raises CellValueChanged
                    WrkGrd.Rows.Clear();
                    // Each supported CAD engine is detected by the presence of its per-user
                    // registry key, not by looking for an installed program.
                    RegistryKey AcadKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Software\Autodesk\AutoCAD");
                    bool IsAcad = (AcadKey != null);
                    RegistryKey BricsKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Software\Bricsys\BricsCAD");
                    bool IsBrics = (BricsKey != null);
                    bool IsIcad = false;
                    // One engine has no fixed key, so the subkeys of every vendor key under
                    // Software are searched for a name containing the marker text.
                    RegistryKey SoftKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Software");
                    foreach (string P in SoftKey.GetSubKeyNames())
                    {
                        RegistryKey NextKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Software\" + P);
                        foreach (string Q in NextKey.GetSubKeyNames())
                        {
                            if (Q.ToUpper().Contains("INTELLICAD"))
                            {
                                IsIcad = true;
                                break;
                            }
                            if (IsIcad)
                                break;
                        }
                    }
                    RegistryKey ZwCadKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Software\ZWSOFT\ZWCAD");
                    bool IsZwCad = (ZwCadKey != null);
                    // Each record starts checked with an empty status; the checks below may
                    // uncheck it and explain why.
                    for (int FilCnt = 0; FilCnt < FilLst.Count; FilCnt++)
                    {
                        string Sta = "";
                        bool UpdSta = true;
                        FileRecord FilRec = FilLst[FilCnt];
                        if (Path.GetExtension(FilRec.SrcKey).ToLower() == ".gz")
                        {
                            string TarFil = Path.GetFileNameWithoutExtension(FilRec.SrcNam);
                            if (!IsAcad && TarFil.ToUpper().EndsWith("A"))
                            {
                                Sta = "CAD Engine Not Found";
                                UpdSta = false;
                            }
                            else if (!IsBrics && TarFil.ToUpper().EndsWith("B"))
                            {
                                Sta = "CAD Engine Not Found";
                                UpdSta = false;
                            }
                            else if (!IsIcad && TarFil.ToUpper().EndsWith("I"))
                            {
                                Sta = "CAD Engine Not Found";
                                UpdSta = false;
                            }
                            else if (!IsZwCad && TarFil.ToUpper().EndsWith("Z"))
                            {
                                Sta = "CAD Engine Not Found";
                                UpdSta = false;
                            }
                            if (!TarFil.StartsWith("C3DTools"))
                            {
                                string CadVer = TarFil.Substring(TarFil.Length - 3);
                            }
                        }
                        // DifScd is source time minus local time in seconds. A local file stamped
                        // 10:00:03 against a source of 10:00:07 gives 4, which counts as current;
                        // a newer local file gives a negative value and also counts. A missing
                        // local file stays checked.
                        if (UpdSta)
                        {
                            if (File.Exists(FilRec.TarFil))
                            {
                                DateTime TarDat = FileSystem.FileDateTime(FilRec.TarFil);
                                int DifScd = (int)DateAndTime.DateDiff("s", TarDat, FilRec.SrcDat, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1);
                                if (DifScd <= 5)
                                {
                                    Sta = "Already Up To Date";
                                    UpdSta = false;
                                }
                                else
                                {
                                    UpdSta = true;
                                }
                            }
                        }
                        // Parentheses mark a subfolder: "(Support)menu.cui.gz" becomes
                        // "Support\menu.cui". This label is what the skip list stores and matches.
                        string TarNam = FilRec.SrcKey.Replace("(", "").Replace(")", "\\").Replace(".gz", "");
                        int Row = WrkGrd.Rows.Add(UpdSta, TarNam, Sta);
                        // Rows can be re-sorted through the checkbox column, so the Tag, not the
                        // row index, links a row back to its FilLst entry.
                        WrkGrd.Rows[Row].Tag = FilCnt;
                    }
                    // Clearing the current cell leaves no checkbox in edit mode after the grid is
                    // rebuilt.
                    WrkGrd.CurrentCell = null;
                }
                else
                {
                    Interaction.MsgBox("No Source Files Found", MsgBoxStyle.Exclamation, Text);
                }
                // The saved skip list is applied while IsInit is still true, so these assignments
                // do not re-enter the skip-list logic in CellValueChanged.
                for (int I = 0; I < WrkGrd.RowCount; I++)
                {
                    if (SkpLst.Contains(Conversions.ToString(WrkGrd[1, I].Value)))
                    {
                        WrkGrd[0, I].Value = false;
                        WrkGrd[2, I].Value = "File Will Be Skipped";
                    }
                }
                IsInit = false;
            }
            else
            {
                // The form is made invisible first so nothing flashes on screen while the
                // application ends.
                Opacity = 0d;
                ProjectData.EndApp();
            }
        }

        /// <summary>
        /// Rows marked read-only are left alone. IsInit is false here, so unchecking DLL rows
        /// through SelNon adds them to the skip list, and checking them through SelAll removes
        /// them.
        /// </summary>
        private void SelAll_Click(object sender, EventArgs e)
        {
            for (int I = 0; I < WrkGrd.RowCount; I++)
            {
                if (WrkGrd.Rows[I].ReadOnly == false)
                {
                    WrkGrd[0, I].Value = true;
                }
            }
        }

        private void SelNon_Click(object sender, EventArgs e)
        {
            for (int I = 0; I < WrkGrd.RowCount; I++)
            {
                if (WrkGrd.Rows[I].ReadOnly == false)
                {
                    WrkGrd[0, I].Value = false;
                }
            }
        }

        private void SrcHlp_Click(object sender, EventArgs e)
        {
            string Msg = "";
            Msg += "You can specify the AlreMex server to update this\r\n";
            Msg += "machine directly from the web.  In the event you\r\n";
            Msg += "are managing a group (which may not have\r\n";
            Msg += "internet access), you may wish to download a ZIP\r\n";
            Msg += "file to extract to a shared folder for others to\r\n";
            Msg += "access with the local folder option.\r\n";
            Msg += "\r\n";
            Msg += "When you have specified a valid update source, the\r\n";
            Msg += "file list will be populated.  Files that need to be\r\n";
            Msg += "updated will have a check on the left.  If one or more\r\n";
            Msg += "files have a check then you should click the Start\r\n";
            Msg += "button to begin updating the application.\r\n";
            Msg += "\r\n";
            Msg += "If an item is not checked, the rightmost field will\r\n";
            Msg += "give an explanation why it doesn't need processing.\r\n";
            Msg += "\r\n";
            Msg += "While it is processing, you can click the same\r\n";
            Msg += "button to end the update process.\r\n";
            Interaction.MsgBox(Msg, MsgBoxStyle.OkOnly, "Source Selection");
        }

        /// <summary>
        /// The first click locks the source buttons, enables the progress controls and runs
        /// ProcessUpdate synchronously. A second click can arrive during that run because DoEvents
        /// pumps messages; it only clears PrcAct, and the loop stops after the current row. Nothing
        /// starts while a CAD process is running.
        /// </summary>
        private void StartStop_Click(object sender, EventArgs e)
        {
            if (PrcAct == false)
            {
                if (CADIsRunning() == false)
                {
                    WebSel.Enabled = false;
                    GetZip.Enabled = false;
                    LocSel.Enabled = false;
                    ActLab.Enabled = true;
                    ActFil.Enabled = true;
                    CurLab.Enabled = true;
                    CurBar.Enabled = true;
                    OvrLab.Enabled = true;
                    OvrBar.Enabled = true;
                    SelAll.Enabled = false;
                    SelNon.Enabled = false;
                    WrkGrd.ReadOnly = true;
                    StartStop.Text = "Stop";
                    PrcAct = true;
                    ProcessUpdate();
                }
                else
                {
                    Interaction.MsgBox("CAD application appears to be running!\r\n\r\nPlease close all sessions before\r\nprocessing the updates.", MsgBoxStyle.Exclamation, Text);
                }
            }
            else
            {
                PrcAct = false;
                StartStop.Text = "Start";
            }
        }

        /// <summary>
        /// Opens the forum page through the shell, which uses the default browser.
        /// </summary>
        private void StaLab_Click(object sender, EventArgs e)
        {
            Process.Start("http://alremex.com/forums");
        }

        /// <summary>
        /// Writes the server marker that GetAppParms recognizes, rebuilds SrcFol from the license,
        /// and reloads the list.
        /// </summary>
        private void WebSel_Click(object sender, EventArgs e)
        {
            SrcLoc.Text = "server.alremex.com";
            GetAppParms();
            MainForm_Shown(null, null);
        }

        /// <summary>
        /// Commits the edited cell as soon as editing ends.
        /// </summary>
        private void WrkGrd_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            WrkGrd.EndEdit();
        }

        /// <summary>
        /// Only user changes to the checkbox column of rows whose label ends in ".dll" are
        /// remembered. Unchecking adds the row to SkpLst and marks its status; rechecking removes
        /// it and clears the status. Other file types are not remembered between sessions.
        /// </summary>
        private void WrkGrd_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (IsInit == false)
            {
                if (e.ColumnIndex == 0)
                {
                    string SrcNam = WrkGrd[1, e.RowIndex].Value.ToString();
                    if (Path.GetExtension(SrcNam).ToLower() == ".dll")
                    {
                        if (Operators.ConditionalCompareObjectEqual(WrkGrd[e.ColumnIndex, e.RowIndex].Value, false, false))
                        {
                            if (!SkpLst.Contains(SrcNam))
                            {
                                SkpLst.Add(SrcNam);
                                WrkGrd[2, e.RowIndex].Value = "File Will Be Skipped";
                            }
                        }
                        else if (SkpLst.Contains(SrcNam))
                        {
                            SkpLst.Remove(SrcNam);
                            WrkGrd[2, e.RowIndex].Value = "";
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A checkbox click otherwise only marks the cell dirty; committing it here makes
        /// CellValueChanged fire immediately instead of when focus leaves the cell.
        /// </summary>
        private void WrkGrd_CurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            if (WrkGrd.IsCurrentCellDirty && WrkGrd.Columns[WrkGrd.CurrentCell.ColumnIndex].CellType.Equals(typeof(DataGridViewCheckBoxCell)))
            {
                WrkGrd.CommitEdit(DataGridViewDataErrorContexts.Commit);
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Checks process names without extensions and stops at the first match; any one running
        /// engine blocks the update.
        /// </summary>
        private bool CADIsRunning()
        {
            bool IsRun = false;
            if (Process.GetProcessesByName("ACAD").Length > 0)
            {
                IsRun = true;
            }
            else if (Process.GetProcessesByName("BRICSCAD").Length > 0)
            {
                IsRun = true;
            }
            else if (Process.GetProcessesByName("ICAD").Length > 0)
            {
                IsRun = true;
            }
            else if (Process.GetProcessesByName("ZWCAD").Length > 0)
            {
                IsRun = true;
            }
            return IsRun;
        }

        /// <summary>
        /// Pumps pending messages so the form repaints, the bars move and Stop clicks are handled
        /// during synchronous loops. Any handler may therefore run partway through another
        /// operation.
        /// </summary>
        private void DoEvents()
        {
            Application.DoEvents();
        }

        /// <summary>
        /// The transport is chosen by the source path: a "/" means a web download, a "\" means a
        /// file copy, and anything else returns false. The file is staged in the system temp folder
        /// under the target's name. It returns true only if the fetch succeeded and, when NewSiz is
        /// positive, the length matches.
        /// </summary>
        private bool Download(string SrcFil, string TarFil, int NewSiz, DateTime DatTim)
        {
            bool RetVal = false;
            string TmpFil = Path.GetTempPath() + Path.GetFileName(TarFil);
            File.Delete(TmpFil);
            if (SrcFil.Contains("/"))
            {
                // Downloads To Temporary File
                try
                {
                    // IsDone is reset before the async call; the loop then spins on DoEvents until
                    // the completion callback sets it.
                    IsDone = false;
                    WebCli.DownloadFileAsync(new Uri(SrcFil), TmpFil);
                    while (IsDone == false)
                        DoEvents();
                    RetVal = !DlErr;
                }
                catch (Exception)
                {
                    // If starting the async download throws, the file is fetched again
                    // synchronously through a proxy using default credentials. An exception from
                    // that call propagates to the caller, and the progress bar is not updated.
                    WebProxy Proxy = new WebProxy();
                    Proxy.UseDefaultCredentials = true;
                    var Client = new WebClient();
                    Client.Proxy = Proxy;
                    Client.DownloadFile(SrcFil, TmpFil);
                    RetVal = true;
                }
            }
            else if (SrcFil.Contains(@"\"))
            {
                if (File.Exists(SrcFil))
                {
                    // Download From Source To Temporary File
                    CurBar.Value = 0;
                    DoEvents();
                    File.Copy(SrcFil, TmpFil, true);
                    CurBar.Value = 100;
                    DoEvents();
                    RetVal = true;
                }
            }
            // If the index says 2048 bytes and 2000 arrive, the result is false and the existing
            // target is left untouched.
            if (RetVal && NewSiz > 0 && FileSystem.FileLen(TmpFil) != NewSiz)
            {
                // Corrupted Download
                RetVal = false;
            }
            if (RetVal == true)
            {
                // Bypass This Step If Not A Compressed File Or One Kept Packed (GetZip)
                if (Path.GetExtension(SrcFil).ToLower() == ".gz" && Path.GetExtension(TarFil).ToLower() != ".gz")
                {
                    // Extracts To Target File
                    File.Delete(TarFil);
                    // Only a .gz source with a non-.gz target is unpacked; GetZip's .gz targets
                    // are moved as they are.
                    UncompressFile(TmpFil, TarFil);
                    File.Delete(TmpFil);
                }
                else
                {
                    // Move File To Target
                    if (TmpFil.ToUpper() != TarFil.ToUpper())
                    {
                        File.Delete(TarFil);
                        File.Move(TmpFil, TarFil);
                    }
                }
                // Stamps the target with the source time so the next comparison in Shown sees it
                // as current; default(DateTime) has year 1 and skips this.
                if (DatTim.Year > 2000)
                {
                    // Set File and Directory Datetime Info
                    Directory.SetLastWriteTime(TarFil, DatTim);
                }
            }
            return RetVal;
        }

        /// <summary>
        /// SrcFol stays empty without a license. For the server marker, the first two license
        /// characters choose the product folder, and the four characters from index 2 are parsed as
        /// a number and written with one decimal, so "18.5" gives "/v18.5/". Any other source text
        /// is used as it stands.
        /// </summary>
        private void GetAppParms()
        {
            SrcFol = "";
            if (LicStr.Length > 0)
            {
                if (SrcLoc.Text == "server.alremex.com")
                {
                    string Url = "https://www.alremex.com/patches/";
                    string Typ = LicStr.Substring(0, 2);
                    if (Typ == "CT")
                    {
                        Url = Url + "c3dtools";
                    }
                    else if (Typ == "MW")
                    {
                        Url = Url + "mapworks";
                    }
                    else if (Typ == "TP")
                    {
                        Url = Url + "zalvavio";
                    }

                    Url = Url + "/v" + Conversions.ToSingle(LicStr.Substring(2, 4)).ToString("0.0") + "/";
                    SrcFol = Url;
                }
                else
                {
                    SrcFol = SrcLoc.Text;
                }
            }
        }

        /// <summary>
        /// Loads the license from the single .lic file in AppFol or asks for a code and writes the
        /// file. If zero or several .lic files exist, the user is prompted.
        /// </summary>
        private void GetLicString()
        {
            // If 1 License File Found, Read It
            bool ATrue = false;
            string[] AFiles = Directory.GetFiles(AppFol, "*.lic");
            if (AFiles.Length == 1)
            {
                string Eval = "";
                string ALic = AFiles[0];
                using (BinaryReader Reader = new BinaryReader(File.Open(ALic, FileMode.Open, FileAccess.Read)))
                {
                    byte K;
                    // Each 4-byte float holds a character code times 10000, as written at the end
                    // of this method; 'A' is stored as 650000 and read back as 65. A 96-byte file
                    // gives an upper bound of 23, so 24 reads.
                    for (K = 0; K <= (byte)Round(Reader.BaseStream.Length / 4d - 1d); K++)
                    {
                        Eval = Eval + Conversions.ToString(Strings.Chr((int)Round(Reader.ReadSingle() * 0.0001d)));
                    }
                    Reader.Close();
                }
                // Only a 24-character code is decrypted; anything else falls through to the
                // prompt.
                if (Eval.Length == 24)
                {
                    LicStr = StrDecrypt(Eval, "LICENSE-KEY-PLACEHOLDER");
                    Text = Text + " [" + LicStr + "]";
                    ATrue = true;
                }
            }
            if (ATrue == false)
            {
                // No license, ask user for 24 String & create lic if right
                string Msg = "";
                Msg += "License Code:\r\n";
                Msg += "\r\n";
                Msg += "Enter the 24 character license code.  Do\r\n";
                Msg += "not include quotation marks if the code\r\n";
                Msg += "was supplied enclosed in them.\r\n";
                // Places the input box about 100 pixels up and left of the form's centre.
                int TopAdj = (int)Round(Top + Height / 2d - 100d);
                int LftAdj = (int)Round(Left + Width / 2d - 100d);
                string Rsp = Interaction.InputBox(Msg, "AlreMex License", "", LftAdj, TopAdj);
                if (Rsp != "")
                {
                    if (Rsp.Length == 24)
                    {
                        // The file name is chosen from the decrypted prefix, but the typed code
                        // itself is what gets stored.
                        LicStr = StrDecrypt(Rsp, "LICENSE-KEY-PLACEHOLDER");
                        string LicFil = AppFol;
                        string Typ = LicStr.Substring(0, 2);
                        if (Typ == "CT")
                        {
                            LicFil = LicFil + "C3DTools.lic";
                        }
                        else if (Typ == "MW")
                        {
                            LicFil = LicFil + "MapWorks.lic";
                        }
                        else if (Typ == "TP")
                        {
                            LicFil = LicFil + "zalvavio.lic";
                        }
                        File.Delete(LicFil);
                        using (BinaryWriter Writer = new BinaryWriter(File.Open(LicFil, FileMode.CreateNew, FileAccess.Write)))
                        {
                            for (int x = 0, loopTo = Rsp.Length - 1; x <= loopTo; x++)
                            {
                                Writer.Write((float)(Strings.Asc((Rsp).Substring(x, 1)) * 10000.0d));
                            }
                            Writer.Close();
                        }
                        Interaction.MsgBox((object)(Path.GetFileNameWithoutExtension(LicFil).ToUpper() + " License File Created"), MsgBoxStyle.Information, (object)global::update.My.MyProject.Application.Info.Title);
                    }
                    else
                    {
                        Interaction.MsgBox((object)"The code entered was not 24 characters", MsgBoxStyle.Exclamation, (object)global::update.My.MyProject.Application.Info.ProductName);
                    }
                }
            }
        }

        /// <summary>
        /// Processes every checked row in grid order until PrcAct is cleared. A zero index size
        /// with an existing local file means delete; otherwise the file is downloaded with its size
        /// and date. When nothing is checked, it only shows a message. The controls are restored in
        /// both cases.
        /// </summary>
        private void ProcessUpdate()
        {
            bool NotAny = true;
            for (int I = 0; I < WrkGrd.RowCount; I++)
            {
                if (Operators.ConditionalCompareObjectEqual(WrkGrd[0, I].Value, true, false))
                {
                    NotAny = false;
                    break;
                }
            }
            if (NotAny == false)
            {
                Cursor = Cursors.WaitCursor;
                DoEvents();
                for (int I = 0; I < WrkGrd.RowCount && PrcAct; I++)
                {
                    if (Operators.ConditionalCompareObjectEqual(WrkGrd[0, I].Value, true, false))
                    {
                        var Row = Conversions.ToInteger(WrkGrd.Rows[I].Tag);
                        var FilRec = FilLst[Row];
                        ActFil.Text = FilRec.SrcNam.ToUpper();
                        string SrcFil = SrcFol + FilRec.SrcKey;
                        string TarFil = FilRec.TarFil;
                        // A zero size with no local file falls through to Download, where a size
                        // of zero disables the length check.
                        if (FilRec.SrcSiz == 0 & File.Exists(TarFil))
                        {
                            File.Delete(TarFil);
                            WrkGrd[2, I].Value = "File Removed, Obsolete";
                            WrkGrd[2, I].Style.ForeColor = SystemColors.WindowText;
                        }
                        else if (!Download(SrcFil, TarFil, FilRec.SrcSiz, FilRec.SrcDat))
                        {
                            WrkGrd[2, I].Value = "Error Downloading File";
                            WrkGrd[2, I].Style.ForeColor = Color.Red;
                        }
                        else
                        {
                            WrkGrd[2, I].Value = "Processed, File Updated";
                            WrkGrd[2, I].Style.ForeColor = SystemColors.WindowText;
                            // File is updated, so remove checkmark
                            IsInit = true;
                            WrkGrd[0, I].Value = false;
                            IsInit = false;
                        }
                    }
                    // Advances per row, checked or not; row index 4 of 10 gives 50.
                    OvrBar.Value = (int)Round((I + 1) / (double)WrkGrd.RowCount * 100);
                    DoEvents();
                }
                StartStop.Text = "Start";
                StartStop.Enabled = true;
                Cursor = Cursors.Default;
                DoEvents();
            }
            else
            {
                StartStop.Text = "Start";
                Interaction.MsgBox("Nothing To Do", MsgBoxStyle.Exclamation, Text);
            }
            PrcAct = false;
            ActFil.Text = "";
            CurBar.Value = 0;
            OvrBar.Value = 0;
            WebSel.Enabled = true;
            GetZip.Enabled = true;
            LocSel.Enabled = true;
            ActLab.Enabled = false;
            ActFil.Enabled = false;
            CurLab.Enabled = false;
            CurBar.Enabled = false;
            OvrLab.Enabled = false;
            OvrBar.Enabled = false;
            SelAll.Enabled = true;
            SelNon.Enabled = true;
            WrkGrd.ReadOnly = false;
        }

        /// <summary>
        /// The first read passes null as its default so a missing key or value can be told apart
        /// and replaced by DefVal; the second read returns the stored value.
        /// </summary>
        public object RegGetValue(string RegApp, object RegGrp, object RegKey, object DefVal)
        {
            RegGrp = Operators.ConcatenateObject(RegBas + RegApp + @"\", RegGrp);
            if (global::update.My.MyProject.Computer.Registry.GetValue(Conversions.ToString(RegGrp), Conversions.ToString(RegKey), null) == null)
            {
                return DefVal;
            }
            else
            {
                return global::update.My.MyProject.Computer.Registry.GetValue(Conversions.ToString(RegGrp), Conversions.ToString(RegKey), DefVal);
            }
        }

        /// <summary>
        /// Writes under the same key path RegGetValue reads; the registry value kind follows the
        /// runtime type, so integers are stored as DWORD and strings as strings.
        /// </summary>
        public void RegPutValue(string RegApp, object RegGrp, object RegKey, object SetVal)
        {
            RegGrp = Operators.ConcatenateObject(RegBas + RegApp + @"\", RegGrp);
            global::update.My.MyProject.Computer.Registry.SetValue(Conversions.ToString(RegGrp), Conversions.ToString(RegKey), SetVal);
        }

        /// <summary>
        /// The text is Base64-decoded and decrypted with Rijndael in its default CBC mode. The key
        /// is the UTF-8 bytes of the 32-character hex MD5 of KeyStr, which gives a 256-bit key, and
        /// a fixed IV is used. The buffer is as long as the ciphertext, and trailing NUL bytes are
        /// stripped. Any failure, such as bad Base64 or padding, returns an empty string, which
        /// Shown treats as having no license.
        /// </summary>
        private string StrDecrypt(string EncStr, string KeyStr)
        {
            try
            {
                // Convert Encrypted String To Byte Array
                var ENCBYT = Convert.FromBase64String(EncStr);
                // Get Byte Arrays From Key and Vector Strings
                var KEYBYT = Encoding.UTF8.GetBytes(GetHash(KeyStr));
                var IVBYT = new byte[] { 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00 };
                // Create Byte Decryption Array
                var DECBYT = new byte[ENCBYT.Length - 1 + 1];
                // Initialize Rijndael Encryption Manager
                var RMANGR = new RijndaelManaged();
                MemoryStream MEMORY = new MemoryStream(ENCBYT);
                ICryptoTransform TRANSF = RMANGR.CreateDecryptor(KEYBYT, IVBYT);
                CryptoStream CRPSTR = new CryptoStream(MEMORY, TRANSF, CryptoStreamMode.Read);
                CRPSTR.Read(DECBYT, 0, DECBYT.Length);
                MEMORY.Close();
                CRPSTR.Close();
                string DECSTR = Encoding.UTF8.GetString(DECBYT);
                return DECSTR.Replace(Conversions.ToString(Strings.Chr(0)), "");
            }
            catch (Exception X)
            {
                return "";
            }
        }

        /// <summary>
        /// Decompresses a gzip file in chunks; the buffer size, five times the compressed length
        /// plus one, affects only the chunk size, because the loop runs until Read returns 0.
        /// </summary>
        private void UncompressFile(string SrcZip, string TarFil)
        {
            byte[] Data;
            FileStream SrcStm = File.OpenRead(SrcZip);
            FileStream TarStm = File.Create(TarFil);
            Data = new byte[(int)FileSystem.FileLen(SrcZip) * 5 + 1];
            using (GZipStream comp = new GZipStream(SrcStm, CompressionMode.Decompress, false))
            {
                Console.WriteLine("Decompressing {0} to {1}.", SrcStm.Name, TarStm.Name);
                int I;
                while ((I = comp.Read(Data, 0, Data.Length)) > 0)
                    TarStm.Write(Data, 0, I);
            }
            SrcStm.Close();
            TarStm.Close();
        }
        /// <summary>
        /// Returns the MD5 digest as uppercase hex without dashes, so 16 bytes become 32
        /// characters; any failure returns an empty string.
        /// </summary>
        private string GetHash(string plainText)
        {
            try
            {
                var TEXBYT = Encoding.UTF8.GetBytes(plainText);
                var PRVSHC = new MD5CryptoServiceProvider();
                var HSHBYT = PRVSHC.ComputeHash(TEXBYT);
                return Strings.Replace(BitConverter.ToString(HSHBYT), "-", "", 1, -1, CompareMethod.Binary);
            }
            catch (Exception X)
            {
                return "";
            }
        }
        #endregion
    }
}
