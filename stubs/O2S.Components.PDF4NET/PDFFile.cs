// Stand-in for O2S.Components.PDF4NET.PDFFile: merge, split and page extraction of existing PDF files, with PDFsharp.
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace O2S.Components.PDF4NET.PDFFile
{
	public class PDFImportedPage : PDFPage
	{
		internal PDFImportedPage(string file, PdfPage source, int index)
		{
			Width = (float)source.Width.Point;
			Height = (float)source.Height.Point;
			Canvas.Ops.Add(g => { XPdfForm f = XPdfForm.FromFile(file); f.PageIndex = index; g.DrawImage(f, 0, 0); });
		}
	}

	public class PDFFile
	{
		string file;
		PdfDocument doc;

		public static PDFFile FromFile(string file)
		{
			return new PDFFile { file = file, doc = PdfReader.Open(file, PdfDocumentOpenMode.Import) };
		}

		public static void MergeFiles(string destFile, string[] srcFiles)
		{
			PdfDocument dest = new PdfDocument();
			dest.Options.NoCompression = true;
			dest.Options.CompressContentStreams = false;
			foreach (string src in srcFiles)
				foreach (PdfPage page in PdfReader.Open(src, PdfDocumentOpenMode.Import).Pages)
					dest.AddPage(page);
			dest.Save(destFile);
		}

		// Each page goes to a file of its own: name_1.pdf, name_2.pdf, ... beside destFile.
		public static void SplitFile(string srcFile, string destFile)
		{
			PdfDocument src = PdfReader.Open(srcFile, PdfDocumentOpenMode.Import);
			for (int i = 0; i < src.PageCount; i++)
			{
				PdfDocument dest = new PdfDocument();
				dest.Options.NoCompression = true;
				dest.Options.CompressContentStreams = false;
				dest.AddPage(src.Pages[i]);
				dest.Save(Path.ChangeExtension(destFile, null) + "_" + (i + 1) + ".pdf");
			}
		}

		public int PagesCount { get { return doc.PageCount; } }
		public PDFImportedPage ExtractPage(int index) { return new PDFImportedPage(file, doc.Pages[index], index); }
		public byte[] ExtractPageContent(int index) { return doc.Pages[index].Contents.CreateSingleContent().Stream.UnfilteredValue; }
		public void Close() { doc.Close(); }
	}
}
