// Stand-in for Microsoft Word (a host program, not rebuilt): only the members Fennedex calls.
// Documents.Open keeps the file name; ExportAsFixedFormat hands the document to LibreOffice headless.
using System;
using System.Diagnostics;
using System.IO;

namespace Microsoft.Office.Interop.Word
{
    public enum WdExportFormat { wdExportFormatPDF = 17, wdExportFormatXPS = 18 }
    public enum WdExportOptimizeFor { wdExportOptimizeForPrint = 0, wdExportOptimizeForOnScreen = 1 }
    public enum WdExportRange { wdExportAllDocument = 0, wdExportSelection = 1, wdExportCurrentPage = 2, wdExportFromTo = 3 }
    public enum WdExportItem { wdExportDocumentContent = 0, wdExportDocumentWithMarkup = 7 }
    public enum WdExportCreateBookmarks { wdExportCreateNoBookmarks = 0, wdExportCreateHeadingBookmarks = 1, wdExportCreateWordBookmarks = 2 }
    public enum WdSaveFormat { wdFormatDocument = 0, wdFormatPDF = 17, wdFormatDocumentDefault = 16 }

    public class Application
    {
        public Documents Documents { get; } = new Documents();
        /// <summary>
        /// Quit does nothing in this stub, unlike Word, where it ends the application.
        /// </summary>
        public void Quit() { }
    }

    public class Documents
    {
        public Document Open(object FileName) => new Document { FullName = Path.GetFullPath(FileName.ToString()) };
    }

    public class Document
    {
        public string FullName { get; set; }

        /// <summary>
        /// Every ExportFormat gives a PDF, and the range, markup and bookmark options are ignored.
        /// Word, by contrast, writes XPS for wdExportFormatXPS and honours those options.
        /// </summary>
        public void ExportAsFixedFormat(string OutputFileName, WdExportFormat ExportFormat, bool OpenAfterExport = false,
            WdExportOptimizeFor OptimizeFor = 0, WdExportRange Range = 0, int From = 1, int To = 1,
            WdExportItem Item = 0, bool IncludeDocProps = false, bool KeepIRM = true,
            WdExportCreateBookmarks CreateBookmarks = 0, bool DocStructureTags = true,
            bool BitmapMissingFonts = true, bool UseISO19005_1 = false)
        {
            string outDir = Path.GetDirectoryName(Path.GetFullPath(OutputFileName));
            string profile = Path.Combine(Path.GetTempPath(), "officeword-stub-profile");
            var psi = new ProcessStartInfo("soffice",
                $"-env:UserInstallation=file://{profile} --headless --convert-to pdf --outdir \"{outDir}\" \"{FullName}\"")
            { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            using (var p = Process.Start(psi))
            {
                p.StandardOutput.ReadToEnd();
                p.WaitForExit();
            }
            string made = Path.Combine(outDir, Path.GetFileNameWithoutExtension(FullName) + ".pdf");
            if (!File.Exists(made)) throw new IOException("PDF export failed: " + FullName);
            if (!string.Equals(made, Path.GetFullPath(OutputFileName), StringComparison.Ordinal))
            {
                File.Copy(made, OutputFileName, true);
                File.Delete(made);
            }
        }

        public void Close(object SaveChanges = null) { }
    }
}
