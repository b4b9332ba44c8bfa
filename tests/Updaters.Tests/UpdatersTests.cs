/*
 * Tests drive two updater forms by calling their private handlers through reflection, each test in
 * its own temporary folder. The Updater tests write a JSON config, point the form at that folder,
 * run Load and then RunUpdate, and check the copied files or the recorded error list. The Fennedex
 * test fills a share path, runs the worker's DoWork synchronously, then makes it fail and checks
 * that the completion handler shows only the error's message.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

// Both updaters' jobs, through their forms' own code (run under xvfb-run with MONO_IOMAP=all).
public class UpdatersTests : IDisposable
{
    /// <summary>
    /// xUnit builds a new instance for each test, so every test gets its own empty folder.
    /// </summary>
    readonly string dir = Path.Combine(Path.GetTempPath(), "upd-" + Guid.NewGuid().ToString("N"));

    public UpdatersTests() { Directory.CreateDirectory(dir); }
    /// <summary>
    /// The recursive delete also removes the src and dst trees the tests create.
    /// </summary>
    public void Dispose() { Directory.Delete(dir, true); }

    /// <summary>
    /// An exception thrown inside the invoked method comes back wrapped in a
    /// TargetInvocationException, which the Fennedex test unwraps.
    /// </summary>
    static object Call(object o, string name, params object[] args) =>
        o.GetType().GetMethod(name, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(o, args);
    static void Set(object o, string name, object value) =>
        o.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(o, value);

    // Writes Updater.json in the temporary folder and runs the Updater's Load then its update.
    Updater.FrmMain RunUpdater(string src, string dst, out bool ok)
    {
        File.WriteAllText(Path.Combine(dir, "Updater.json"),
            "{ \"Software\": \"Absent.exe\", \"SrcFile\": \"" + src + "\", \"DstFile\": \"" + dst + "\" }");
        var f = new Updater.FrmMain();
        // This is set before Load runs, so Load finds Updater.json in the temporary folder.
        Set(f, "_appDir", dir);
        Call(f, "FrmMain_Load", null, EventArgs.Empty);
        // RunUpdate's bool result is handed back through ok for the tests to assert on.
        ok = (bool)Call(f, "RunUpdate");
        return f;
    }

    [Fact]
    public void Updater_CopiesSourceTreeOverDestination()
    {
        string src = Path.Combine(dir, "src"), dst = Path.Combine(dir, "dst");
        Directory.CreateDirectory(Path.Combine(src, "sub"));
        Directory.CreateDirectory(dst);
        File.WriteAllText(Path.Combine(src, "a.txt"), "new");
        File.WriteAllText(Path.Combine(src, "sub", "b.txt"), "deep");
        // The stale a.txt checks that files are overwritten, and the missing sub folder in dst
        // checks that subfolders are created.
        File.WriteAllText(Path.Combine(dst, "a.txt"), "old");

        RunUpdater(src, dst, out bool ok);

        Assert.True(ok);
        Assert.Equal("new", File.ReadAllText(Path.Combine(dst, "a.txt")));
        Assert.Equal("deep", File.ReadAllText(Path.Combine(dst, "sub", "b.txt")));
    }

    [Fact]
    public void Updater_MissingSourceFolder_GivesItsError()
    {
        string src = Path.Combine(dir, "absent");
        var f = RunUpdater(src, Path.Combine(dir, "dst"), out bool ok);

        Assert.False(ok);
        var erreurs = (List<string>)f.GetType().GetField("_erreurs", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(f);
        // Exact equality means a missing source gives this single error and nothing else.
        Assert.Equal(new[] { "Dossier source introuvable : " + src }, erreurs);
    }

    [Fact]
    public void FennedexUpdater_CopiesMissingUpdateFiles()
    {
        // the code reads \\server\Fennedex\Update, which MONO_IOMAP=all maps to /server/Fennedex/Update
        string upd = "/server/Fennedex/Update", exe = Path.Combine(upd, "Fennedex.exe");
        string name = "t" + Guid.NewGuid().ToString("N") + ".txt", keep = "k" + name;
        // This records what already existed, so the finally block removes only what the test made.
        bool madeRoot = !Directory.Exists("/server"), madeExe = !File.Exists(exe);
        Directory.CreateDirectory(upd);
        if (madeExe) File.WriteAllBytes(exe, new byte[4097]); // 4096·k + 1 bytes: the last one must be copied too
        File.WriteAllText(Path.Combine(upd, name), "new");
        File.WriteAllText(Path.Combine(upd, keep), "new");
        // The same name with other content in the destination must stay "mine": files already
        // present are not replaced.
        File.WriteAllText(Path.Combine(dir, keep), "mine");
        try
        {
            var f = new Fennedex_Updater.FrmMain();
            Call(f, "Form1_Load", null, EventArgs.Empty);
            // These are set after Form1_Load, so DoWork sees these values.
            Set(f, "FD", dir);                 // its own folder: the temporary one
            Set(f, "Destinydirectory", dir);
            // DoWork runs on the test thread here, so copying is done before the asserts.
            Call(f, "BackgroundWorker1_DoWork", null, new DoWorkEventArgs(null));

            Assert.Equal("new", File.ReadAllText(Path.Combine(dir, name)));
            Assert.Equal("mine", File.ReadAllText(Path.Combine(dir, keep)));
            Assert.Equal(File.ReadAllBytes(exe), File.ReadAllBytes(Path.Combine(dir, "Fennedex.exe")));

            // a share it can't read: the worker's error is told, not a finished update
            Set(f, "fileTargetLocation", Path.Combine(dir, "absent.exe"));
            // The inner exception is the worker's own, and it is passed as Error to the completion
            // handler, as BackgroundWorker would.
            var err = Assert.Throws<TargetInvocationException>(() => Call(f, "BackgroundWorker1_DoWork", null, new DoWorkEventArgs(null))).InnerException;
            var boxes = new List<string>();
            // A modal box blocks the call, but this timer still ticks in the box's message loop,
            // so it records each message box's text and closes it.
            var closer = new Timer { Interval = 50 };
            closer.Tick += (s, e) =>
            {
                foreach (var b in Application.OpenForms.OfType<Form>().ToList())
                    if (b.GetType().Name == "MessageBoxForm")
                    {
                        boxes.Add((string)b.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(b));
                        b.Close();
                    }
            };
            closer.Start();
            Call(f, "BackgroundWorker1_RunWorkerCompleted", null, new RunWorkerCompletedEventArgs(null, err, false));
            closer.Stop();
            // Exactly one box holding the error's message: no completion notice follows.
            Assert.Equal(new[] { err.Message }, boxes);
        }
        finally
        {
            File.Delete(Path.Combine(upd, name));
            File.Delete(Path.Combine(upd, keep));
            if (madeExe) File.Delete(exe);
            if (madeRoot) Directory.Delete("/server", true);
        }
    }
}
