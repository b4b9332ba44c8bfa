using System;
using System.IO;
using System.Linq;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Fennedex_Updater
{
    public partial class FrmMain : Form
    {
        private string fileTargetLocation; // Name of file which is getting copied
        private string Destinydirectory; // Location To copy File To
        private string FS = @"\\server\Fennedex\Update";
        private string FD = My.MyProject.Application.Info.DirectoryPath;

        public FrmMain()
        {
            Load += Form1_Load;
            InitializeComponent();
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            // make round coners For the Form
            FormeroundCorners(this);

            // if Fennedex.exe is already open close it first
            var getProcess = Process.GetProcessesByName("Fennedex");

            for (int i = 0; i <= getProcess.Count() - 1; i++)
            {
                if (getProcess[i].CloseMainWindow())
                    getProcess[i].WaitForExit(8000);
            }

            // 1 Give Name Like "C:\UpdateFile\setup.exe" as File Location
            fileTargetLocation = @"\\server\Fennedex\Update\Fennedex.exe";

            // 2 Give Destination Like "D:\NewUpdate" as new Folder Location
            Destinydirectory = My.MyProject.Application.Info.DirectoryPath;

            // start the timer of the progresbar
            Timer1.Enabled = true;
        }

        // start background worker to copy data 
        private void BackgroundWorker1_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // get name file of the last part in the fileTargetLocation
            string[] Filepart = fileTargetLocation.Split('\\');
            string namefile = Filepart[Filepart.Count() - 1];

            FileStream fs = new FileStream(fileTargetLocation, FileMode.Open, FileAccess.Read); // open the source file
            FileStream fd = new FileStream(Destinydirectory + @"\" + namefile, FileMode.Create, FileAccess.Write, FileShare.None); // create the destination file

            long TotalByte = fs.Length;
            byte[] buffer = new byte[4097];
            int sRead = 0;
            double prc, totbyte;

            // get all file in update folder 
            var UpdateFiles = My.MyProject.Computer.FileSystem.GetFiles(FS);

            // and copy only the files missing in the destination folder
            foreach (var UpdateFile in UpdateFiles)
            {
                if (!My.MyProject.Computer.FileSystem.FileExists(FD + @"\" + Path.GetFileName(UpdateFile)))
                {
                    My.MyProject.Computer.FileSystem.CopyFile(FS + @"\" + Path.GetFileName(UpdateFile), FD + @"\" + Path.GetFileName(UpdateFile), false);
                }
            }

            // update lbl value 
            setLabelTxt("Copy bytes : (0/" + (TotalByte * 100).ToString() + ")", Label3);

            // copy the byte source file to the dest folder
            while (fs.Position < TotalByte)
            {
                // code to canceling process
                if (BackgroundWorker1.CancellationPending)
                {
                    e.Cancel = true;
                    break;
                }

                // update progress of the copy
                BackgroundWorker1.ReportProgress(Convert.ToInt32(Math.Round(fs.Position / (double)TotalByte * 100.0d)));

                // update progresslabel
                totbyte = TotalByte * 100;
                prc = fs.Position;

                setLabelTxt(Strings.Format(prc / totbyte * 10000.0d, "0") + "%", Label3);

                // the progress of the copy byte
                sRead = fs.Read(buffer, 0, 4096);
                fd.Write(buffer, 0, sRead);
            }

            // the end of copy so close all file 
            fd.Flush();
            fd.Close();
            fs.Close();
        }

        // update source and destination path on the copy
        private void StartCopy()
        {
            TxtFold.Text = "From  " + FS + "\r\n" + " To  " + FD;
            BackgroundWorker1.RunWorkerAsync(); // start backgroundworker here
        }

        // update progressbar method 
        private void BackgroundWorker1_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            ProgressBar1.Value = e.ProgressPercentage;
        }

        // this part get trigered when process complete
        private void BackgroundWorker1_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null) // copy failed
            {
                Interaction.MsgBox(e.Error.Message, MsgBoxStyle.OkOnly, "Fennedex UPDATER");
            }
            else if (e.Cancelled) // copy cancel
            {
                Interaction.MsgBox("Copy canceled!", MsgBoxStyle.OkOnly);
            }
            else
            {
                Interaction.MsgBox("Mise à jour terminée .", MsgBoxStyle.OkOnly, "Fennedex UPDATER");
                RunSelrero();
                ProjectData.EndApp();
            }
        }

        private delegate void setLabelTxtInvoker(string text, Label lbl);
        private void setLabelTxt(string text, Label lbl)
        {
            if(lbl.InvokeRequired)
                   lbl.Invoke(new setLabelTxtInvoker(setLabelTxt), new object[] { text, lbl });
            else   lbl.Text = text;
        }

        // method for start the selrero after the update
        private void RunSelrero()
        {
            Process.Start(Path.Combine(My.MyProject.Application.Info.DirectoryPath, "Fennedex.exe"));
        }

        // start copy on the source given path
        private void Timer1_Tick(object sender, EventArgs e)
        {
            StartCopy();
            Timer1.Enabled = false; // stop the timer after use
        }

        // make the form a bit round edge 
        public void FormeroundCorners(Form obj)
        {
            obj.FormBorderStyle = FormBorderStyle.None;
            var imgpath = new System.Drawing.Drawing2D.GraphicsPath();
            imgpath.StartFigure();
            imgpath.AddArc(new Rectangle(0, 0, 40, 40), 180, 90);
            imgpath.AddLine(40, 0, obj.Width - 40, 0);
            imgpath.AddArc(new Rectangle(obj.Width - 40, 0, 40, 40), -90, 90);
            imgpath.AddLine(obj.Width, 40, obj.Width, obj.Height - 40);
            imgpath.AddArc(new Rectangle(obj.Width - 40, obj.Height - 40, 40, 40), 0, 90);
            imgpath.AddLine(obj.Width - 40, obj.Height, 40, obj.Height);
            imgpath.AddArc(new Rectangle(0, obj.Height - 40, 40, 40), 90, 90);
            imgpath.CloseFigure();
            obj.Region = new Region(imgpath);
        }
    }
}
