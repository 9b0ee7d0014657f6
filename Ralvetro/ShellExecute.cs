using System;
using System.Diagnostics;

namespace Ralvetro
{
	// Runs a shell verb ("explore", "find", "open") on a path through the desktop's opener.
	public class ShellExecute
	{
		public string Verb = "open";
		public string Path = "";
		public IntPtr OwnerHandle = IntPtr.Zero;

		public void Execute()
		{
			ProcessStartInfo info = new ProcessStartInfo(Path);
			info.Verb = Verb;
			info.UseShellExecute = true;
			Process.Start(info);
		}
	}
}
