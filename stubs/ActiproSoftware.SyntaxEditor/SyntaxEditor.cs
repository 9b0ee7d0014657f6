namespace ActiproSoftware.SyntaxEditor { public class SyntaxEditor : System.Windows.Forms.UserControl {} } namespace ActiproSoftware.Drawing { public struct Range {} }
