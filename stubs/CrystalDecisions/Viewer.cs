// Stand-in for CrystalDecisions.Windows.Forms (the Crystal Reports viewer control): a plain
// control that shows the report it is given as text (what the report is and the values given to it).
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : UserControl
    {
        private readonly TextBox _page = new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Both, WordWrap = false, TabStop = false };
        private object _reportSource;

        public CrystalReportViewer() { Controls.Add(_page); }

        public int ActiveViewIndex { get; set; }
        public bool ReuseParameterValuesOnRefresh { get; set; }

        public object ReportSource
        {
            get { return _reportSource; }
            set { _reportSource = value; RefreshReport(); }
        }

        public void RefreshReport()
        {
            var doc = _reportSource as ReportDocument;
            _page.Text = doc == null ? "" : doc.Describe(null, false).Replace("\n", "\r\n").Replace("\r\r", "\r");
        }

        public override void Refresh()
        {
            RefreshReport();
            base.Refresh();
        }
    }
}
