using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using Galtarix.AbsDB;
using Galtarix.AdminDialogs;
using Galtarix.Capture;
using Galtarix.CaptureDataObjects;
using Xunit;

namespace AdminDialogs.Tests
{
    public class AdminDialogComTests
    {
        private const string Source = @"<CaptureData NextId='40'><Setup>
<Users><User Id='1' Name='admin' Admin='true'/><User Id='2' Name='scan1' Admin='false'/></Users>
<FieldTypes><FieldType Id='3' Name='Text40' Type='1' Length='40'/></FieldTypes>
<DocumentClasses><DocumentClass Id='10' Name='Invoice'><IndexFields><Field Id='11' Name='No' FieldType='Text40'/></IndexFields>
<FormTypes><FormType Id='13' Name='Invoice Form'/></FormTypes></DocumentClass></DocumentClasses>
<BatchClasses>
<BatchClass Id='20' Name='Invoices' Priority='5'><DocumentClass Name='Invoice'/><User Name='scan1'/></BatchClass>
<BatchClass Id='22' Name='Mail Room' Priority='3'><DocumentClass Name='Invoice'/></BatchClass>
<BatchClass Id='23' Name='Archive' Priority='9'/>
</BatchClasses>
<SiteProfiles><SiteProfile Id='30' Name='Branch North' Server='north.example'/></SiteProfiles>
</Setup><Batches/></CaptureData>";

        private const string Other = @"<CaptureData NextId='10'><Setup>
<Users><User Id='1' Name='admin' Admin='true'/></Users>
<SiteProfiles><SiteProfile Id='3' Name='Branch North' Server='old.example'/></SiteProfiles>
</Setup><Batches/></CaptureData>";

        /// <summary>Exports the batch classes through the dialog as Administration does; returns its result.</summary>
        private static int Export(DataFile oData, bool bUsers, out string[] strNames, out int[] nIDs, params string[] strClasses)
        {
            IAdminDialogCom oCom = (IAdminDialogCom)Microsoft.VisualBasic.Interaction.CreateObject("AdminDialogs.AdminDialogCom");
            int nCount, nRC;
            using (new Driver(f =>
            {
                Driver.Select(f, strClasses);
                Driver.Find<CheckBox>(f, "chkExportUserProfiles").Checked = bUsers;
                Driver.Find<TextBox>(f, "txtSaveAs").Text = oData.Cab;
                Driver.Find<Button>(f, "buttonExport").PerformClick();
            }))
                nRC = oCom.ShowBatchExportDialog(new AbsAdminSession(), out nIDs, out strNames, out nCount);
            oCom.CloseExportDialog(nRC != (int)DialogResult.OK);
            return nRC;
        }

        private sealed class Imported
        {
            public int RC, Count;
            public int[] IDs;
            public string[] OldNames;
            public bool Updated;
            public Driver User;
        }

        private static Imported Import(string strCab, Action<Form> fnOptions, params string[] strClasses)
        {
            IAdminDialogCom oCom = (IAdminDialogCom)Microsoft.VisualBasic.Interaction.CreateObject("AdminDialogs.AdminDialogCom");
            Imported r = new Imported();
            using (r.User = new Driver(f =>
            {
                Driver.Select(f, strClasses);
                fnOptions(f);
                Driver.Find<Button>(f, "buttonImport").PerformClick();
            }))
                r.RC = oCom.ShowBatchImportDialog(strCab, new AbsAdminSession(), out r.IDs, out r.OldNames, out r.Count, out r.Updated);
            return r;
        }

        private static XmlElement BatchClass(string strName)
        {
            return (XmlElement)CaptureData.Setup(CaptureData.Load()).SelectSingleNode("BatchClasses/BatchClass[@Name='" + strName + "']");
        }

        [Fact]
        public void Export_WritesTheChosenBatchClassesToTheCab()
        {
            using (DataFile oData = new DataFile(Source))
            {
                string[] strNames;
                int[] nIDs;
                Assert.Equal((int)DialogResult.OK, Export(oData, false, out strNames, out nIDs, "Invoices", "Mail Room"));
                Assert.Equal(new[] { "Invoices", "Mail Room" }, strNames);
                Assert.Equal(new[] { 20, 22 }, nIDs);
                string[] strFiles = DataFile.CabFiles(oData.Cab);
                Assert.Contains("Setup.xml", strFiles);
                Assert.Contains("SiteProfiles.xml", strFiles);
                Assert.DoesNotContain("UserProfiles.xml", strFiles);
                string strSetup = File.ReadAllText(Path.Combine(oData.Folder, "Local", "ImportExport", "Setup.xml"));
                Assert.Contains("Mail Room", strSetup);
                Assert.DoesNotContain("Archive", strSetup);
            }
        }

        [Fact]
        public void Export_OfABatchClassDeletedMeanwhile_AbortsAndReleasesTheOthers()
        {
            using (DataFile oData = new DataFile(Source))
            {
                IAdminDialogCom oCom = (IAdminDialogCom)Microsoft.VisualBasic.Interaction.CreateObject("AdminDialogs.AdminDialogCom");
                AbsAdminSession oSession = new AbsAdminSession();
                string[] strNames;
                int[] nIDs;
                int nCount, nRC;
                using (Driver oUser = new Driver(f =>
                {
                    Driver.Select(f, "Invoices", "Mail Room");
                    XmlNode oDeleted = CaptureData.Setup(oSession.Data).SelectSingleNode("BatchClasses/BatchClass[@Name='Mail Room']");
                    oDeleted.ParentNode.RemoveChild(oDeleted);
                    Driver.Find<Button>(f, "buttonExport").PerformClick();
                }))
                {
                    nRC = oCom.ShowBatchExportDialog(oSession, out nIDs, out strNames, out nCount);
                    Assert.Single(oUser.Messages);
                }
                oCom.CloseExportDialog(true);
                Assert.Equal((int)DialogResult.Abort, nRC);
                Assert.False(File.Exists(ClassSemaphore.LockFile("BatchClass.20")));
                Assert.False(File.Exists(ClassSemaphore.LockFile("DocumentClass.10")));
            }
        }

        [Fact]
        public void Export_WhoseTransferFails_EndsCancelled()
        {
            using (DataFile oData = new DataFile(Source))
            {
                IAdminDialogCom oCom = (IAdminDialogCom)Microsoft.VisualBasic.Interaction.CreateObject("AdminDialogs.AdminDialogCom");
                BatchExportForm oForm = null;
                string[] strNames;
                int[] nIDs;
                int nCount;
                using (Driver oUser = new Driver(f =>
                {
                    oForm = (BatchExportForm)f;
                    Driver.Select(f, "Invoices");
                    // the .cab file's folder would be the data file
                    Driver.Find<TextBox>(f, "txtSaveAs").Text = Path.Combine(oData.Folder, "CaptureData.xml", "export.cab");
                    Driver.Find<Button>(f, "buttonExport").PerformClick();
                }))
                {
                    Assert.Equal((int)DialogResult.OK, oCom.ShowBatchExportDialog(new AbsAdminSession(), out nIDs, out strNames, out nCount));
                    oForm.TransferAndClose();   // as CloseExportDialog(false) does
                    Assert.Single(oUser.Messages);
                }
                Assert.Equal(DialogResult.Cancel, oForm.DialogResult);
                Assert.False(File.Exists(ClassSemaphore.LockFile("BatchClass.20")));
                oCom.CloseExportDialog(true);
            }
        }

        [Fact]
        public void Import_IntoAnotherDataFile_AddsThemWithAssignmentsToTheUsersItBrings_ThenWarnsOfTheLicence()
        {
            using (DataFile oData = new DataFile(Source))
            {
                string[] strNames;
                int[] nIDs;
                Export(oData, true, out strNames, out nIDs, "Invoices", "Mail Room");
                oData.Use(Other, "Other.xml");
                Imported r = Import(oData.Cab, f =>
                {
                    Driver.Find<CheckBox>(f, "chkImportBCAssignment").Checked = true;
                    Driver.Find<CheckBox>(f, "chkImportUserProfiles").Checked = true;
                }, "Invoices", "Mail Room");
                Assert.Equal((int)DialogResult.OK, r.RC);
                Assert.Equal(2, r.Count);
                Assert.True(r.Updated);
                Assert.Equal(new[] { "Invoices", "Mail Room" }, r.OldNames);
                Assert.Equal(r.IDs[0].ToString(), BatchClass("Invoices").GetAttribute("Id"));
                Assert.Equal(r.IDs[1].ToString(), BatchClass("Mail Room").GetAttribute("Id"));
                Assert.Equal("scan1", ((XmlElement)BatchClass("Invoices").SelectSingleNode("User")).GetAttribute("Name"));
                Assert.Equal(new[] { AdminDialogsText("LicenseServerExceptionOnImport") }, r.User.Messages);
            }
        }

        private static string AdminDialogsText(string strName)
        {
            return new System.Resources.ResourceManager("Galtarix.AdminDialogs.AdminDialogResources", typeof(AdminDialogCom).Assembly).GetString(strName);
        }

        [Fact]
        public void Import_IntoTheSameDataFile_RenamePolicy_RenamesThem()
        {
            using (DataFile oData = new DataFile(Source))
            {
                string[] strNames;
                int[] nIDs;
                Export(oData, false, out strNames, out nIDs, "Invoices", "Mail Room");
                Imported r = Import(oData.Cab, f => Driver.Find<RadioButton>(f, "optBCRename").Checked = true, "Invoices", "Mail Room");
                Assert.Equal((int)DialogResult.OK, r.RC);
                Assert.Equal("20", BatchClass("Invoices").GetAttribute("Id"));
                Assert.Equal(r.IDs[0].ToString(), BatchClass("Invoices (1)").GetAttribute("Id"));
                Assert.Equal(r.IDs[1].ToString(), BatchClass("Mail Room (1)").GetAttribute("Id"));
            }
        }

        [Fact]
        public void Import_SkipPolicy_LeavesTheExistingOnesAndGivesNoNewIds()
        {
            using (DataFile oData = new DataFile(Source))
            {
                string[] strNames;
                int[] nIDs;
                Export(oData, false, out strNames, out nIDs, "Invoices");
                Imported r = Import(oData.Cab, f => Driver.Find<RadioButton>(f, "optBCSkip").Checked = true, "Invoices");
                Assert.Equal((int)DialogResult.OK, r.RC);
                Assert.Equal(new[] { 0 }, r.IDs);
                Assert.Equal(3, CaptureData.Setup(CaptureData.Load()).SelectNodes("BatchClasses/BatchClass").Count);
            }
        }

        [Fact]
        public void Import_Replace_OfABatchClassHeldByAnotherProcess_WarnsAndImportsNothing()
        {
            using (DataFile oData = new DataFile(Source))
            using (Process oOther = Process.Start(new ProcessStartInfo("sleep", "60") { UseShellExecute = false }))
            {
                string[] strNames;
                int[] nIDs;
                Export(oData, false, out strNames, out nIDs, "Invoices");
                XmlDocument oDoc = CaptureData.Load();
                ((XmlElement)oDoc.SelectSingleNode("//BatchClass[@Name='Invoices']")).SetAttribute("Priority", "1");
                CaptureData.Save(oDoc);
                string strLock = ClassSemaphore.LockFile("BatchClass.20");
                Directory.CreateDirectory(Path.GetDirectoryName(strLock));
                File.WriteAllText(strLock, oOther.Id.ToString());
                try
                {
                    Imported r = Import(oData.Cab, f => Driver.Find<RadioButton>(f, "optBCReplace").Checked = true, "Invoices");
                    Assert.Equal(new[] { AdminDialogsText("BatchClassLocked") }, r.User.Messages);
                    Assert.Equal((int)DialogResult.Cancel, r.RC);
                    Assert.False(r.Updated);
                    Assert.Equal(oOther.Id.ToString(), File.ReadAllText(strLock));
                    Assert.Equal("1", BatchClass("Invoices").GetAttribute("Priority"));
                }
                finally
                {
                    oOther.Kill();
                }
            }
        }

        [Fact]
        public void Export_WhileAnotherProcessHoldsTheAdminSemaphore_AbortsWithoutAFile()
        {
            using (DataFile oData = new DataFile(Source))
            using (Process oOther = Process.Start(new ProcessStartInfo("sleep", "60") { UseShellExecute = false }))
            {
                string strLock = ClassSemaphore.LockFile("Admin");
                Directory.CreateDirectory(Path.GetDirectoryName(strLock));
                File.WriteAllText(strLock, oOther.Id.ToString());
                try
                {
                    string[] strNames;
                    int[] nIDs;
                    Assert.Equal((int)DialogResult.Abort, Export(oData, false, out strNames, out nIDs, "Invoices"));
                    Assert.False(File.Exists(oData.Cab));
                }
                finally
                {
                    oOther.Kill();
                }
            }
        }

        [Fact]
        public void Import_ProfilesReplacePolicy_ReplacesTheSameNamedProfile()
        {
            using (DataFile oData = new DataFile(Source))
            {
                string[] strNames;
                int[] nIDs;
                Export(oData, false, out strNames, out nIDs);
                oData.Use(Other, "Other.xml");
                Imported r = Import(oData.Cab, f =>
                {
                    Driver.Find<CheckBox>(f, "chkImportKCNSProfiles").Checked = true;
                    Driver.Find<RadioButton>(f, "optKCNSReplace").Checked = true;
                });
                Assert.Equal((int)DialogResult.OK, r.RC);
                XmlElement oProfile = (XmlElement)CaptureData.Setup(CaptureData.Load()).SelectSingleNode("SiteProfiles/SiteProfile");
                Assert.Equal("north.example", oProfile.GetAttribute("Server"));
                Assert.Equal("3", oProfile.GetAttribute("Id"));
            }
        }

        [Fact]
        public void Import_OfACabWithNothingToImport_AsksToChooseOne()
        {
            using (DataFile oData = new DataFile(Source))
            {
                string strCab = Path.Combine(oData.Folder, "empty.cab");
                File.WriteAllText(Path.Combine(oData.Folder, "readme.txt"), "nothing");
                Process.Start(new ProcessStartInfo("gcab", "-c empty.cab readme.txt") { WorkingDirectory = oData.Folder, UseShellExecute = false }).WaitForExit();
                Imported r = Import(strCab, f => { });
                Assert.Equal(string.Format(AdminDialogsText("NoBatchClasses"), Environment.NewLine), r.User.Messages[0]);
                Assert.Equal(0, r.Count);
            }
        }

        [Fact]
        public void Help_OnEachTabOfTheExportDialog_StartsTheViewerOnThatTabsTopic()
        {
            using (DataFile oData = new DataFile(Source))
            {
                // The help viewer that Mono starts writes down what it was started on.
                string strViewer = Path.Combine(oData.Folder, "viewer.sh"), strLog = Path.Combine(oData.Folder, "viewer.log");
                File.WriteAllText(strViewer, "#!/bin/sh\necho \"$@\" >> '" + strLog + "'\n");
                Process.Start("chmod", "+x " + strViewer).WaitForExit();
                Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", strViewer);
                BatchExportForm oForm = new BatchExportForm();
                oForm.InitDialog(new AbsAdminSession());
                TabControl oTabs = Driver.Find<TabControl>(oForm, "tabExport");
                for (int i = 0; i < oTabs.TabCount; i++)
                {
                    oTabs.SelectedIndex = i;
                    typeof(BatchExportForm).GetMethod("ShowHelp", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(oForm, null);
                    for (int n = 0; n < 50 && (!File.Exists(strLog) || File.ReadAllLines(strLog).Length <= i); n++)
                        System.Threading.Thread.Sleep(100);
                }
                string strFile = Path.Combine(oData.Folder, "Server", "Help", "Capture.chm");
                Assert.Equal(new[] { 158471, 158472, 158476 }.Select(n => strFile + "::/" + n), File.ReadAllLines(strLog));
                oForm.Dispose();
            }
        }
    }
}
