// Plays the capture application's Administration module: creates AdminDialogCom by its ProgId, shows
// the batch class export or import dialog and works it the way a user would, with the options given on
// the command line, then prints what the dialog hands back. The data file is GALTARIX_CAPTURE_DATA.
//   export <file.cab> <batch class>[,<batch class>...] [--no-kcns] [--no-users] [--help-tabs]
//   import <file.cab> [--select <batch class>,...] [--policy Rename|Replace|Skip] [--assignments]
//          [--kcns Replace|Skip] [--users] [--help-tabs]
//   hold <batch class> <seconds>    (another Administration holding the batch class open)
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using Galtarix.AbsDB;
using Galtarix.AdminDialogs;
using Galtarix.Capture;
using Galtarix.CaptureDataObjects;

namespace AdminDialogsExample
{
    internal static class Program
    {
        [STAThread]
        private static int Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: export <file.cab> <classes> [--no-kcns] [--no-users] [--help-tabs] | " +
                    "import <file.cab> [--select <classes>] [--policy Rename|Replace|Skip] [--assignments] " +
                    "[--kcns Replace|Skip] [--users] [--help-tabs] | hold <batch class> <seconds>");
                return 2;
            }
            Console.WriteLine("data file: " + CaptureData.FilePath);
            if (args[0] == "hold")
                return Hold(args[1], int.Parse(args[2]));

            IAdminDialogCom oDialogs = (IAdminDialogCom)Microsoft.VisualBasic.Interaction.CreateObject("AdminDialogs.AdminDialogCom");
            User oUser = new User(args);
            int nRC;
            if (args[0] == "export")
            {
                int[] nIDs;
                string[] strNames;
                int nCount;
                oUser.Start();
                nRC = oDialogs.ShowBatchExportDialog(new AbsAdminSession(), out nIDs, out strNames, out nCount);
                oUser.Stop();
                Console.WriteLine("ShowBatchExportDialog: " + (DialogResult)nRC + ", " + nCount + " batch class(es)");
                for (int i = 0; i < nCount; i++)
                    Console.WriteLine("  exported id " + nIDs[i] + ": " + strNames[i]);
                oUser.Start();
                oDialogs.CloseExportDialog(nRC != (int)DialogResult.OK);
                oUser.Stop();
                Console.WriteLine("CloseExportDialog(" + (nRC != (int)DialogResult.OK) + ") done; " + args[1] +
                    (System.IO.File.Exists(args[1]) ? " exists" : " does not exist"));
            }
            else
            {
                int[] nIDs;
                string[] strOldNames;
                int nCount;
                bool bUpdated;
                oUser.Start();
                nRC = oDialogs.ShowBatchImportDialog(args[1], new AbsAdminSession(), out nIDs, out strOldNames, out nCount, out bUpdated);
                oUser.Stop();
                Console.WriteLine("ShowBatchImportDialog: " + (DialogResult)nRC + ", " + nCount + " batch class(es), batch catalog updated: " + bUpdated);
                for (int i = 0; i < nCount; i++)
                    Console.WriteLine("  \"" + strOldNames[i] + "\" -> new id " + nIDs[i]);
                PrintSetup();
            }
            return nRC == (int)DialogResult.OK ? 0 : 1;
        }

        /// <summary>Another Administration with the batch class open: holds its semaphore a while.</summary>
        private static int Hold(string strBatchClass, int nSeconds)
        {
            foreach (AbsBatchDef oDef in new AbsAdminSession().GetBatchDefColl(2, AbsCollType.ABS_COLL_ALL))
            {
                if (oDef.Name != strBatchClass)
                    continue;
                using (BatchClassSemaphore oSemaphore = new BatchClassSemaphore())
                {
                    oSemaphore.Seize(oDef.BatchDefID);
                    Console.WriteLine("holding batch class " + oDef.BatchDefID + " (" + strBatchClass + ") for " + nSeconds + " s");
                    Thread.Sleep(nSeconds * 1000);
                }
                return 0;
            }
            Console.Error.WriteLine("no batch class " + strBatchClass);
            return 1;
        }

        private static void PrintSetup()
        {
            XmlElement oSetup = CaptureData.Setup(CaptureData.Load());
            foreach (XmlElement e in oSetup.SelectNodes("BatchClasses/BatchClass"))
                Console.WriteLine("  batch class " + e.GetAttribute("Id") + " \"" + e.GetAttribute("Name") + "\" users: " +
                    string.Join(",", e.SelectNodes("User").Cast<XmlElement>().Select(u => u.GetAttribute("Name"))));
            foreach (XmlElement e in oSetup.SelectNodes("SiteProfiles/SiteProfile|Users/User"))
                Console.WriteLine("  " + e.Name + " " + e.GetAttribute("Id") + " \"" + e.GetAttribute("Name") + "\"" +
                    (e.HasAttribute("Server") ? " server " + e.GetAttribute("Server") : ""));
        }
    }

    /// <summary>The user at the screen: a timer that works the open dialog as the arguments say and
    /// answers every message box with OK (printing it).</summary>
    internal sealed class User
    {
        private readonly string[] m_strArgs;
        private readonly System.Windows.Forms.Timer m_oTimer = new System.Windows.Forms.Timer { Interval = 250 };
        private readonly Dictionary<Form, int> m_oSeen = new Dictionary<Form, int>();
        private int m_nTicks;

        public User(string[] strArgs)
        {
            m_strArgs = strArgs;
            m_oTimer.Tick += Tick;
        }

        public void Start() { m_nTicks = 0; m_oTimer.Start(); }

        public void Stop() { m_oTimer.Stop(); }

        private string Option(string strName)
        {
            int i = Array.IndexOf(m_strArgs, strName);
            return i >= 0 && i + 1 < m_strArgs.Length ? m_strArgs[i + 1] : null;
        }

        private bool Flag(string strName)
        {
            return Array.IndexOf(m_strArgs, strName) >= 0;
        }

        private static T Find<T>(Form oForm, string strName) where T : Control
        {
            return (T)oForm.Controls.Find(strName, true)[0];
        }

        private void Tick(object sender, EventArgs e)
        {
            if (++m_nTicks > 240)   // a minute: give up, so that nothing is left waiting
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                    f.DialogResult = DialogResult.Cancel;
                return;
            }
            List<Form> oForms = Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToList();
            foreach (Form oForm in oForms)      // a message box first: it may be over the dialog
            {
                if (oForm.GetType().Name == "MessageBoxForm")
                {
                    FieldInfo oText = oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    Console.WriteLine("message box \"" + oForm.Text + "\": " + (oText != null ? oText.GetValue(oForm) : "") + "  [OK]");
                    oForm.DialogResult = DialogResult.OK;
                    return;
                }
            }
            foreach (Form oForm in oForms)
            {
                if (oForm is BatchExportForm || oForm is BatchImportForm)
                {
                    int nSeen;
                    m_oSeen.TryGetValue(oForm, out nSeen);
                    m_oSeen[oForm] = ++nSeen;
                    if (nSeen == 2)         // once it has shown itself (the import dialog unpacks then);
                        oForm.BeginInvoke((Action)(() => Work(oForm, oForm is BatchExportForm)));   // not in the tick
                    else if (nSeen > 2)
                    {
                        Console.WriteLine("the dialog is still open: [Cancel]");
                        Find<Button>(oForm, "buttonCancel").PerformClick();
                    }
                    return;
                }
            }
        }

        private void Work(Form oForm, bool bExport)
        {
            ListBox lstAvailable = Find<ListBox>(oForm, "lstAvailableBC");
            Console.WriteLine("dialog \"" + oForm.Text + "\", available: " + string.Join(", ", lstAvailable.Items.Cast<string>()));
            string strSelect = bExport ? m_strArgs[2] : Option("--select");
            foreach (string strItem in lstAvailable.Items.Cast<string>().ToList())
            {
                if (strSelect != null && !strSelect.Split(',').Contains(strItem))
                    continue;
                lstAvailable.ClearSelected();       // one at a time: Mono's list box drops the selection on Remove
                lstAvailable.SelectedItem = strItem;
                Find<Button>(oForm, "buttonAdd").PerformClick();
            }
            if (Flag("--help-tabs"))
            {
                TabControl oTabs = Find<TabControl>(oForm, bExport ? "tabExport" : "tabImport");
                for (int i = 0; i < oTabs.TabCount; i++)
                {
                    oTabs.SelectedIndex = i;
                    Find<Button>(oForm, "buttonHelp").PerformClick();
                    Console.WriteLine("help on tab \"" + oTabs.TabPages[i].Text + "\": topic " +
                        ((Galtarix.AscentCapture.UserInterface.HelpForm)oForm).ShownHelpTopic);
                }
                oTabs.SelectedIndex = 0;
            }
            if (bExport)
            {
                Find<CheckBox>(oForm, "chkExportKCNSProfiles").Checked = !Flag("--no-kcns");
                Find<CheckBox>(oForm, "chkExportUserProfiles").Checked = !Flag("--no-users");
                Find<TextBox>(oForm, "txtSaveAs").Text = System.IO.Path.GetFullPath(m_strArgs[1]);
            }
            else
            {
                string strPolicy = Option("--policy") ?? "Rename";
                Find<RadioButton>(oForm, "optBC" + strPolicy).Checked = true;
                CheckBox chkAssign = Find<CheckBox>(oForm, "chkImportBCAssignment");
                chkAssign.Checked = chkAssign.Enabled && Flag("--assignments");
                CheckBox chkKcns = Find<CheckBox>(oForm, "chkImportKCNSProfiles");
                chkKcns.Checked = chkKcns.Enabled && Option("--kcns") != null;
                if (Option("--kcns") != null)
                    Find<RadioButton>(oForm, "optKCNS" + Option("--kcns")).Checked = true;
                CheckBox chkUsers = Find<CheckBox>(oForm, "chkImportUserProfiles");
                chkUsers.Checked = chkUsers.Enabled && Flag("--users");
            }
            Console.WriteLine("selected: " + string.Join(", ", Find<ListBox>(oForm, "lstSelectedBC").Items.Cast<string>()) +
                "; pressing " + (bExport ? "Export" : "Import"));
            Find<Button>(oForm, bExport ? "buttonExport" : "buttonImport").PerformClick();
        }
    }
}
