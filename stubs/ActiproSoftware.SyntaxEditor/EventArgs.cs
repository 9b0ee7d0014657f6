// Stand-in for ActiproSoftware.SyntaxEditor (and ActiproSoftware.Drawing): event arguments and small types its callers name.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ActiproSoftware.Drawing
{
	/// <summary>
	/// Seven event argument classes here have no members, so handlers get none of the details of
	/// the change, click or split that the library's arguments carry.
	/// </summary>
	public struct Range
	{
		public int Min, Max;

		public Range(int first, int second) { Min = Math.Min(first, second); Max = Math.Max(first, second); }
	}
}

namespace ActiproSoftware.SyntaxEditor
{
	public enum IncrementalSearchEventType { Activated, Deactivated, Search }

	public class SyntaxLanguageEventArgs : EventArgs
	{
		public SyntaxLanguage Language;

		public SyntaxLanguageEventArgs(SyntaxLanguage language) { Language = language; }
	}

	public class DocumentModificationEventArgs : EventArgs { }
	public class AutoReplaceEventArgs : EventArgs { }
	public class ClipboardChangedEventArgs : EventArgs { }
	public class IndicatorEventArgs : EventArgs { }
	public class IndicatorMarginClickEventArgs : EventArgs { }
	public class SmartIndentEventArgs : EventArgs { }
	public class SyntaxEditorSplitEventArgs : EventArgs { }
	public class ContextMenuRequestEventArgs : EventArgs { public Point MenuLocation; }
	public class TriggerEventArgs : EventArgs { public Keyed Trigger; }
	public class IntelliPromptQuickInfoEventArgs : EventArgs { public Token Token; public string ToolTipText; }
	public class IncrementalSearchEventArgs : EventArgs { public IncrementalSearchEventType EventType; public object ResultSet; }
	public class SelectionEventArgs : EventArgs { public Position DisplayPosition; public int DisplayCharacterColumn; }
	public class CustomDataObjectTextEventArgs : EventArgs { public object Source; public IDataObject DataObject; public string Text; }
}
