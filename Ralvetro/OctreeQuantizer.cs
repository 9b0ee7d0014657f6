using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace Ralvetro
{
	/// <summary>
	/// Reduces an image to at most maxColors colours in an 8 bpp indexed bitmap. Each colour is
	/// sorted into an octree down to maxColorBits levels; the deepest nodes are folded into their
	/// parents until few enough leaves are left, and each leaf's average becomes a palette entry.
	/// </summary>
	public class OctreeQuantizer
	{
		class Node
		{
			public Node[] child;
			public int r, g, b, count, index;
			public bool leaf;
		}

		int maxColors, maxColorBits, leaves;
		Node root;
		List<Node>[] levels;

		public OctreeQuantizer(int maxColors, int maxColorBits)
		{
			this.maxColors = Math.Min(maxColors, 255);
			this.maxColorBits = maxColorBits;
		}

		public Bitmap Quantize(Image source)
		{
			int w = source.Width, h = source.Height;
			Bitmap copy = new Bitmap(w, h, PixelFormat.Format32bppArgb);
			Graphics g = Graphics.FromImage(copy);
			g.DrawImage(source, 0, 0, w, h);
			g.Dispose();
			BitmapData data = copy.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
			int[] argb = new int[w * h];
			for(int y = 0; y < h; y++)
				Marshal.Copy((IntPtr)(data.Scan0.ToInt64() + (long)y * data.Stride), argb, y * w, w);
			copy.UnlockBits(data);
			copy.Dispose();

			root = new Node();
			leaves = 0;
			levels = new List<Node>[maxColorBits];
			for(int i = 0; i < maxColorBits; i++)
				levels[i] = new List<Node>();
			foreach(int c in argb)
			{
				Add(c);
				while(leaves > maxColors)
					Reduce();
			}

			// Palette entry 0 and up are the leaves; the last entry is kept transparent.
			Bitmap result = new Bitmap(w, h, PixelFormat.Format8bppIndexed);
			ColorPalette palette = result.Palette;
			int n = 0;
			Number(root, palette, ref n);
			for(int i = n; i < palette.Entries.Length; i++)
				palette.Entries[i] = Color.FromArgb(0, 0, 0, 0);
			result.Palette = palette;

			data = result.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format8bppIndexed);
			byte[] line = new byte[w];
			for(int y = 0; y < h; y++)
			{
				for(int x = 0; x < w; x++)
				{
					int c = argb[y * w + x];
					line[x] = (byte)(((c >> 24) & 0xff) < 128 ? palette.Entries.Length - 1 : Find(c));
				}
				Marshal.Copy(line, 0, (IntPtr)(data.Scan0.ToInt64() + (long)y * data.Stride), w);
			}
			result.UnlockBits(data);
			return result;
		}

		static int Branch(int c, int level)
		{
			int shift = 7 - level;
			return (((c >> (16 + shift)) & 1) << 2) | (((c >> (8 + shift)) & 1) << 1) | ((c >> shift) & 1);
		}

		void Add(int c)
		{
			Node node = root;
			for(int level = 0; !node.leaf; level++)
			{
				if (level == maxColorBits)
				{
					node.leaf = true;
					leaves++;
					break;
				}
				if (node.child == null)
				{
					node.child = new Node[8];
					levels[level].Add(node);
				}
				int i = Branch(c, level);
				if (node.child[i] == null)
					node.child[i] = new Node();
				node = node.child[i];
			}
			node.r += (c >> 16) & 0xff;
			node.g += (c >> 8) & 0xff;
			node.b += c & 0xff;
			node.count++;
		}

		// Folds the children of the deepest node that has any into it.
		void Reduce()
		{
			int level = maxColorBits - 1;
			while(levels[level].Count == 0)
				level--;
			List<Node> list = levels[level];
			Node node = list[list.Count - 1];
			list.RemoveAt(list.Count - 1);
			int children = 0;
			foreach(Node c in node.child)
			{
				if (c == null)
					continue;
				node.r += c.r;
				node.g += c.g;
				node.b += c.b;
				node.count += c.count;
				children++;
			}
			node.child = null;
			node.leaf = true;
			leaves += 1 - children;
		}

		void Number(Node node, ColorPalette palette, ref int n)
		{
			if (node.leaf)
			{
				node.index = n;
				palette.Entries[n++] = Color.FromArgb(node.r / node.count, node.g / node.count, node.b / node.count);
				return;
			}
			if (node.child != null)
				foreach(Node c in node.child)
					if (c != null)
						Number(c, palette, ref n);
		}

		int Find(int c)
		{
			Node node = root;
			for(int level = 0; !node.leaf; level++)
				node = node.child[Branch(c, level)];
			return node.index;
		}
	}
}
