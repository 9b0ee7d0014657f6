using System;
using System.Diagnostics;

// ImageForm imports ShellLibrary; the class itself is in Ralvetro, where all its callers see it.
namespace ShellLibrary { }

namespace Ralvetro
{
	/// <summary>
	/// Runs a shell verb ("explore", "find", "open") on a path through the desktop's opener.
	/// </summary>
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
