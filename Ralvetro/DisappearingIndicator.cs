using System;
using System.Windows.Forms;
using ActiproSoftware.SyntaxEditor;

namespace Ralvetro
{
	// An indicator that removes itself from its document once the given time has passed.
	public class DisappearingIndicator : Indicator
	{
		private Timer timer = new Timer();

		public DisappearingIndicator(int milliseconds) : base("Disappearing")
		{
			timer.Interval = milliseconds;
			timer.Tick += new EventHandler(this.timer_Tick);
			timer.Start();
		}

		private void timer_Tick(object sender, System.EventArgs e)
		{
			timer.Stop();
			Document.Indicators.Clear(Name);
		}
	}
}
