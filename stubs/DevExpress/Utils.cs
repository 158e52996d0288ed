// Stand-in for DevExpress: not the vendor code.
namespace DevExpress.Utils { public class SuperToolTip { } }
