/*
 * Lets the user build a keyboard shortcut from Control, Alt and Shift check boxes plus a key
 * chosen from a drop-down list of key names, and reads the combination back as one Keys value.
 * Every check box and the list feed one handler, which raises ShortcutChanged so listeners can
 * re-read the Keys property.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace DemoApplication
{
    public class ShortcutEditor : System.Windows.Forms.UserControl
    {

        private System.Windows.Forms.CheckBox chkControl;
        private System.Windows.Forms.CheckBox chkAlt;
        private System.Windows.Forms.CheckBox chkShift;
        private System.Windows.Forms.ComboBox cmbKey;

		/// <summary> 
		/// Required designer variable.
		/// </summary>
        private System.ComponentModel.Container components = null;

	
        public ShortcutEditor()
        {
            InitializeComponent();
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            // This must run after InitializeComponent, because it fills cmbKey. Its default
            // selection fires SelectedIndexChanged while nothing can yet be subscribed, so no
            // ShortcutChanged reaches a caller.
            PopulateKeys();
        }


        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        #region Component Designer generated code

    	
        private void InitializeComponent()
        {
            this.chkControl = new System.Windows.Forms.CheckBox();
            this.chkAlt = new System.Windows.Forms.CheckBox();
            this.chkShift = new System.Windows.Forms.CheckBox();
            this.cmbKey = new System.Windows.Forms.ComboBox();
            this.SuspendLayout();
            // 
            // chkControl
            // 
            this.chkControl.Location = new System.Drawing.Point(4, 4);
            this.chkControl.Name = "chkControl";
            this.chkControl.Size = new System.Drawing.Size(64, 20);
            this.chkControl.TabIndex = 0;
            this.chkControl.Text = "Control";
            this.chkControl.CheckedChanged += new System.EventHandler(this.ShortcutValueChanged);
            // 
            // chkAlt
            // 
            this.chkAlt.Location = new System.Drawing.Point(4, 24);
            this.chkAlt.Name = "chkAlt";
            this.chkAlt.Size = new System.Drawing.Size(64, 20);
            this.chkAlt.TabIndex = 0;
            this.chkAlt.Text = "Alt";
            this.chkAlt.CheckedChanged += new System.EventHandler(this.ShortcutValueChanged);
            // 
            // chkShift
            // 
            this.chkShift.Location = new System.Drawing.Point(4, 44);
            this.chkShift.Name = "chkShift";
            this.chkShift.Size = new System.Drawing.Size(64, 20);
            this.chkShift.TabIndex = 0;
            this.chkShift.Text = "Shift";
            this.chkShift.CheckedChanged += new System.EventHandler(this.ShortcutValueChanged);
            // 
            // cmbKey
            // 
            this.cmbKey.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top 
                | System.Windows.Forms.AnchorStyles.Left) 
                | System.Windows.Forms.AnchorStyles.Right)));
            this.cmbKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbKey.Location = new System.Drawing.Point(68, 24);
            this.cmbKey.Name = "cmbKey";
            this.cmbKey.Size = new System.Drawing.Size(152, 21);
            this.cmbKey.TabIndex = 1;
            this.cmbKey.SelectedIndexChanged += new System.EventHandler(this.ShortcutValueChanged);
            // 
            // ShortcutEditor
            // 
            this.BackColor = System.Drawing.SystemColors.Control;
            this.Controls.Add(this.cmbKey);
            this.Controls.Add(this.chkControl);
            this.Controls.Add(this.chkAlt);
            this.Controls.Add(this.chkShift);
            this.Name = "ShortcutEditor";
            this.Size = new System.Drawing.Size(224, 176);
            this.ResumeLayout(false);

        }
        #endregion

        private void PopulateKeys()
        {
            // Get the keys collection
            cmbKey.Items.Clear();

            foreach (string keyName in Enum.GetNames(typeof(Keys)))
            {
                Keys key = (Keys)Enum.Parse(typeof(Keys), keyName);
                // Only names whose value holds all three modifier bits, such as Modifiers, are
                // skipped; Shift or Control alone still appear.
                if ((key & Keys.Modifiers) != Keys.Modifiers)
                    cmbKey.Items.Add(keyName);
            }

            // Set default selection
            cmbKey.SelectedIndex = 0;
        }

        #region Events and Triggers

        public event EventHandler ShortcutChanged;

        private void ShortcutValueChanged(object sender, EventArgs e)
        {
			// Raise the event
            OnShortcutChanged(EventArgs.Empty);
        }

        protected virtual void OnShortcutChanged(EventArgs e)
        {
            // Raise the event
            if (ShortcutChanged != null)
                ShortcutChanged(this, e);
        }

        #endregion

        #region Properties

        public Keys Keys
        {
			get
			{
				Keys keys = 0;

				if (chkControl.Checked)
					keys = keys | Keys.Control;
				if (chkAlt.Checked)
					keys = keys | Keys.Alt;
				if (chkShift.Checked)
					keys = keys | Keys.Shift;

				// There is always a selection to parse, since PopulateKeys selects index 0 and
				// DropDownList stops free text. For example, Control and Alt checked with F5
				// selected gives Control | Alt | F5.
				Keys key = (Keys)Enum.Parse(typeof(Keys), 
							(string)(cmbKey.Items[cmbKey.SelectedIndex]));

				keys = keys | key;

				return (keys);
			}
        }
        #endregion

    }
}
