namespace MindFusion.FlowChartX { public class Dummy {} } namespace MindFusion.FlowChartX.LayoutSystem { public class Dummy {} }
