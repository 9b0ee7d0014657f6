// Stand-in for O2S.Components.PDF4NET graphics: fonts, colours, canvas, text boxes and images, drawn with PDFsharp.
using System;
using System.Collections.Generic;
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using O2S.Components.PDF4NET.Graphics.Shapes;

namespace O2S.Components.PDF4NET.Graphics
{
	public enum FontFace { Helvetica, TimesNewRoman }

	public class PDFColor
	{
		internal XColor X;
		public PDFColor() { X = XColors.Black; }
		public PDFColor(int r, int g, int b) { X = XColor.FromArgb(r, g, b); }
		public PDFColor(System.Drawing.Color c) { X = XColor.FromArgb(c.ToArgb()); }
	}

	public class PDFBrush
	{
		internal XSolidBrush X;
		public PDFBrush(PDFColor color) { X = new XSolidBrush(color.X); }
	}

	public class PDFPen
	{
		/// <summary>
		/// Colour and width are dropped in this stub, while the library's pen keeps them for
		/// stroking lines and outlines.
		/// </summary>
		public PDFPen(PDFColor color, float width) { }
	}

	public class PDFFont
	{
		/// <summary>
		/// Helvetica and Times are drawn here with DejaVu faces read from the machine and embedded
		/// in the file, unlike the library, which names the standard PDF fonts without embedding
		/// them.
		/// </summary>
		static PDFFont() { GlobalFontSettings.FontResolver = new DejaVuResolver(); }
		string name;
		public float Size;
		public bool Bold, Italic;
		public PDFFont(FontFace face, float size) : this(face == FontFace.Helvetica ? "Helvetica" : "Times New Roman", size) { }
		protected PDFFont(string name, float size) { this.name = name; Size = size; }
		internal XFont X { get { return new XFont(name, Size, (Bold ? XFontStyleEx.Bold : 0) | (Italic ? XFontStyleEx.Italic : 0)); } }
	}

	// Fonts from the machine: Debian's fonts-dejavu-core, serif and mono faces by name, sans for the rest.
	class DejaVuResolver : IFontResolver
	{
		public FontResolverInfo ResolveTypeface(string family, bool bold, bool italic)
		{
			string f = family.Contains("Mono") || family.Contains("Courier") ? "SansMono" : family.Contains("Serif") || family.Contains("Times") ? "Serif" : "Sans";
			string s = (bold ? "Bold" : "") + (italic ? (f == "Serif" ? "Italic" : "Oblique") : "");
			return new FontResolverInfo("/usr/share/fonts/truetype/dejavu/DejaVu" + f + (s == "" ? "" : "-" + s) + ".ttf");
		}
		public byte[] GetFont(string face) { return File.ReadAllBytes(face); }
	}

	public class PDFCanvas
	{
		internal List<Action<XGraphics>> Ops = new List<Action<XGraphics>>();
		PDFPage page;
		internal PDFCanvas(PDFPage page) { this.page = page; }

		/// <summary>
		/// The quality argument is ignored here; the library uses it when it compresses the
		/// picture.
		/// </summary>
		public void DrawImage(System.Drawing.Image image, float x, float y, float width, float height, float angle, KeepAspectRatio keep, long quality)
		{
			Add(new PDFImage(image, x, y, width, height, angle) { KeepAspectRatio = keep });
		}
		public void DrawImage(string file, float x, float y, float width, float height, float angle, KeepAspectRatio keep)
		{
			Add(new PDFImage(file, x, y, width, height, angle) { KeepAspectRatio = keep });
		}
		public void DrawText(string text, PDFFont font, PDFPen pen, PDFBrush brush, float x, float y, float angle, TextAlign align)
		{
			float u = page.Unit;
			Ops.Add(g => Text(g, text, font, brush, x * u, y * u, angle, align));
		}
		public void DrawHTMLTextBox(string text, PDFFont font, PDFPen pen, PDFBrush brush, float x, float y, float width, float height, PDFTextFormatOptions options, int start)
		{
			Add(new PDFHTMLTextBox(text, font, pen, brush, x, y, width, height, options, start));
		}
		public void Add(PDFShape shape)
		{
			float u = page.Unit;
			Ops.Add(g => shape.Draw(g, u));
		}

		// (x, y) is the anchor: the align flags say which side or middle of the text sits on it.
		internal static void Text(XGraphics g, string text, PDFFont font, PDFBrush brush, double x, double y, double angle, TextAlign align)
		{
			XStringFormat f = new XStringFormat();
			f.Alignment = (align & TextAlign.Center) != 0 ? XStringAlignment.Center : (align & TextAlign.Right) != 0 ? XStringAlignment.Far : XStringAlignment.Near;
			f.LineAlignment = (align & TextAlign.Middle) != 0 ? XLineAlignment.Center : (align & TextAlign.Bottom) != 0 ? XLineAlignment.Far : XLineAlignment.Near;
			XGraphicsState state = g.Save();
			g.RotateAtTransform(angle, new XPoint(x, y));
			g.DrawString(text, font.X, brush.X, x, y, f);
			g.Restore(state);
		}
	}
}

namespace O2S.Components.PDF4NET.Graphics.Fonts
{
	public class TrueTypeFont : PDFFont
	{
		/// <summary>
		/// The embed and subset flags are ignored here, while the library leaves the font out of
		/// the file when embed is false and embeds only the used glyphs when subset is true.
		/// </summary>
		public TrueTypeFont(System.Drawing.Font font, bool embed, bool subset) : base(font.Name, font.SizeInPoints)
		{
			Bold = font.Bold;
			Italic = font.Italic;
		}
	}
}

namespace O2S.Components.PDF4NET.Graphics.Shapes
{
	[Flags]
	public enum TextAlign { Left = 1, Center = 2, Right = 4, Justify = 8, Top = 16, Middle = 32, Bottom = 64, MiddleCenter = Middle | Center, TopJustify = Top | Justify, RightTop = Right | Top, LeftBottom = Left | Bottom }
	public enum ClipText { ClipDirty, ClipByWord }
	public enum KeepAspectRatio { None, Width, Height, Both, AspectMatch, AdjustBoth }

	/// <summary>
	/// Only LineSpacing is read in this stub, so text boxes are always left aligned and wrapped by
	/// word, whereas the library applies Align and ClipText.
	/// </summary>
	public class PDFTextFormatOptions
	{
		public TextAlign Align;
		public ClipText ClipText;
		public float LineSpacing;
	}

	public abstract class PDFShape
	{
		internal abstract void Draw(XGraphics g, float unit);
	}

	public class PDFImage : PDFShape
	{
		System.Drawing.Image image;
		float left, width, angle;
		public float Top, Height;
		public KeepAspectRatio KeepAspectRatio;
		public PDFImage(string file, float x, float y, float width, float height, float angle) : this(System.Drawing.Image.FromFile(file), x, y, width, height, angle) { }
		internal PDFImage(System.Drawing.Image image, float x, float y, float width, float height, float angle)
		{
			this.image = image; left = x; Top = y; this.width = width; Height = height; this.angle = angle;
		}

		// A zero width or height is worked out from the other side and the picture's aspect ratio.
		internal override void Draw(XGraphics g, float u)
		{
			double w = width * u, h = Height * u, r = (double)image.Height / image.Width;
			if (KeepAspectRatio == KeepAspectRatio.Width) h = w * r;
			else if (KeepAspectRatio == KeepAspectRatio.Height) w = h / r;
			else if (KeepAspectRatio != KeepAspectRatio.None) { if (w > 0 && (h <= 0 || w * r <= h)) h = w * r; else w = h / r; }
			MemoryStream png = new MemoryStream();
			image.Save(png, System.Drawing.Imaging.ImageFormat.Png);
			png.Position = 0;
			XGraphicsState state = g.Save();
			g.RotateAtTransform(angle, new XPoint(left * u, Top * u));
			g.DrawImage(XImage.FromStream(png), left * u, Top * u, w, h);
			g.Restore(state);
		}
	}

	// Text with <br/> line breaks, wrapped by word into a box; start is the offset in the text to begin at.
	public class PDFHTMLTextBox : PDFShape
	{
		static XGraphics measure = XGraphics.CreateMeasureContext(new XSize(612, 792), XGraphicsUnit.Point, XPageDirection.Downwards);
		string text; PDFFont font; PDFBrush brush; float x, y, width, height; PDFTextFormatOptions options; int start;

		public PDFHTMLTextBox(string text, PDFFont font, PDFPen pen, PDFBrush brush, float x, float y, float width, float height, PDFTextFormatOptions options, int start)
		{
			this.text = text; this.font = font; this.brush = brush; this.x = x; this.y = y; this.width = width; this.height = height; this.options = options; this.start = start;
		}

		public float RequiredHeight { get { int used; return (float)(Lines(text, font.X, width, height, options.LineSpacing, start, out used).Count * (font.X.GetHeight() + options.LineSpacing)); } }

		public static int FitText(string text, PDFFont font, float width, float height, float lineSpacing, int start)
		{
			int used;
			Lines(text, font.X, width, height, lineSpacing, start, out used);
			return used - start;
		}

		internal override void Draw(XGraphics g, float u)
		{
			XFont f = font.X;
			int used;
			List<string> lines = Lines(text, f, width * u, height * u, options.LineSpacing, start, out used);
			for (int i = 0; i < lines.Count; i++)
				g.DrawString(lines[i], f, brush.X, x * u, y * u + i * (f.GetHeight() + options.LineSpacing), XStringFormats.TopLeft);
		}

		// The lines that fit from start on; used is the offset just past the text they take.
		static List<string> Lines(string text, XFont f, double width, double height, double spacing, int start, out int used)
		{
			List<string> lines = new List<string>();
			int max = (int)(height / (f.GetHeight() + spacing)), p = start, n = text.Length;
			string line = "";
			used = start;
			while (p < n && lines.Count < max)
			{
				int br = text[p] == '\n' ? 1 : string.CompareOrdinal(text, p, "<br/>", 0, 5) == 0 ? 5 : 0;
				if (br > 0) { lines.Add(line); line = ""; used = p += br; continue; }
				int q = p, e;
				while (q < n && text[q] != '\n' && char.IsWhiteSpace(text[q])) q++;
				for (e = q; e < n && !char.IsWhiteSpace(text[e]) && string.CompareOrdinal(text, e, "<br/>", 0, 5) != 0; e++) ;
				string next = line == "" ? text.Substring(q, e - q) : line + " " + text.Substring(q, e - q);
				if (line != "" && measure.MeasureString(next, f).Width > width) { lines.Add(line); line = ""; used = p; continue; }
				line = next;
				p = e;
			}
			if (p >= n && (line == "" || lines.Count < max))
			{
				if (line != "") lines.Add(line);
				used = n;
			}
			return lines;
		}
	}
}
