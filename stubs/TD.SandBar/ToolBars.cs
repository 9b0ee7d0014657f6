// Stand-in for TD.SandBar: toolbars and the menu bar on WinForms' ToolStrip/MenuStrip, their docking containers and the manager that moves, floats and saves them.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;

namespace TD.SandBar
{
	public class ToolBar : Control, IPopupMenuHost
	{
		internal readonly ToolStrip Strip;
		internal bool Shown = true;
		internal SandBarManager FloatManager;
		private readonly ToolbarItemBaseCollection items;
		private int dockLine, dockOffset;

		public delegate void ButtonClickEventHandler(object sender, ToolBarItemEventArgs e);

		public event ButtonClickEventHandler ButtonClick;

		public ToolBar() : this(new ToolStrip())
		{
		}

		internal ToolBar(ToolStrip strip)
		{
			Strip = strip;
			strip.GripStyle = ToolStripGripStyle.Hidden;
			strip.Dock = DockStyle.Fill;
			Controls.Add(strip);
			items = new ToolbarItemBaseCollection(() => strip.Items, this);
			strip.ItemClicked += delegate(object sender, ToolStripItemClickedEventArgs e)
			{
				if (ButtonClick != null && e.ClickedItem.Tag is ToolbarItemBase)
					ButtonClick(this, new ToolBarItemEventArgs((ToolbarItemBase)e.ClickedItem.Tag));
			};
		}

		public ToolbarItemBaseCollection Items
		{
			get { return items; }
		}

		public Guid Guid { get; set; }

		public ToolBarContainer LastFixedContainer { get; private set; }

		// Toolbars of one line share a row (or column) of their container, ordered by offset.
		public int DockLine
		{
			get { return dockLine; }
			set { dockLine = value; if (Parent != null) Parent.PerformLayout(); }
		}

		public int DockOffset
		{
			get { return dockOffset; }
			set { dockOffset = value; if (Parent != null) Parent.PerformLayout(); }
		}

		protected override void SetVisibleCore(bool value)
		{
			Shown = value;
			base.SetVisibleCore(value);
			if (Parent is Form)
				Parent.Visible = value;
			else if (Parent != null)
				Parent.PerformLayout();
		}

		// A menu bar wraps its menus onto more lines when they don't fit across.
		internal Size Measure(bool vertical, int room)
		{
			ToolStripLayoutStyle style = vertical ? ToolStripLayoutStyle.VerticalStackWithOverflow : this is MenuBar ? ToolStripLayoutStyle.Flow : ToolStripLayoutStyle.HorizontalStackWithOverflow;
			if (Strip.LayoutStyle != style)
				Strip.LayoutStyle = style;
			return Strip.GetPreferredSize(new Size(room, 0));
		}

		public void Redock(ToolBarContainer container)
		{
			Form floating = Parent as Form;
			container.Controls.Add(this);
			LastFixedContainer = container;
			if (floating != null)
			{
				FloatManager.Floating.Remove(this);
				floating.Dispose();
			}
		}

		// Moves the toolbar into a small tool window of its own at the given screen point.
		public void Float(SandBarManager manager, Point location)
		{
			Form window = Parent as Form;
			if (window == null)
			{
				LastFixedContainer = Parent as ToolBarContainer;
				window = new Form();
				window.FormBorderStyle = FormBorderStyle.FixedToolWindow;
				window.ControlBox = false;
				window.ShowInTaskbar = false;
				window.StartPosition = FormStartPosition.Manual;
				window.Text = Text;
				window.Owner = manager.OwnerForm;
				window.Controls.Add(this);
				FloatManager = manager;
				manager.Floating.Add(this);
			}
			Bounds = new Rectangle(Point.Empty, Measure(false, 0));
			window.ClientSize = Size;
			window.Location = location;
			window.Visible = Shown;
		}
	}

	public class MenuBar : ToolBar
	{
		private Form ownerForm;

		public MenuBar() : base(new MenuStrip { LayoutStyle = ToolStripLayoutStyle.Flow })
		{
		}

		public bool AllowMerge { get; set; }

		// The owner form previews its keys so that the items' shortcuts fire from anywhere in it.
		public Form OwnerForm
		{
			get { return ownerForm; }
			set
			{
				ownerForm = value;
				value.KeyPreview = true;
				value.KeyDown += delegate(object sender, KeyEventArgs e)
				{
					if (Fire(Items, e.KeyData))
						e.Handled = e.SuppressKeyPress = true;
				};
			}
		}

		// The first shown, enabled item with the key is activated.
		private static bool Fire(ToolbarItemBaseCollection items, Keys keys)
		{
			foreach (ToolbarItemBase item in items)
			{
				MenuItemBase menu = item as MenuItemBase;
				if (menu == null || !item.Visible || !item.Enabled)
					continue;
				MenuButtonItem button = item as MenuButtonItem;
				if (button != null && button.Shortcut != Shortcut.None && (Keys)button.Shortcut == keys)
				{
					button.OnActivate();
					return true;
				}
				if (Fire(menu.Items, keys))
					return true;
			}
			return false;
		}
	}

	// A docking area along one edge of the form; it lays its toolbars out in lines and sizes itself to them.
	public class ToolBarContainer : Control
	{
		private SandBarManager manager;

		public Guid Guid { get; set; }

		public SandBarManager Manager
		{
			get { return manager; }
			set { manager = value; value.Containers.Add(this); }
		}

		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			bool vertical = Dock == DockStyle.Left || Dock == DockStyle.Right;
			List<ToolBar> bars = new List<ToolBar>();
			foreach (Control control in Controls)
				if (control is ToolBar && ((ToolBar)control).Shown)
					bars.Add((ToolBar)control);
			bars.Sort(delegate(ToolBar a, ToolBar b)
			{
				if (a.DockLine != b.DockLine)
					return a.DockLine - b.DockLine;
				if (a.DockOffset != b.DockOffset)
					return a.DockOffset - b.DockOffset;
				return Controls.GetChildIndex(b) - Controls.GetChildIndex(a);
			});
			int room = vertical ? Height : Width, along = 0, across = 0, depth = 0, line = int.MinValue;
			foreach (ToolBar bar in bars)
			{
				Size size = bar.Measure(vertical, room);
				int length = vertical ? size.Height : size.Width;
				if (bar is MenuBar)
					length = Math.Max(length, room);
				if (bar.DockLine != line || (along > 0 && along + length > room))
				{
					across += depth;
					along = depth = 0;
					line = bar.DockLine;
				}
				bar.Bounds = vertical ? new Rectangle(across, along, size.Width, length) : new Rectangle(along, across, length, size.Height);
				along += length;
				depth = Math.Max(depth, vertical ? size.Width : size.Height);
			}
			across += depth;
			if (vertical && Width != across)
				Width = across;
			else if (!vertical && Height != across)
				Height = across;
		}
	}

	public class SandBarManager : Component
	{
		internal readonly List<ToolBarContainer> Containers = new List<ToolBarContainer>();
		internal readonly List<ToolBar> Floating = new List<ToolBar>();

		public Form OwnerForm { get; set; }

		public ToolBarContainer[] GetContainers()
		{
			return Containers.ToArray();
		}

		// The docked and floating toolbars; the menu bar stays where it is.
		public ToolBar[] GetToolBars()
		{
			List<ToolBar> bars = new List<ToolBar>();
			foreach (ToolBarContainer container in Containers)
				foreach (Control control in container.Controls)
					if (control is ToolBar && !(control is MenuBar))
						bars.Add((ToolBar)control);
			bars.AddRange(Floating);
			return bars.ToArray();
		}

		// One line a toolbar: its guid, its container's guid (empty when floating), line, offset,
		// screen position and, when asked, whether it is shown.
		public string GetLayout(bool includeVisibility)
		{
			StringBuilder layout = new StringBuilder();
			foreach (ToolBar bar in GetToolBars())
			{
				ToolBarContainer container = bar.Parent as ToolBarContainer;
				Point at = bar.Parent.Location;
				layout.AppendFormat("{0};{1};{2};{3};{4};{5}", bar.Guid, container == null ? "" : container.Guid.ToString(), bar.DockLine, bar.DockOffset, at.X, at.Y);
				if (includeVisibility)
					layout.Append(";" + bar.Shown);
				layout.Append('\n');
			}
			return layout.ToString();
		}

		public void SetLayout(string layout)
		{
			ToolBar[] bars = GetToolBars();
			foreach (string line in (layout ?? "").Split(new char[] { '\n' }, StringSplitOptions.RemoveEmptyEntries))
			{
				string[] part = line.Split(';');
				ToolBar bar = Array.Find(bars, delegate(ToolBar b) { return b.Guid.ToString() == part[0]; });
				if (bar == null)
					continue;
				ToolBarContainer container = Containers.Find(delegate(ToolBarContainer c) { return c.Guid.ToString() == part[1]; });
				if (container != null)
					bar.Redock(container);
				else
					bar.Float(this, new Point(int.Parse(part[4]), int.Parse(part[5])));
				bar.DockLine = int.Parse(part[2]);
				bar.DockOffset = int.Parse(part[3]);
				if (part.Length > 6)
					bar.Visible = bool.Parse(part[6]);
			}
		}
	}
}
