/*
 * Rebuilds FilLst from an index file that is downloaded from the source folder into the temp
 * folder. Each record becomes a FileRecord whose target path lies under AppFol.
 */
using Microsoft.VisualBasic.CompilerServices;
using System.IO;
namespace update
{
    public partial class update
    {
        private void GetFileIndex()
        {
            // Reads update.dat from the source: one "name,date,time,size" record a line
            FilLst.Clear();
            string TarFil = Path.GetTempPath() + "update.dat";
            // If there is no source folder or the download fails, the list stays empty.
            bool IsRead = SrcFol.Length > 0 && Download(SrcFol + "update.dat", TarFil, 0, default(System.DateTime)) && File.Exists(TarFil);
            // Removing "\n" turns CRLF endings into "\r" only, so "\r" alone separates records.
            string FilStr = IsRead ? File.ReadAllText(TarFil).Replace("\n", "") : "";
            if (FilStr.Length > 0)
            {
                foreach (string Rec in FilStr.Substring(0, FilStr.Length - 1).Split('\r'))
                {
                    string[] FilRec = Rec.Split(',');
                    var FilItm = new FileRecord();
                    FilItm.SrcKey = FilRec[FilNam];
                    // Given the key "(bin)app.exe.gz", this yields "bin\app.exe".
                    FilItm.SrcNam = FilItm.SrcKey.Replace("(", "").Replace(")", "\\").Replace(".gz", "");
                    FilItm.SrcDat = Conversions.ToDate(FilRec[FilDat] + " " + FilRec[FilTim]);
                    FilItm.SrcSiz = Conversions.ToInteger(FilRec[FilSiz]);
                    FilItm.TarFil = AppFol + FilItm.SrcNam;
                    FilLst.Add(FilItm);
                }
            }
            File.Delete(TarFil);
        }
    }
}
