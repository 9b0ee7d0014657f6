// Stand-in for ActiproSoftware.Wizard: a wizard control that shows one page at a time with Back, Next, Finish, Cancel and Help buttons.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace ActiproSoftware.Wizard
{
	public enum WizardButtonEnabledDefault { Default, True, False }

	public class WindowsClassicWizardRenderer { }

	public class WizardPageCancelEventArgs : CancelEventArgs { }

	public class WizardPage : Panel
	{
		public string PageCaption { get; set; }
		public string PageDescription { get; set; }
		public string PageTitleBarText { get; set; }
		public bool BackButtonVisible { get; set; } = true;
		public bool CancelButtonVisible { get; set; } = true;
		public bool HelpButtonVisible { get; set; } = true;
		public WizardButtonEnabledDefault FinishButtonEnabled { get; set; }
		public event EventHandler FinishButtonClick;
		public event EventHandler CancelButtonClick;
		public event EventHandler<WizardPageCancelEventArgs> BackButtonClick;

		internal void OnFinish() { FinishButtonClick?.Invoke(this, EventArgs.Empty); }
		internal void OnCancel() { CancelButtonClick?.Invoke(this, EventArgs.Empty); }
		internal void OnBack(WizardPageCancelEventArgs e) { BackButtonClick?.Invoke(this, e); }
	}

	public class WizardPageCollection : Collection<WizardPage>
	{
		readonly Wizard wizard;
		internal WizardPageCollection(Wizard w) { wizard = w; }

		public void AddRange(WizardPage[] pages) { foreach (WizardPage p in pages) Add(p); }

		protected override void InsertItem(int index, WizardPage page)
		{
			base.InsertItem(index, page);
			page.Visible = false;
			wizard.Controls.Add(page);
			if (wizard.SelectedIndex < 0) wizard.SelectedIndex = 0;
		}
	}

	public class Wizard : Control, ISupportInitialize
	{
		readonly Button back = new Button(), next = new Button(), finish = new Button(), cancel = new Button(), help = new Button();
		int selected = -1;

		public Wizard()
		{
			Pages = new WizardPageCollection(this);
			back.Text = "< Back"; next.Text = "Next >"; finish.Text = "Finish"; cancel.Text = "Cancel"; help.Text = "Help";
			back.Click += delegate { Step(false); };
			next.Click += delegate { Step(true); };
			finish.Click += delegate { SelectedPage.OnFinish(); FinishButtonClick?.Invoke(this, EventArgs.Empty); };
			cancel.Click += delegate { SelectedPage.OnCancel(); CancelButtonClick?.Invoke(this, EventArgs.Empty); };
			Controls.AddRange(new Control[] { back, next, finish, cancel, help });
			SetStyle(ControlStyles.ResizeRedraw, true);
		}

		public WizardPageCollection Pages { get; }
		/// <summary>
		/// Renderer is only stored and never read, so this stub paints the same header and button
		/// bar whatever renderer is set, while the Actipro wizard draws its chrome through the
		/// assigned renderer.
		/// </summary>
		public WindowsClassicWizardRenderer Renderer { get; set; }
		public event EventHandler FinishButtonClick;
		public event EventHandler CancelButtonClick;
		public event EventHandler<WizardPageCancelEventArgs> NextButtonClick;

		public Color BackButtonBackColor { get { return back.BackColor; } set { back.BackColor = value; } }
		public Color NextButtonBackColor { get { return next.BackColor; } set { next.BackColor = value; } }
		public Color FinishButtonBackColor { get { return finish.BackColor; } set { finish.BackColor = value; } }
		public Color CancelButtonBackColor { get { return cancel.BackColor; } set { cancel.BackColor = value; } }
		public Color HelpButtonBackColor { get { return help.BackColor; } set { help.BackColor = value; } }
		public int BackButtonWidth { get { return back.Width; } set { back.Width = value; } }
		public int NextButtonWidth { get { return next.Width; } set { next.Width = value; } }
		public int FinishButtonWidth { get { return finish.Width; } set { finish.Width = value; } }
		public int CancelButtonWidth { get { return cancel.Width; } set { cancel.Width = value; } }
		public int HelpButtonWidth { get { return help.Width; } set { help.Width = value; } }

		WizardPage SelectedPage { get { return Pages[selected]; } }

		public int SelectedIndex
		{
			get { return selected; }
			set
			{
				if (value < 0 || value >= Pages.Count) return;
				selected = value;
				for (int i = 0; i < Pages.Count; i++) Pages[i].Visible = i == value;
				WizardPage p = SelectedPage;
				back.Visible = p.BackButtonVisible;
				back.Enabled = value > 0;
				next.Enabled = value < Pages.Count - 1;
				finish.Enabled = p.FinishButtonEnabled == WizardButtonEnabledDefault.True ||
					p.FinishButtonEnabled == WizardButtonEnabledDefault.Default && !next.Enabled;
				cancel.Visible = p.CancelButtonVisible;
				help.Visible = p.HelpButtonVisible;
				PerformLayout();
				Invalidate();
			}
		}

		// A handler may cancel the step or move to another page itself; otherwise the wizard steps by one.
		void Step(bool forward)
		{
			int from = selected;
			WizardPageCancelEventArgs e = new WizardPageCancelEventArgs();
			if (forward) NextButtonClick?.Invoke(this, e); else SelectedPage.OnBack(e);
			if (!e.Cancel && selected == from) SelectedIndex = from + (forward ? 1 : -1);
		}

		public void BeginInit() { }
		public void EndInit() { SelectedIndex = Math.Max(selected, 0); }

		public override Rectangle DisplayRectangle
		{
			get { return new Rectangle(16, 76, Math.Max(Width - 32, 0), Math.Max(Height - 131, 0)); }
		}

		protected override void OnLayout(LayoutEventArgs e)
		{
			base.OnLayout(e);
			int x = Width - 8, y = Height - 37;
			foreach (Button b in new[] { help, cancel, finish, next, back })
			{
				if (selected >= 0 && !(b == back ? SelectedPage.BackButtonVisible : b == cancel ? SelectedPage.CancelButtonVisible : b != help || SelectedPage.HelpButtonVisible)) continue;
				x -= b.Width;
				b.SetBounds(x, y, b.Width, 23);
				if (b != next) x -= 8;
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (selected < 0) return;
			e.Graphics.FillRectangle(Brushes.White, 0, 0, Width, 64);
			e.Graphics.DrawLine(SystemPens.ControlDark, 0, 64, Width, 64);
			e.Graphics.DrawLine(SystemPens.ControlDark, 0, Height - 46, Width, Height - 46);
			using (Font bold = new Font(Font, FontStyle.Bold))
				e.Graphics.DrawString(SelectedPage.PageCaption, bold, Brushes.Black, 16, 12);
			e.Graphics.DrawString(SelectedPage.PageDescription, Font, Brushes.Black, new RectangleF(32, 32, Width - 48, 32));
		}
	}
}
