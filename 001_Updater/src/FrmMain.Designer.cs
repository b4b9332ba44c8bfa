using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Updater
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public class FrmMain : Form
    {
        public FrmMain()
        {
            Load += FrmMain_Load;
            Paint += FrmMain_Paint;
            FormClosing += FrmMain_FormClosing;
            Shown += FrmMain_Shown;
            InitializeComponent();
        }

        // Colors
        private readonly Color ColHeader = Color.FromArgb(31, 58, 95);
        private readonly Color ColAccent = Color.FromArgb(0, 120, 212);
        private readonly Color ColOk = Color.FromArgb(34, 139, 84);
        private readonly Color ColErr = Color.FromArgb(200, 55, 55);
        private readonly Color ColTrack = Color.FromArgb(226, 230, 236);
        private readonly Color ColText = Color.FromArgb(45, 52, 64);
        private readonly Color ColGray = Color.FromArgb(110, 118, 130);

        // Controls
        private Panel pnlHeader;
        private Label lblTitle;
        private Label lblSub;
        private Label lblStatus;
        private Label lblPct;
        private Panel pnlTrack;
        private Panel pnlBar;
        private Label lblDetail;

        // State
        private string _software = "";
        private string _src = "";
        private string _dst = "";
        private bool _canClose = false;
        private readonly System.Collections.Generic.List<string> _erreurs = new System.Collections.Generic.List<string>();
        private readonly string _appDir = System.AppDomain.CurrentDomain.BaseDirectory;

        private IContainer components;

        private void FrmMain_Load(object sender, System.EventArgs e)
        {
            SuspendLayout();
            FormBorderStyle = FormBorderStyle.None; // No title bar
            ClientSize = new Size(440, 156);
            StartPosition = FormStartPosition.CenterScreen;
            BackColor = Color.White;
            Font = new Font("Segoe UI", 9f);
            DoubleBuffered = true;

            // Header
            pnlHeader = new Panel { Dock = DockStyle.Top, Height = 58, BackColor = ColHeader };
            lblTitle = new Label
            {
                AutoSize = true,
                Left = 20,
                Top = 8,
                Font = new Font("Segoe UI Semibold", 13f),
                ForeColor = Color.White,
                BackColor = Color.Transparent,
                Text = "Mise à jour"
            };
            lblSub = new Label
            {
                AutoSize = true,
                Left = 21,
                Top = 34,
                Font = new Font("Segoe UI", 8.5f),
                ForeColor = Color.FromArgb(190, 205, 225),
                BackColor = Color.Transparent,
                Text = "Veuillez patienter..."
            };
            pnlHeader.Controls.Add(lblTitle);
            pnlHeader.Controls.Add(lblSub);

            // Status
            lblStatus = new Label
            {
                Left = 20,
                Top = 74,
                Width = 340,
                Height = 22,
                Font = new Font("Segoe UI Semibold", 10f),
                ForeColor = ColText,
                Text = "Préparation..."
            };
            lblPct = new Label
            {
                Left = 360,
                Top = 74,
                Width = 60,
                Height = 22,
                Font = new Font("Segoe UI Semibold", 10f),
                ForeColor = ColAccent,
                TextAlign = ContentAlignment.TopRight,
                Text = ""
            };

            // Progress bar
            pnlTrack = new Panel { Left = 20, Top = 104, Width = 400, Height = 8, BackColor = ColTrack };
            pnlBar = new Panel { Dock = DockStyle.Left, Width = 0, BackColor = ColAccent };
            pnlTrack.Controls.Add(pnlBar);

            lblDetail = new Label
            {
                Left = 20,
                Top = 122,
                Width = 400,
                Height = 18,
                Font = new Font("Segoe UI", 8.5f),
                ForeColor = ColGray,
                AutoEllipsis = true,
                Text = ""
            };

            Controls.Add(lblStatus);
            Controls.Add(lblPct);
            Controls.Add(pnlTrack);
            Controls.Add(lblDetail);
            Controls.Add(pnlHeader);

            ResumeLayout();
        }

        private void FrmMain_Paint(object sender, PaintEventArgs e)
        {
            // Thin border around the window
            using (var pen = new Pen(Color.FromArgb(185, 192, 202)))
                e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1);
        }

        // Prevents closing while updating
        private void FrmMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (!_canClose)
                e.Cancel = true;
        }

        private async void FrmMain_Shown(object sender, System.EventArgs e)
        {
            bool ok = await System.Threading.Tasks.Task.Run(new System.Func<bool>(RunUpdate));

            string cible = string.Equals(_software, "", System.StringComparison.Ordinal) ? "l'application" : _software;
            SetDetail("");

            if (ok)
            {
                SetProgress(1, 1);
                pnlBar.BackColor = ColOk;
                lblStatus.ForeColor = ColOk;
                lblStatus.Text = "Mise à jour réussie";
                MessageBox.Show(
                    this,
                    "La mise à jour a été effectuée avec succès.\r\n\r\nCliquez sur OK pour démarrer " + cible + ".",
                    "Mise à jour",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information);
            }
            else
            {
                pnlBar.BackColor = ColErr;
                lblStatus.ForeColor = ColErr;
                lblStatus.Text = "Mise à jour échouée";
                var message = new System.Text.StringBuilder();
                message.AppendLine("La mise à jour n'a pas pu être terminée.");
                message.AppendLine();
                int max_ = 6;
                for (int i = 0; i <= System.Math.Min(_erreurs.Count, max_) - 1; i++)
                    message.AppendLine("- " + _erreurs[i]);
                if (_erreurs.Count > max_)
                    message.AppendLine("... et " + System.Convert.ToString(_erreurs.Count - max_) + " autre(s) erreur(s).");
                message.AppendLine();
                message.Append("Cliquez sur OK pour démarrer " + cible + ".");
                MessageBox.Show(this, message.ToString(), "Mise à jour", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            RelanceApplication();
            _canClose = true;
            Application.Exit();
        }

        /// <summary>
        /// Works synchronously, must be called from a background thread.
        /// </summary>
        private bool RunUpdate()
        {
            try
            {
                string jsonPath = System.IO.Path.Combine(_appDir, "Updater.json");
                if (!System.IO.File.Exists(jsonPath))
                {
                    AddError("Updater.json introuvable.");
                    return false;
                }

                string json = System.IO.File.ReadAllText(jsonPath, System.Text.Encoding.UTF8);
                _software = GetJsonValue(json, "Software");
                _src = GetJsonValue(json, "SrcFile");
                _dst = GetJsonValue(json, "DstFile");

                SetSub(string.Equals(_software, "", System.StringComparison.Ordinal) ? "Mise à jour de l'application" : "Mise à jour de " + _software);

                if (string.Equals(_src, "", System.StringComparison.Ordinal) || string.Equals(_dst, "", System.StringComparison.Ordinal))
                {
                    AddError("SrcFile ou DstFile est vide dans Updater.json.");
                    return false;
                }
                if (!System.IO.Directory.Exists(_src))
                {
                    AddError("Dossier source introuvable : " + _src);
                    return false;
                }
                if (string.Equals(_src.TrimEnd('\\'), _dst.TrimEnd('\\'), System.StringComparison.OrdinalIgnoreCase))
                {
                    AddError("La source et la destination sont identiques.");
                    return false;
                }
                if (!System.IO.Directory.Exists(_dst))
                    System.IO.Directory.CreateDirectory(_dst);

                SetStatus("Fermeture de l'application...");
                if (!CloseApplication())
                    return false;

                SetStatus("Copie des fichiers...");
                return CopyAll();
            }
            catch (System.Exception ex)
            {
                AddError(ex.Message);
                return false;
            }
        }

        private bool CloseApplication()
        {
            if (string.Equals(_software, "", System.StringComparison.Ordinal))
                return true;

            string processName = System.IO.Path.GetFileNameWithoutExtension(_software);
            var procs = System.Diagnostics.Process.GetProcessesByName(processName);
            for (int i = 0; i < procs.Length; i++)
            {
                var proc = procs[i];
                try
                {
                    proc.CloseMainWindow();
                    if (!proc.WaitForExit(8000))
                    {
                        proc.Kill();
                        proc.WaitForExit(5000);
                    }
                }
                catch (System.Exception ex)
                {
                    AddError("Impossible de fermer " + processName + " : " + ex.Message);
                }
            }
            System.Threading.Thread.Sleep(500);
            if (System.Diagnostics.Process.GetProcessesByName(processName).Length > 0)
            {
                AddError(processName + " est toujours ouvert.");
                return false;
            }
            return true;
        }

        private bool CopyAll()
        {
            string source = _src.TrimEnd('\\');
            string cible = _dst.TrimEnd('\\');
            string ownExe = System.IO.Path.GetFileName(Application.ExecutablePath);
            string[] fichiers = System.IO.Directory.GetFiles(source, "*", System.IO.SearchOption.AllDirectories);
            int total = fichiers.Length;
            int fait = 0, erreurs = 0;
            SetProgress(0, System.Math.Max(total, 1));

            foreach (string src in fichiers)
            {
                fait += 1;
                string rel = src.Substring(source.Length).TrimStart('\\', '/');
                if (string.Equals(rel, ownExe, System.StringComparison.OrdinalIgnoreCase)
                    || string.Equals(rel, "Updater.exe", System.StringComparison.OrdinalIgnoreCase)
                    || string.Equals(rel, "Updater.json", System.StringComparison.OrdinalIgnoreCase))
                {
                    SetProgress(fait, total);
                    continue;
                }
                SetDetail(System.Convert.ToString(fait) + " / " + System.Convert.ToString(total) + "   " + rel);
                string dst = System.IO.Path.Combine(cible, rel);
                try
                {
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(dst));
                    CopyWithRetry(src, dst);
                }
                catch (System.Exception ex)
                {
                    erreurs += 1;
                    AddError(rel + " : " + ex.Message);
                }
                SetProgress(fait, total);
            }
            return erreurs == 0;
        }

        private void CopyWithRetry(string source, string cible)
        {
            int retries = 5;
            for (int essai = 1; essai <= retries; essai++)
            {
                try
                {
                    if (System.IO.File.Exists(cible))
                        System.IO.File.SetAttributes(cible, System.IO.FileAttributes.Normal);
                    System.IO.File.Copy(source, cible, true);
                    return;
                }
                catch (System.Exception)
                {
                    if (essai == retries)
                        throw;
                    System.Threading.Thread.Sleep(1000);
                }
            }
        }

        private void RelanceApplication()
        {
            if (string.Equals(_software, "", System.StringComparison.Ordinal))
                return;
            string cible = System.IO.Path.Combine(_dst, _software);
            if (!System.IO.File.Exists(cible))
                cible = System.IO.Path.Combine(_appDir, _software);
            if (!System.IO.File.Exists(cible))
                return;
            try
            {
                var psi = new System.Diagnostics.ProcessStartInfo
                {
                    FileName = cible,
                    WorkingDirectory = System.IO.Path.GetDirectoryName(cible),
                    UseShellExecute = true
                };
                System.Diagnostics.Process.Start(psi);
            }
            catch (System.Exception)
            {
                // Ignores errors
            }
        }

        private string GetJsonValue(string json, string cle)
        {
            var m = System.Text.RegularExpressions.Regex.Match(json, "\"" + System.Text.RegularExpressions.Regex.Escape(cle) + "\"\\s*:\\s*\"((?:[^\"\\\\]|\\\\.)*)\"");
            if (m.Success)
                return System.Text.RegularExpressions.Regex.Unescape(m.Groups[1].Value);
            return "";
        }

        private void AddError(string message)
        {
            _erreurs.Add(message);
        }

        private void SetStatus(string texte)
        {
            if (InvokeRequired)
                Invoke(new System.Action(() => SetStatus(texte)));
            else
                lblStatus.Text = texte;
        }

        private void SetSub(string texte)
        {
            if (InvokeRequired)
                Invoke(new System.Action(() => SetSub(texte)));
            else
                lblSub.Text = texte;
        }

        private void SetDetail(string texte)
        {
            if (InvokeRequired)
                Invoke(new System.Action(() => SetDetail(texte)));
            else
                lblDetail.Text = texte;
        }

        private void SetProgress(int valeur, int maximum)
        {
            if (InvokeRequired)
                Invoke(new System.Action(() => SetProgress(valeur, maximum)));
            else
            {
                int maxVal = System.Math.Max(maximum, 1);
                int valClamp = System.Math.Min(System.Math.Max(valeur, 0), maxVal);
                pnlBar.Width = (int)System.Math.Round(pnlTrack.Width * (double)valClamp / maxVal);
                lblPct.Text = System.Convert.ToString((int)System.Math.Round(100 * (double)valClamp / maxVal)) + " %";
            }
        }

        [System.Diagnostics.DebuggerNonUserCode()]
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

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new ComponentResourceManager(typeof(FrmMain));
            SuspendLayout();
            AutoScaleDimensions = new SizeF(8f, 16f);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(591, 147);
            Icon = (Icon)resources.GetObject("$this.Icon");
            Name = "FrmMain";
            Text = "Software Updater";
            ResumeLayout(false);
        }
    }
}
