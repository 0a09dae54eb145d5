// Stand-in for the ActiveX barcode control (outside code, Windows only): AxBarcodLib.AxBarcod, which
// shows its Caption as a Code 128 barcode and prints it at a place given in its printer scale
// mode. The symbol is encoded by the NuGet package ZXing.Net; the bars are drawn here.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using ZXing;
using ZXing.Common;
using ZXing.OneD;

namespace AxBarcodLib
{
    public class AxBarcod : Control, ISupportInitialize
    {
        private string m_strCaption = "";

        /// <summary>The saved state of the ActiveX control; the stand-in keeps none.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }

        /// <summary>The text encoded.</summary>
        public string Caption
        {
            get { return m_strCaption; }
            set { m_strCaption = value ?? ""; Invalidate(); }
        }

        /// <summary>The unit of PrintBarcode's place, as VB's ScaleMode: 1 twips, 2 points, 3 pixels, 5 inches, 6 mm, 7 cm.</summary>
        public int PrinterScaleMode { get; set; }

        public AxBarcod()
        {
            PrinterScaleMode = 1;
            BackColor = Color.White;
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public void BeginInit() { }

        public void EndInit() { }

        /// <summary>The modules (true: bar) of Caption as Code 128, quiet zones included; empty for no caption.</summary>
        private bool[] Modules()
        {
            if (m_strCaption.Length == 0)
                return new bool[0];
            BitMatrix oMatrix = new Code128Writer().encode(m_strCaption, BarcodeFormat.CODE_128, 0, 1);
            bool[] bModules = new bool[oMatrix.Width];
            for (int x = 0; x < oMatrix.Width; x++)
                bModules[x] = oMatrix[x, 0];
            return bModules;
        }

        /// <summary>Prints the barcode with its caption under it into that box, given in PrinterScaleMode units.</summary>
        public void PrintBarcode(Graphics oGraphics, float fLeft, float fTop, float fWidth, float fHeight)
        {
            float fScale = UnitsPerInch(oGraphics) / ScaleUnitsPerInch(oGraphics);
            Draw(oGraphics, new RectangleF(fLeft * fScale, fTop * fScale, fWidth * fScale, fHeight * fScale));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Draw(e.Graphics, ClientRectangle);
        }

        private void Draw(Graphics oGraphics, RectangleF oBox)
        {
            bool[] bModules = Modules();
            if (bModules.Length == 0)
                return;
            SizeF oText = oGraphics.MeasureString(m_strCaption, Font);
            float fBarHeight = Math.Max(oBox.Height - oText.Height, oBox.Height / 2);
            float fModule = oBox.Width / bModules.Length;
            for (int x = 0; x < bModules.Length; x++)
            {
                int nRun = 0;
                while (x + nRun < bModules.Length && bModules[x + nRun])
                    nRun++;
                if (nRun > 0)
                    oGraphics.FillRectangle(Brushes.Black, oBox.Left + x * fModule, oBox.Top, nRun * fModule, fBarHeight);
                x += nRun;
            }
            oGraphics.DrawString(m_strCaption, Font, Brushes.Black,
                oBox.Left + (oBox.Width - oText.Width) / 2, oBox.Top + fBarHeight);
        }

        /// <summary>The graphics' world units in an inch (its page unit and the scale of its world transform).</summary>
        private static float UnitsPerInch(Graphics oGraphics)
        {
            float[] fMatrix = oGraphics.Transform.Elements;
            float fWorldScale = (float)Math.Sqrt(fMatrix[0] * fMatrix[0] + fMatrix[1] * fMatrix[1]);
            float fUnits;
            switch (oGraphics.PageUnit)
            {
                case GraphicsUnit.Inch: fUnits = 1; break;
                case GraphicsUnit.Point: fUnits = 72; break;
                case GraphicsUnit.Millimeter: fUnits = 25.4f; break;
                case GraphicsUnit.Document: fUnits = 300; break;
                case GraphicsUnit.Pixel: fUnits = oGraphics.DpiX; break;
                default: fUnits = 100; break;
            }
            return fUnits / oGraphics.PageScale / fWorldScale;
        }

        /// <summary>PrinterScaleMode units in an inch.</summary>
        private float ScaleUnitsPerInch(Graphics oGraphics)
        {
            switch (PrinterScaleMode)
            {
                case 1: return 1440;
                case 2: return 72;
                case 3: return oGraphics.DpiX;
                case 5: return 1;
                case 6: return 25.4f;
                case 7: return 2.54f;
                default: throw new ArgumentException("Unsupported printer scale mode " + PrinterScaleMode + ".");
            }
        }
    }
}
