// Stand-in for O2S.Components.PDF4NET: documents, pages, outlines, numbering and security, written with PDFsharp.
using System.Collections.Generic;
using System.Text;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using O2S.Components.PDF4NET.Graphics;
using O2S.Components.PDF4NET.Graphics.Shapes;
using O2S.Components.PDF4NET.Security;

namespace O2S.Components.PDF4NET
{
	public enum PageSize { A0_85X118 = (int)PdfSharp.PageSize.A0, A1_59X85 = (int)PdfSharp.PageSize.A1, A2_42X59 = (int)PdfSharp.PageSize.A2, A3_30X42 = (int)PdfSharp.PageSize.A3, A4_21X30 = (int)PdfSharp.PageSize.A4, A5_15X21 = (int)PdfSharp.PageSize.A5, B4_25X35 = (int)PdfSharp.PageSize.B4, B5_21X25 = (int)PdfSharp.PageSize.B5, Executive_7_25X10_5 = (int)PdfSharp.PageSize.Executive, Folio_8_5X13 = (int)PdfSharp.PageSize.Folio, Ledger_17X11 = (int)PdfSharp.PageSize.Ledger, Legal_8_5X14 = (int)PdfSharp.PageSize.Legal, Quarto_8X10 = (int)PdfSharp.PageSize.Quarto, TenByFourteen_Inches_10x14 = (int)PdfSharp.PageSize.Size10x14, Statement_5_5X8_5 = (int)PdfSharp.PageSize.Statement, Tabloid_11x17 = (int)PdfSharp.PageSize.Tabloid }
	public enum NumberingStyle { DecimalArabicNumerals, Numeric }
	public enum DisplayMode { UseOutlines }
	public enum OutlineDisplay { Down, FitPageToWindow }

	public class PDFInchLogicalUnit { }

	public class PDFPage
	{
		public PDFInchLogicalUnit LogicalUnit;
		public float Width = 612, Height = 792;
		public PDFCanvas Canvas;
		public PDFPage() { Canvas = new PDFCanvas(this); }
		public PageSize Size { set { XSize s = PdfSharp.PageSizeConverter.ToSize((PdfSharp.PageSize)value); Width = (float)s.Width; Height = (float)s.Height; } }
		internal float Unit { get { return LogicalUnit == null ? 1 : 72; } }
	}

	public class PDFPageTemplate
	{
		string file; int page; float x, y, w, h;
		public PDFPageTemplate(string file, int page, float x, float y, float w, float h) { this.file = file; this.page = page; this.x = x; this.y = y; this.w = w; this.h = h; }
		internal void Draw(XGraphics g) { XPdfForm f = XPdfForm.FromFile(file); f.PageIndex = page; g.DrawImage(f, x, y, w, h); }
	}

	public class PageNumberingRange { public NumberingStyle NumberingStyle; public int StartPageNumber, StartPageIndex; }
	public class PageNumber { public PDFFont Font; public PDFBrush Brush; public TextAlign Align; public float VerticalOffset; }
	public class PDFViewerPreferences { public DisplayMode DisplayMode; }

	public class PDFOutline
	{
		public PDFOutlineCollection Outlines = new PDFOutlineCollection();
		internal string Title; internal PDFColor Color; internal bool Opened; internal OutlineDisplay Display; internal PDFPage Page;
	}

	public class PDFOutlineCollection : List<PDFOutline>
	{
		/// <summary>
		/// The top argument is ignored here, so an outline opens its page with no vertical
		/// position, unlike the library, which goes to that top.
		/// </summary>
		public PDFOutline Add(string title, PDFColor color, bool opened, OutlineDisplay display, PDFPage page, float top)
		{
			PDFOutline o = new PDFOutline { Title = title, Color = color, Opened = opened, Display = display, Page = page };
			Add(o);
			return o;
		}
	}

	public class PDFDocument
	{
		public PDFSecurityManager SecurityManager;
		public PDFPageTemplate PageTemplate;
		public PageNumber PageNumber;
		public PDFViewerPreferences ViewerPreferences = new PDFViewerPreferences();
		public List<PDFPage> Pages = new List<PDFPage>();
		public PDFOutlineCollection Outlines = new PDFOutlineCollection();
		PageNumberingRange range;

		public PDFPage AddPage() { PDFPage p = new PDFPage(); Pages.Add(p); return p; }
		/// <summary>
		/// Only the last range given is kept here, while the library keeps each range added.
		/// </summary>
		public void AddNumberingRange(PageNumberingRange range) { this.range = range; }

		public void SaveToFile(string file)
		{
			PdfDocument doc = new PdfDocument();
			// PDFsharp 6.2.4 ends its deflated streams without a valid zlib trailer (readers warn), so streams go plain.
			doc.Options.NoCompression = true;
			doc.Options.CompressContentStreams = false;
			for (int i = 0; i < Pages.Count; i++)
			{
				PDFPage p = Pages[i];
				PdfPage pp = doc.AddPage();
				pp.Width = XUnit.FromPoint(p.Width);
				pp.Height = XUnit.FromPoint(p.Height);
				using (XGraphics g = XGraphics.FromPdfPage(pp))
				{
					if (PageTemplate != null) PageTemplate.Draw(g);
					foreach (System.Action<XGraphics> op in p.Canvas.Ops) op(g);
					if (PageNumber != null && range != null && i >= range.StartPageIndex)
						PDFCanvas.Text(g, (range.StartPageNumber + i - range.StartPageIndex).ToString(), PageNumber.Font, PageNumber.Brush, p.Width / 2, p.Height - PageNumber.VerticalOffset, 0, PageNumber.Align);
				}
			}
			AddOutlines(doc, doc.Outlines, Outlines);
			if (ViewerPreferences.DisplayMode == DisplayMode.UseOutlines) doc.PageMode = PdfPageMode.UseOutlines;
			PDFSecurityManager m = SecurityManager;
			// PDFsharp encrypts only with a password to check.
			if (m != null && m.UserPassword.Length + m.OwnerPassword.Length > 0)
			{
				doc.SecurityHandler.SetEncryptionToV2((int)m.KeySize);
				doc.SecuritySettings.UserPassword = Encoding.GetEncoding("iso-8859-1").GetString(m.UserPassword);
				doc.SecuritySettings.OwnerPassword = Encoding.GetEncoding("iso-8859-1").GetString(m.OwnerPassword);
				doc.SecuritySettings.PermitPrint = m.AllowPrint;
				doc.SecuritySettings.PermitFullQualityPrint = m.FullQualityPrint;
				doc.SecuritySettings.PermitModifyDocument = m.AllowModifyDocument;
				doc.SecuritySettings.PermitExtractContent = m.AllowExtractContent;
				doc.SecuritySettings.PermitAnnotations = m.AllowInteractiveEdit;
				doc.SecuritySettings.PermitFormsFill = m.AllowFormsFill;
				doc.SecuritySettings.PermitAssembleDocument = m.AllowAssembleDocument;
			}
			doc.Save(file);
		}

		void AddOutlines(PdfDocument doc, PdfOutlineCollection to, PDFOutlineCollection from)
		{
			foreach (PDFOutline o in from)
			{
				PdfOutline po = to.Add(o.Title, doc.Pages[Pages.IndexOf(o.Page)], o.Opened);
				po.TextColor = o.Color.X;
				if (o.Display == OutlineDisplay.FitPageToWindow) po.PageDestinationType = PdfPageDestinationType.Fit;
				AddOutlines(doc, po.Outlines, o.Outlines);
			}
		}
	}
}

namespace O2S.Components.PDF4NET.Security
{
	public enum EncryptionKeySize { Key128Bits = 128, Key128Bit = 128, Encryption128Bit = 128 }

	public class PDFSecurityManager
	{
		public EncryptionKeySize KeySize;
		public byte[] UserPassword, OwnerPassword;
		/// <summary>
		/// AllowAccessibilityExtractContent is never read in this stub, so it doesn't reach the
		/// file, whereas the library sets that permission.
		/// </summary>
		public bool AllowPrint, FullQualityPrint, AllowModifyDocument, AllowExtractContent, AllowInteractiveEdit, AllowFormsFill, AllowAccessibilityExtractContent, AllowAssembleDocument;
	}
}
