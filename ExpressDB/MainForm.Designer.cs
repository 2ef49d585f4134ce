namespace ExpressDB
{
    partial class MainForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ribbon = new DevExpress.XtraBars.Ribbon.RibbonControl();
            this.barButtonItemAddPatients = new DevExpress.XtraBars.BarButtonItem();
            this.layout = new System.Windows.Forms.TableLayoutPanel();
            this.gridControlPatients = new DevExpress.XtraGrid.GridControl();
            this.gridViewPatients = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gridControlTests = new DevExpress.XtraGrid.GridControl();
            this.gridViewTests = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.memoEditFrequencies = new DevExpress.XtraEditors.MemoEdit();
            this.ChartDPTE = new DevExpress.XtraCharts.ChartControl();
            this.ChartSNR = new DevExpress.XtraCharts.ChartControl();
            this.XpCollPatients = new DevExpress.Xpo.XPCollection();
            this.XpCollRecentPatients = new DevExpress.Xpo.XPCollection();
            DevExpress.XtraCharts.XYDiagram diagramDPTE = new DevExpress.XtraCharts.XYDiagram();
            DevExpress.XtraCharts.XYDiagram diagramSNR = new DevExpress.XtraCharts.XYDiagram();
            //
            // ribbon
            //
            this.barButtonItemAddPatients.Caption = "Add sample patients";
            this.barButtonItemAddPatients.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barButtonItemAddPatients_ItemClick);
            this.ribbon.Items.Add(this.barButtonItemAddPatients);
            //
            // XpCollPatients, XpCollRecentPatients
            //
            this.XpCollPatients.ObjectType = typeof(ExpressDB.Patient);
            this.XpCollRecentPatients.ObjectType = typeof(ExpressDB.Patient);
            this.components.Add(this.XpCollPatients);
            this.components.Add(this.XpCollRecentPatients);
            //
            // the grids: patients, and the focused patient's tests
            //
            this.gridControlPatients.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridControlPatients.DataSource = this.XpCollPatients;
            this.gridViewPatients.GridControl = this.gridControlPatients;
            this.gridViewPatients.FocusedRowChanged += new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(this.gridViewPatients_FocusedRowChanged);
            this.gridControlTests.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridViewTests.GridControl = this.gridControlTests;
            this.gridViewTests.FocusedRowChanged += new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(this.gridViewTests_FocusedRowChanged);
            //
            // memoEditFrequencies
            //
            this.memoEditFrequencies.Dock = System.Windows.Forms.DockStyle.Fill;
            this.memoEditFrequencies.Font = new System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9F);
            this.memoEditFrequencies.ReadOnly = true;
            //
            // ChartDPTE: emissions, noise floor and SNR, the Boys Town bands and the minimum-emissions lines
            //
            diagramDPTE.AxisY.ConstantLines.Add(new DevExpress.XtraCharts.ConstantLine { Name = "3 sigma", LegendText = "3 sigma", AxisValue = -5, Visible = false });
            diagramDPTE.AxisY.ConstantLines.Add(new DevExpress.XtraCharts.ConstantLine { Name = "6 sigma", LegendText = "6 sigma", AxisValue = -10, Visible = false });
            this.ChartDPTE.Diagram = diagramDPTE;
            this.ChartDPTE.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ChartDPTE.Series.Add(new DevExpress.XtraCharts.Series { Name = "DPTE", View = new DevExpress.XtraCharts.PointSeriesView() });
            foreach (string name in new string[] { "NF", "SNR", "BTHigh", "BTMed", "BTLow" })
                this.ChartDPTE.Series.Add(new DevExpress.XtraCharts.Series { Name = name });
            this.ChartDPTE.Titles.Add(new DevExpress.XtraCharts.ChartTitle());
            //
            // ChartSNR
            //
            this.ChartSNR.Diagram = diagramSNR;
            this.ChartSNR.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ChartSNR.Series.Add(new DevExpress.XtraCharts.Series { Name = "SNR" });
            this.ChartSNR.Series.Add(new DevExpress.XtraCharts.Series { Name = "SNR_CLIPPED" });
            this.ChartSNR.Titles.Add(new DevExpress.XtraCharts.ChartTitle());
            //
            // layout: the grids on top, the memo below them, the charts on the right
            //
            this.layout.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layout.ColumnCount = 3;
            this.layout.RowCount = 2;
            this.layout.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.layout.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.layout.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.layout.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.layout.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.layout.Controls.Add(this.gridControlPatients, 0, 0);
            this.layout.Controls.Add(this.gridControlTests, 1, 0);
            this.layout.Controls.Add(this.memoEditFrequencies, 0, 1);
            this.layout.SetColumnSpan(this.memoEditFrequencies, 2);
            this.layout.Controls.Add(this.ChartDPTE, 2, 0);
            this.layout.Controls.Add(this.ChartSNR, 2, 1);
            //
            // MainForm: opens where it was last closed, and keeps its size and place in MySettings
            //
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.DataBindings.Add(new System.Windows.Forms.Binding("Size", global::ExpressDB.My.MySettings.Default, "Size", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.DataBindings.Add(new System.Windows.Forms.Binding("Location", global::ExpressDB.My.MySettings.Default, "Location", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.Size = global::ExpressDB.My.MySettings.Default.Size;
            this.Location = global::ExpressDB.My.MySettings.Default.Location;
            this.Controls.Add(this.layout);
            this.Controls.Add(this.ribbon);
            this.Text = Module1.BrandedProductName;
        }

        private DevExpress.XtraBars.Ribbon.RibbonControl ribbon;
        internal DevExpress.XtraBars.BarButtonItem barButtonItemAddPatients;
        private System.Windows.Forms.TableLayoutPanel layout;
        internal DevExpress.XtraGrid.GridControl gridControlPatients;
        internal DevExpress.XtraGrid.Views.Grid.GridView gridViewPatients;
        internal DevExpress.XtraGrid.GridControl gridControlTests;
        internal DevExpress.XtraGrid.Views.Grid.GridView gridViewTests;
        internal DevExpress.XtraEditors.MemoEdit memoEditFrequencies;
        internal DevExpress.XtraCharts.ChartControl ChartDPTE;
        internal DevExpress.XtraCharts.ChartControl ChartSNR;
        internal DevExpress.Xpo.XPCollection XpCollPatients;
        internal DevExpress.Xpo.XPCollection XpCollRecentPatients;
    }
}
