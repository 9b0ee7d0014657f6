using System.ComponentModel;
using System.Drawing;
using TD.SandBar;

namespace Ralvetro
{
	// The drop-down of a ColorMenu: each ColorMenuItem is shown as a swatch of its colour, named by
	// its tooltip.
	public class ColorMenuPopup : PopupMenu
	{
		public ColorMenuPopup(ColorMenu menu, IPopupMenuHost host) : base(menu, host)
		{
		}

		protected override void OnOpening(CancelEventArgs e)
		{
			Rectangle bounds = new Rectangle(0, 0, 20, 20);
			foreach (ToolbarItemBase item in Menu.Items)
			{
				ColorMenuItem colorItem = item as ColorMenuItem;
				if (colorItem == null)
					continue;
				Bitmap swatch = new Bitmap(bounds.Width, bounds.Height);
				using (Graphics graphics = Graphics.FromImage(swatch))
				{
					colorItem.SetBounds(graphics, bounds, false, false);
					using (Brush brush = new SolidBrush(colorItem.Color))
						graphics.FillRectangle(brush, colorItem.colorBounds);
					graphics.DrawRectangle(Pens.Gray, colorItem.colorBounds);
				}
				colorItem.Image = swatch;
			}
			base.OnOpening(e);
		}
	}
}
