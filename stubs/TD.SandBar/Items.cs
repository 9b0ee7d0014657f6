// Stand-in for TD.SandBar: menu and toolbar items, each shown through a WinForms ToolStripItem.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TD.SandBar
{
	public class ToolbarItemBase : Component
	{
		internal readonly ToolStripItem Item;
		internal readonly ToolStripSeparator Separator = new ToolStripSeparator();
		private bool beginGroup, visible = true;

		internal ToolbarItemBase(ToolStripItem item)
		{
			Item = item;
			item.Tag = this;
			Separator.Available = false;
		}

		public string Text
		{
			get { return Item.Text; }
			set { Item.Text = value; }
		}

		public bool BeginGroup
		{
			get { return beginGroup; }
			set { beginGroup = value; Separator.Available = value && visible; }
		}

		public bool Visible
		{
			get { return visible; }
			set { visible = value; Item.Available = value; Separator.Available = value && beginGroup; }
		}

		public bool Enabled
		{
			get { return Item.Enabled; }
			set { Item.Enabled = value; }
		}

		public virtual string ToolTipText
		{
			get { return Item.ToolTipText; }
			set { Item.ToolTipText = value; }
		}

		public void Invalidate()
		{
			Item.Invalidate();
		}

		protected void ApplyLayout(Rectangle bounds, Graphics graphics, bool vertical, bool rightToLeft)
		{
			Item.AutoSize = false;
			Item.Size = bounds.Size;
		}
	}

	public class ButtonItemBase : ToolbarItemBase
	{
		private Image image;
		private Icon icon;

		internal ButtonItemBase(ToolStripItem item) : base(item)
		{
			// An item that opens a drop-down is not itself activated.
			item.Click += delegate
			{
				ToolStripDropDownItem dropDown = item as ToolStripDropDownItem;
				if (dropDown == null || !dropDown.HasDropDownItems)
					OnActivate();
			};
		}

		public event EventHandler Activate;

		internal void OnActivate()
		{
			if (Activate != null)
				Activate(this, EventArgs.Empty);
		}

		public Image Image
		{
			get { return image; }
			set { image = value; ShowImage(); }
		}

		public Icon Icon
		{
			get { return icon; }
			set { icon = value; ShowImage(); }
		}

		internal virtual Size ShownIconSize
		{
			get { return new Size(16, 16); }
		}

		// The image wins over the icon; the icon is drawn at the item's icon size.
		internal void ShowImage()
		{
			Item.Image = image != null ? image : icon != null ? new Icon(icon, ShownIconSize).ToBitmap() : null;
		}
	}

	public class ButtonItem : ButtonItemBase
	{
		private Size iconSize = new Size(16, 16);

		public ButtonItem() : base(new ToolStripButton { ImageScaling = ToolStripItemImageScaling.None })
		{
		}

		public Size IconSize
		{
			get { return iconSize; }
			set { iconSize = value; ShowImage(); }
		}

		internal override Size ShownIconSize
		{
			get { return iconSize; }
		}
	}

	public class MenuItemBase : ButtonItemBase
	{
		private readonly ToolbarItemBaseCollection items;

		internal MenuItemBase(ToolStripDropDownItem item) : base(item)
		{
			items = new ToolbarItemBaseCollection(() => item.DropDownItems, null);
		}

		public ToolbarItemBaseCollection Items
		{
			get { return items; }
		}
	}

	public class MenuButtonItem : MenuItemBase
	{
		private Shortcut shortcut;

		public MenuButtonItem() : base(new ToolStripMenuItem())
		{
		}

		// The owning MenuBar fires the item on this key; the menu shows it beside the text.
		public Shortcut Shortcut
		{
			get { return shortcut; }
			set
			{
				shortcut = value;
				ToolStripMenuItem item = (ToolStripMenuItem)Item;
				item.ShortcutKeyDisplayString = value == Shortcut.None ? null : new KeysConverter().ConvertToString((Keys)value);
			}
		}
	}

	public class MenuBarItem : MenuItemBase
	{
		public MenuBarItem() : base(new ToolStripMenuItem())
		{
			((ToolStripMenuItem)Item).DropDownOpening += delegate
			{
				if (MdiWindowList)
					ListWindows();
			};
		}

		public bool MdiWindowList { get; set; }

		// Lists the owner form's MDI children after the menu's own items; a click activates one.
		private void ListWindows()
		{
			ToolStripItemCollection items = ((ToolStripMenuItem)Item).DropDownItems;
			for (int i = items.Count - 1; i >= 0; i--)
				if (items[i].Tag is Form)
					items.RemoveAt(i);
			MenuBar bar = Item.Owner == null ? null : Item.Owner.Parent as MenuBar;
			if (bar == null || bar.OwnerForm == null || bar.OwnerForm.MdiChildren.Length == 0)
				return;
			items.Add(new ToolStripSeparator { Tag = bar.OwnerForm });
			foreach (Form child in bar.OwnerForm.MdiChildren)
			{
				Form window = child;
				ToolStripMenuItem item = new ToolStripMenuItem(window.Text);
				item.Tag = window;
				item.Checked = window == bar.OwnerForm.ActiveMdiChild;
				item.Click += delegate { window.Activate(); };
				items.Add(item);
			}
		}
	}

	public class DropDownMenuItem : MenuItemBase
	{
		public DropDownMenuItem() : base(new ToolStripDropDownButton())
		{
		}

		protected virtual Type DefaultChildType
		{
			get { return typeof(MenuButtonItem); }
		}

		protected internal virtual PopupMenu CreatePopupMenu(IPopupMenuHost host)
		{
			return new PopupMenu(this, host);
		}
	}

	public interface IPopupMenuHost
	{
	}

	// The drop-down of a DropDownMenuItem: it holds the item's children and their tooltips.
	public class PopupMenu : ToolStripDropDown
	{
		protected readonly MenuItemBase Menu;
		protected readonly IPopupMenuHost Host;

		public PopupMenu(MenuItemBase menu, IPopupMenuHost host)
		{
			Menu = menu;
			Host = host;
			ShowItemToolTips = true;
			foreach (ToolbarItemBase item in menu.Items)
			{
				Items.Add(item.Separator);
				Items.Add(item.Item);
			}
		}

		protected override void OnOpening(CancelEventArgs e)
		{
			foreach (ToolbarItemBase item in Menu.Items)
				item.Item.ToolTipText = item.ToolTipText;
			base.OnOpening(e);
		}
	}

	public class ToolbarItemBaseCollection : Collection<ToolbarItemBase>
	{
		private readonly Func<ToolStripItemCollection> target;
		private readonly IPopupMenuHost host;

		// The target is looked up at each insertion, since a drop-down item's drop-down can be replaced.
		internal ToolbarItemBaseCollection(Func<ToolStripItemCollection> target, IPopupMenuHost host)
		{
			this.target = target;
			this.host = host;
		}

		public void AddRange(ToolbarItemBase[] items)
		{
			foreach (ToolbarItemBase item in items)
				Add(item);
		}

		protected override void InsertItem(int index, ToolbarItemBase item)
		{
			base.InsertItem(index, item);
			target().Add(item.Separator);
			target().Add(item.Item);
			DropDownMenuItem dropDown = item as DropDownMenuItem;
			if (dropDown != null && host != null)
				((ToolStripDropDownItem)item.Item).DropDown = dropDown.CreatePopupMenu(host);
		}
	}

	public class ToolBarItemEventArgs : EventArgs
	{
		private readonly ToolbarItemBase item;

		public ToolBarItemEventArgs(ToolbarItemBase item)
		{
			this.item = item;
		}

		public ToolbarItemBase Item
		{
			get { return item; }
		}
	}

	public enum SecondaryShortcuts
	{
		Pressed,
		Activated
	}

	public class SecondaryShortcutEventArgs : EventArgs
	{
		private readonly SecondaryShortcuts secondaryShortcut;
		private readonly MenuButtonItem item;

		public SecondaryShortcutEventArgs(SecondaryShortcuts secondaryShortcut, MenuButtonItem item)
		{
			this.secondaryShortcut = secondaryShortcut;
			this.item = item;
		}

		public SecondaryShortcuts SecondaryShortcut
		{
			get { return secondaryShortcut; }
		}

		public MenuButtonItem Item
		{
			get { return item; }
		}
	}
}
