using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Fennedex_Updater
{
    [DesignerGenerated()]
    public partial class FrmMain
    {
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                    components.Dispose();
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            var resources = new ComponentResourceManager(typeof(FrmMain));
            this.ProgressBar1 = new System.Windows.Forms.ProgressBar();
            this.Label3 = new System.Windows.Forms.Label();
            this.BackgroundWorker1 = new System.ComponentModel.BackgroundWorker();
            this.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.FolderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            this.Label4 = new System.Windows.Forms.Label();
            this.Timer1 = new System.Windows.Forms.Timer(this.components);
            this.TxtFold = new System.Windows.Forms.Label();
            this.SuspendLayout();
            //
            //ProgressBar1
            //
            this.ProgressBar1.Location = new Point(12, 76);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new System.Drawing.Size(387, 20);
            this.ProgressBar1.TabIndex = 4;
            //
            //Label3
            //
            this.Label3.Font = new Font("Lato", 12f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.Label3.ForeColor = Color.RoyalBlue;
            this.Label3.Location = new Point(12, 42);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(387, 25);
            this.Label3.TabIndex = 5;
            this.Label3.Text = "-";
            this.Label3.TextAlign = ContentAlignment.MiddleCenter;
            //
            //BackgroundWorker1
            //
            this.BackgroundWorker1.WorkerReportsProgress = true;
            this.BackgroundWorker1.WorkerSupportsCancellation = true;
            //
            //OpenFileDialog1
            //
            this.OpenFileDialog1.FileName = "OpenFileDialog1";
            //
            //Label4
            //
            this.Label4.BackColor = Color.Transparent;
            this.Label4.Font = new Font("Lato", 14.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.Label4.ForeColor = Color.RoyalBlue;
            this.Label4.Location = new Point(12, 9);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(387, 23);
            this.Label4.TabIndex = 6;
            this.Label4.Text = "Mise à jour de Fennedex";
            this.Label4.TextAlign = ContentAlignment.TopCenter;
            //
            //Timer1
            //
            this.Timer1.Interval = 2000;
            //
            //TxtFold
            //
            this.TxtFold.Font = new Font("Lato", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.TxtFold.ForeColor = Color.Black;
            this.TxtFold.Location = new Point(12, 99);
            this.TxtFold.Name = "TxtFold";
            this.TxtFold.Size = new System.Drawing.Size(387, 32);
            this.TxtFold.TabIndex = 7;
            this.TxtFold.Text = "-";
            //
            //FrmMain
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(415, 131);
            this.Controls.Add(this.TxtFold);
            this.Controls.Add(this.Label4);
            this.Controls.Add(this.Label3);
            this.Controls.Add(this.ProgressBar1);
            this.Cursor = Cursors.IBeam;
            this.FormBorderStyle = FormBorderStyle.None;
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FrmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SELRERO UPDATER";
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.ProgressBar _ProgressBar1;

        internal virtual System.Windows.Forms.ProgressBar ProgressBar1
        {
            get
            {
                return _ProgressBar1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ProgressBar1 = value;
            }
        }

        private System.Windows.Forms.Label _Label3;

        internal virtual System.Windows.Forms.Label Label3
        {
            get
            {
                return _Label3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label3 = value;
            }
        }

        private System.ComponentModel.BackgroundWorker _BackgroundWorker1;

        internal virtual System.ComponentModel.BackgroundWorker BackgroundWorker1
        {
            get
            {
                return _BackgroundWorker1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.ComponentModel.DoWorkEventHandler DoWorkEventHandler = BackgroundWorker1_DoWork;
                System.ComponentModel.ProgressChangedEventHandler ProgressChangedEventHandler = BackgroundWorker1_ProgressChanged;
                System.ComponentModel.RunWorkerCompletedEventHandler RunWorkerCompletedEventHandler = BackgroundWorker1_RunWorkerCompleted;
                if (_BackgroundWorker1 != null)
                {
                    _BackgroundWorker1.DoWork -= DoWorkEventHandler;
                    _BackgroundWorker1.ProgressChanged -= ProgressChangedEventHandler;
                    _BackgroundWorker1.RunWorkerCompleted -= RunWorkerCompletedEventHandler;
                }

                _BackgroundWorker1 = value;
                if (_BackgroundWorker1 != null)
                {
                    _BackgroundWorker1.DoWork += DoWorkEventHandler;
                    _BackgroundWorker1.ProgressChanged += ProgressChangedEventHandler;
                    _BackgroundWorker1.RunWorkerCompleted += RunWorkerCompletedEventHandler;
                }
            }
        }

        private System.Windows.Forms.OpenFileDialog _OpenFileDialog1;

        internal virtual System.Windows.Forms.OpenFileDialog OpenFileDialog1
        {
            get
            {
                return _OpenFileDialog1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _OpenFileDialog1 = value;
            }
        }

        private System.Windows.Forms.FolderBrowserDialog _FolderBrowserDialog1;

        internal virtual System.Windows.Forms.FolderBrowserDialog FolderBrowserDialog1
        {
            get
            {
                return _FolderBrowserDialog1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _FolderBrowserDialog1 = value;
            }
        }

        private System.Windows.Forms.Label _Label4;

        internal virtual System.Windows.Forms.Label Label4
        {
            get
            {
                return _Label4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label4 = value;
            }
        }

        private System.Windows.Forms.Timer _Timer1;

        internal virtual System.Windows.Forms.Timer Timer1
        {
            get
            {
                return _Timer1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler EventHandler = Timer1_Tick;
                if (_Timer1 != null)
                {
                    _Timer1.Tick -= EventHandler;
                }

                _Timer1 = value;
                if (_Timer1 != null)
                {
                    _Timer1.Tick += EventHandler;
                }
            }
        }

        private System.Windows.Forms.Label _TxtFold;

        internal virtual System.Windows.Forms.Label TxtFold
        {
            get
            {
                return _TxtFold;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TxtFold = value;
            }
        }
    }
}
