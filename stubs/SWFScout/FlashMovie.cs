// Stand-in for SWFScout: writes an uncompressed SWF movie (shapes, JPEG fills, device-font text, fades, MP3 sounds).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;

namespace SWFScout
{
	public enum SWFSystemCoord { CoordOriginAtUperLeft }

	public class FlashMovieClass : FlashMovie { }

	public class FlashMovie
	{
		class Sound { public int Id, StartFrame = -1; public bool AutoLoop; public float Duration; }
		class Fade { public int Depth, Start, Frames; }

		Out tags = new Out();
		Rectangle frame;
		byte version;
		int fps, frames, nextId = 1, maxDepth, lastDepth;
		int shapeId, shapeImage = -1;
		Rectangle shape;
		Color shapeColor = Color.White;
		Dictionary<int, Size> images = new Dictionary<int, Size>();
		Dictionary<int, int> fontSizes = new Dictionary<int, int>();
		List<Sound> sounds = new List<Sound>();
		Sound sound;
		List<Fade> fades = new List<Fade>();

		/// <summary>
		/// The user and key are ignored here, while the library checks them as its licence.
		/// </summary>
		public void InitLibrary(string user, string key) { }

		public void BeginMovie(int x, int y, int width, int height, SWFSystemCoord coord, int rate, byte swfVersion)
		{
			frame = new Rectangle(x, y, width, height);
			fps = rate;
			version = swfVersion;
			Tag(9, new Out().UI8(255).UI8(255).UI8(255));
		}

		public int AddFont(string name, int size, bool bold, bool italic, bool underline, bool strikeout, int charset)
		{
			int id = nextId++;
			byte[] n = Encoding.UTF8.GetBytes(name);
			Tag(48, new Out().UI16(id).UI8(4 | (italic ? 2 : 0) | (bold ? 1 : 0)).UI8(1).UI8(n.Length).Bytes(n).UI16(0).UI16(2));
			fontSizes[id] = size;
			return id;
		}

		public int AddText(string text, int r, int g, int b, int a, int font, int x1, int y1, int x2, int y2)
		{
			int id = nextId++;
			Tag(37, new Out().UI16(id).Rect(x1 * 20, x2 * 20, y1 * 20, y2 * 20).UI8(0x8D).UI8(0x10).UI16(font).UI16(fontSizes[font] * 20)
				.UI8(r).UI8(g).UI8(b).UI8(a).UI8(0).Bytes(Encoding.UTF8.GetBytes(text)).UI8(0));
			return id;
		}

		public void PlaceText(int id, int depth) { Place(id, depth); }

		/// <summary>
		/// Only one shape can be pending here: a second AddShape before PlaceShape drops the first
		/// one's rectangle and fill, unlike the library, where each shape id keeps its own.
		/// </summary>
		public int AddShape()
		{
			shapeId = nextId++;
			shapeImage = -1;
			return shapeId;
		}

		public void SHAPE_Rectangle(int x1, int y1, int x2, int y2) { shape = Rectangle.FromLTRB(x1, y1, x2, y2); }

		public void SHAPE_SetSolidColor(int r, int g, int b, bool useAlpha, int a)
		{
			shapeColor = Color.FromArgb(useAlpha ? a : 255, r, g, b);
			shapeImage = -1;
		}

		public void SHAPE_SetImageFill(int image, int mode) { shapeImage = image; }

		// The shape is written when placed, once its rectangle and fill are set.
		public void PlaceShape(int id, int depth)
		{
			if (id == shapeId)
			{
				int x = shape.X * 20, y = shape.Y * 20, w = shape.Width * 20, h = shape.Height * 20;
				Out o = new Out().UI16(id).Rect(x, x + w, y, y + h).UI8(1);
				if (shapeImage < 0)
					o.UI8(0).UI8(shapeColor.R).UI8(shapeColor.G).UI8(shapeColor.B).UI8(shapeColor.A);
				else
				{
					Size s = images[shapeImage];
					int sx = (int)(65536.0 * w / s.Width), sy = (int)(65536.0 * h / s.Height), n = Out.NBits(sx, sy), t = Out.NBits(x, y);
					o.UI8(0x41).UI16(shapeImage).U(1, 1).U(n, 5).U(sx, n).U(sy, n).U(0, 1).U(t, 5).U(x, t).U(y, t).Align();
				}
				int m = Out.NBits(x, y, w, h);
				o.UI8(0).U(1, 4).U(0, 4).U(5, 6).U(m, 5).U(x, m).U(y, m).U(1, 1);
				foreach (int[] e in new int[][] { new[] { w, 0 }, new[] { 0, h }, new[] { -w, 0 }, new[] { 0, -h } })
					o.U(3, 2).U(m - 2, 4).U(0, 1).U(e[0] == 0 ? 1 : 0, 1).U(e[0] + e[1], m);
				Tag(32, o.U(0, 6).Align());
				shapeId = 0;
			}
			Place(id, depth);
		}

		public int AddImageFromFilename(string file)
		{
			int id = nextId++;
			byte[] data = File.ReadAllBytes(file);
			using (Bitmap bmp = new Bitmap(new MemoryStream(data)))
			{
				images[id] = bmp.Size;
				if (data[0] != 0xFF || data[1] != 0xD8)
				{
					MemoryStream jpg = new MemoryStream();
					bmp.Save(jpg, ImageFormat.Jpeg);
					data = jpg.ToArray();
				}
			}
			Tag(21, new Out().UI16(id).Bytes(data));
			return id;
		}

		// Reads the MP3 frame headers for the rate, channels and sample count, after any ID3v2 tag.
		public int AddSoundFromFileName(string file)
		{
			byte[] d = File.ReadAllBytes(file);
			int p = d.Length > 10 && d[0] == 'I' && d[1] == 'D' && d[2] == '3' ? 10 + (d[6] << 21 | d[7] << 14 | d[8] << 7 | d[9]) : 0;
			int start = -1, rate = 0, samples = 0, stereo = 0;
			int[] l1 = { 0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320 }, l2 = { 0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160 };
			while (p + 4 <= d.Length && d[p] == 0xFF && (d[p + 1] & 0xE6) == 0xE2)
			{
				int ver = (d[p + 1] >> 3) & 3, br = d[p + 2] >> 4, sr = (d[p + 2] >> 2) & 3;
				if (br == 0 || br == 15 || sr == 3 || ver == 1) break;
				rate = new[] { 44100, 48000, 32000 }[sr] >> (ver == 3 ? 0 : ver == 2 ? 1 : 2);
				int spf = ver == 3 ? 1152 : 576;
				if (start < 0) { start = p; stereo = (d[p + 3] >> 6) == 3 ? 0 : 1; }
				samples += spf;
				p += spf / 8 * (ver == 3 ? l1[br] : l2[br]) * 1000 / rate + ((d[p + 2] >> 1) & 1);
			}
			if (start < 0) throw new InvalidDataException(file + " holds no MP3 frames");
			sound = new Sound { Id = nextId++, Duration = (float)samples / rate };
			sounds.Add(sound);
			int code = rate > 30000 ? 3 : rate > 15000 ? 2 : 1;
			Tag(14, new Out().UI16(sound.Id).U(2, 4).U(code, 2).U(1, 1).U(stereo, 1).UI32(samples).UI16(0).Bytes(d, start, Math.Min(p, d.Length) - start));
			return sound.Id;
		}

		public int SOUND_StartFrame { set { sound.StartFrame = value; } }

		public void StartSound(int id) { sound = sounds.Find(s => s.Id == id); if (sound.StartFrame < frames) sound.StartFrame = frames; }

		public bool SOUND_AutoLoop { set { sound.AutoLoop = value; } }

		public float SOUND_Duration { get { return sound.Duration; } }

		// The depth just above every object placed so far.
		public int CurrentMaxDepth { get { return maxDepth + 1; } }

		// Fades the last placed object to transparent over the given seconds, from the next frame on.
		public void PLACE_FadeOut(float seconds)
		{
			fades.Add(new Fade { Depth = lastDepth, Start = frames, Frames = Math.Max(1, (int)Math.Round(seconds * fps)) });
		}

		public void ShowFrame(int count)
		{
			for (int i = 0; i < count; i++)
			{
				foreach (Fade f in fades)
				{
					int k = frames - f.Start;
					if (k >= 1 && k <= f.Frames)
					{
						int alpha = 256 * (f.Frames - k) / f.Frames, n = Out.NBits(256, alpha);
						Tag(26, new Out().UI8(0x09).UI16(f.Depth).U(1, 2).U(n, 4).U(256, n).U(256, n).U(256, n).U(alpha, n).Align());
					}
				}
				foreach (Sound s in sounds)
					if (s.StartFrame == frames)
						Tag(15, s.AutoLoop ? new Out().UI16(s.Id).UI8(4).UI16(65535) : new Out().UI16(s.Id).UI8(0));
				Tag(1, new Out());
				frames++;
			}
		}

		public void EndMovie() { Tag(0, new Out()); }

		public void SaveToFile(string file)
		{
			byte[] body = new Out().Rect(frame.Left * 20, frame.Right * 20, frame.Top * 20, frame.Bottom * 20).UI16(fps << 8).UI16(frames).Bytes(tags.ToArray()).ToArray();
			File.WriteAllBytes(file, new Out().Bytes(Encoding.ASCII.GetBytes("FWS")).UI8(version).UI32(8 + body.Length).Bytes(body).ToArray());
		}

		void Place(int id, int depth)
		{
			Tag(26, new Out().UI8(0x02).UI16(depth).UI16(id));
			lastDepth = depth;
			maxDepth = Math.Max(maxDepth, depth);
		}

		void Tag(int code, Out body)
		{
			byte[] b = body.ToArray();
			if (b.Length < 63) tags.UI16(code << 6 | b.Length);
			else tags.UI16(code << 6 | 63).UI32(b.Length);
			tags.Bytes(b);
		}

		// Little-endian bytes and SWF bit fields.
		class Out
		{
			MemoryStream s = new MemoryStream();
			int acc, n;

			public Out U(long v, int bits)
			{
				for (int i = bits - 1; i >= 0; i--)
				{
					acc = acc << 1 | (int)(v >> i & 1);
					if (++n == 8) { s.WriteByte((byte)acc); acc = n = 0; }
				}
				return this;
			}

			public Out Align() { return n > 0 ? U(0, 8 - n) : this; }
			public Out UI8(int v) { s.WriteByte((byte)v); return this; }
			public Out UI16(int v) { return UI8(v).UI8(v >> 8); }
			public Out UI32(int v) { return UI16(v).UI16(v >> 16); }
			public Out Bytes(byte[] b) { return Bytes(b, 0, b.Length); }
			public Out Bytes(byte[] b, int at, int count) { s.Write(b, at, count); return this; }

			public Out Rect(int xmin, int xmax, int ymin, int ymax)
			{
				int b = NBits(xmin, xmax, ymin, ymax);
				return U(b, 5).U(xmin, b).U(xmax, b).U(ymin, b).U(ymax, b).Align();
			}

			public byte[] ToArray() { Align(); return s.ToArray(); }

			public static int NBits(params int[] values)
			{
				int bits = 1;
				foreach (int v in values)
				{
					int b = 1;
					for (int a = v < 0 ? ~v : v; a > 0; a >>= 1) b++;
					bits = Math.Max(bits, b);
				}
				return bits;
			}
		}
	}
}
