/*
 * ColorMenu is a drop-down menu item whose new children default to ColorMenuItem and whose popup
 * is a ColorMenuPopup built from this menu and its host. Each ColorMenuItem stores a color,
 * requests a repaint when it changes, and reports the color's name as its tooltip. SetBounds lays
 * out an item and records an inset rectangle alongside it.
 */
using System;
using TD.SandBar;
using System.Drawing;
using System.ComponentModel;

namespace Ralvetro
{
	public class ColorMenu: DropDownMenuItem
	{
		public ColorMenu()
		{
		}

		protected override Type DefaultChildType
		{
			get
			{
				return typeof(ColorMenuItem);
			}
		}

		protected override PopupMenu CreatePopupMenu(IPopupMenuHost host)
		{
			return new ColorMenuPopup(this, host);
		}
	}

	public class ColorMenuItem : MenuButtonItem
	{
		private Color color = Color.Black;

		public ColorMenuItem()
		{
		}

		public Color Color
		{
			get
			{
				return color;
			}
			set
			{
				color = value;
				// Invalidate asks for a repaint so the item shows the new color.
				Invalidate();
			}
		}

		internal Rectangle colorBounds;

		internal void SetBounds(Graphics graphics, Rectangle bounds, bool vertical, bool rightToLeft)
		{
			ApplyLayout(bounds, graphics, vertical, rightToLeft);

			colorBounds = bounds;
			// Inflate with -3 shrinks every side by 3 pixels: bounds at (0,0) sized 20x20 become
			// (3,3) sized 14x14.
			colorBounds.Inflate(-3, -3);
		}


		// Ensure that tooltip is always the color name
		private bool ShouldSerializeToolTipText()
		{
			return false; // no need to persist a dynamic value
		}

		[Browsable(true), ReadOnlyAttribute(true)]
		public override string ToolTipText
		{
			get
			{
				// The setter below ignores input, so the tooltip always follows Color.
				return Color.Name;
			}
			set
			{
				// do nothing
			}
		}
	}
}
