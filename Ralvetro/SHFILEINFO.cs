/*
 * Declares the shell file-info record for native marshalling, with inline fixed-length string
 * buffers, and a flags enum of request options.
 */
using System;
using System.Runtime.InteropServices;

namespace Ralvetro
{
	[StructLayout(LayoutKind.Sequential)]
	public struct SHFILEINFO
	{
		public IntPtr hIcon;
		public int iIcon;
		public uint dwAttributes;
		[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 260)]
		public string szDisplayName;
		[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 80)]
		public string szTypeName;

		/// <summary>
		/// The bool argument is unused; it only selects this constructor, which zeroes every field.
		/// </summary>
		public SHFILEINFO(bool b)
		{
			hIcon = IntPtr.Zero;
			iIcon = 0;
			dwAttributes = 0;
			szDisplayName = "";
			szTypeName = "";
		}
	}

	[Flags]
	public enum SHGFI : uint
	{
		Icon = 0x100,
		LargeIcon = 0x0,
		SmallIcon = 0x1,
		UseFileAttributes = 0x10
	}
}
