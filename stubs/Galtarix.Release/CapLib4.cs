// Stand-in for the PDF server's capture helper library (outside code): Galtarix.CapLib4.Interop.
// clsCAPBrowse lets the user choose a folder (Windows Forms' folder dialog; it starts at Path, else at
// the current folder; EditBox has no effect there). CAP_IMAGE_FORMAT names the input image formats.
using System;
using System.Windows.Forms;

namespace Galtarix.CapLib4.Interop
{
    public enum CAP_IMAGE_FORMAT
    {
        CAP_IMAGE_TIFF = 0,
        CAP_IMAGE_JPEG = 1,
        CAP_IMAGE_PDF = 2
    }

    public class clsCAPBrowse
    {
        private class OwnerWindow : IWin32Window
        {
            public IntPtr Handle { get; set; }
        }

        public clsCAPBrowse()
        {
            Path = "";
            Title = "";
        }

        /// <summary>Window handle of the dialog's owner.</summary>
        public int Owner { get; set; }
        public bool EditBox { get; set; }
        public string Title { get; set; }
        /// <summary>The folder chosen by the last Browse; empty when it was cancelled.</summary>
        public string Path { get; set; }

        public void Browse()
        {
            using (FolderBrowserDialog dlg = new FolderBrowserDialog())
            {
                dlg.Description = Title;
                dlg.SelectedPath = string.IsNullOrEmpty(Path) ? Environment.CurrentDirectory : Path;
                DialogResult result = Owner == 0 ? dlg.ShowDialog()
                    : dlg.ShowDialog(new OwnerWindow { Handle = new IntPtr(Owner) });
                Path = result == DialogResult.OK ? dlg.SelectedPath : "";
            }
        }
    }
}
