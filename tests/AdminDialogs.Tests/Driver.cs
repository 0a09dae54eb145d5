using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Galtarix.Capture;

namespace AdminDialogs.Tests
{
    /// <summary>The user at the screen: works each dialog once it has shown itself, answers message
    /// boxes with OK (keeping their texts), presses Cancel on a dialog left open, and gives up after
    /// 30 s so that no test is left waiting.</summary>
    internal sealed class Driver : IDisposable
    {
        public readonly List<string> Messages = new List<string>();
        private readonly Timer m_oTimer = new Timer { Interval = 200 };
        private readonly Action<Form> m_fnWork;
        private readonly Dictionary<Form, int> m_oSeen = new Dictionary<Form, int>();
        private int m_nTicks;

        public Driver(Action<Form> fnWork)
        {
            m_fnWork = fnWork;
            m_oTimer.Tick += Tick;
            m_oTimer.Start();
        }

        public static T Find<T>(Form oForm, string strName) where T : Control
        {
            return (T)oForm.Controls.Find(strName, true)[0];
        }

        /// <summary>Moves the named batch classes to the selected list.</summary>
        public static void Select(Form oForm, params string[] strNames)
        {
            ListBox lst = Find<ListBox>(oForm, "lstAvailableBC");
            foreach (string strName in strNames)
            {
                lst.ClearSelected();        // one at a time: Mono's list box drops the selection on Remove
                lst.SelectedItem = strName;
                Find<Button>(oForm, "buttonAdd").PerformClick();
            }
        }

        private void Tick(object sender, EventArgs e)
        {
            List<Form> oForms = Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToList();
            if (++m_nTicks > 150)
            {
                oForms.ForEach(f => f.DialogResult = DialogResult.Cancel);
                return;
            }
            foreach (Form oForm in oForms)
            {
                if (oForm.GetType().Name == "MessageBoxForm")
                {
                    FieldInfo oText = oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    Messages.Add(oText != null ? (string)oText.GetValue(oForm) : oForm.Text);
                    oForm.DialogResult = DialogResult.OK;
                    return;
                }
            }
            foreach (Form oForm in oForms)
            {
                int nSeen;
                m_oSeen.TryGetValue(oForm, out nSeen);
                m_oSeen[oForm] = ++nSeen;
                if (nSeen == 2)     // after the tick, so that the timer can answer the message boxes it brings
                    oForm.BeginInvoke((Action)(() => m_fnWork(oForm)));
                else if (nSeen > 2)
                    Find<Button>(oForm, "buttonCancel").PerformClick();
            }
        }

        public void Dispose()
        {
            m_oTimer.Stop();
            m_oTimer.Dispose();
        }
    }

    /// <summary>A capture data file of the test's own, with the server and local folders beside it.</summary>
    public sealed class DataFile : IDisposable
    {
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "admindlg-" + Guid.NewGuid().ToString("N"));
        private readonly string m_strOld = Environment.GetEnvironmentVariable(CaptureData.PathVariable);

        public DataFile(string strXml)
        {
            Directory.CreateDirectory(Folder);
            Use(strXml, "CaptureData.xml");
        }

        /// <summary>Writes a data file in the folder and makes it the one in use.</summary>
        public void Use(string strXml, string strName)
        {
            string strPath = Path.Combine(Folder, strName);
            File.WriteAllText(strPath, strXml);
            Environment.SetEnvironmentVariable(CaptureData.PathVariable, strPath);
        }

        public string Cab
        {
            get { return Path.Combine(Folder, "out", "export.cab"); }
        }

        public static string[] CabFiles(string strCab)
        {
            ProcessStartInfo oInfo = new ProcessStartInfo("gcab", "-t \"" + strCab + "\"") { UseShellExecute = false, RedirectStandardOutput = true };
            using (Process p = Process.Start(oInfo))
            {
                string strOut = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return strOut.Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
            }
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable(CaptureData.PathVariable, m_strOld);
            try { Directory.Delete(Folder, true); } catch (IOException) { }
        }
    }
}
