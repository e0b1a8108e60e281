using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Behaviors;
using DevExpress.XtraLayout;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraLayout.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace calmeZo.UI.Controls.UserControls {
	[global::System.ComponentModel.LicenseProviderAttribute(typeof(global::Licensing2.LicenseGuard))]
	public partial class FileSelectorWithUnits:DevExpress.XtraEditors.XtraUserControl {
		protected override void Dispose(bool disposing) {
			if(disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		#region Component Designer generated code
		///<summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		///</summary>
		private void InitializeComponent() {
			this.components = new global::System.ComponentModel.Container();
			global::DevExpress.XtraLayout.ColumnDefinition columnDefinition1 = new global::DevExpress.XtraLayout.ColumnDefinition();
			global::DevExpress.XtraLayout.ColumnDefinition columnDefinition2 = new global::DevExpress.XtraLayout.ColumnDefinition();
			global::DevExpress.XtraLayout.RowDefinition rowDefinition1 = new global::DevExpress.XtraLayout.RowDefinition();
			global::DevExpress.XtraLayout.RowDefinition rowDefinition2 = new global::DevExpress.XtraLayout.RowDefinition();
			this.panelControl1 = new global::DevExpress.XtraLayout.LayoutControl();
			this.comboBoxEdit1 = new global::DevExpress.XtraEditors.ComboBoxEdit();
			this.buttonEdit1 = new global::DevExpress.XtraEditors.ButtonEdit();
			this.Root = new global::DevExpress.XtraLayout.LayoutControlGroup();
			this.simpleLabelItem2 = new global::DevExpress.XtraLayout.SimpleLabelItem();
			this.layoutControlItem1 = new global::DevExpress.XtraLayout.LayoutControlItem();
			this.emptySpaceItem1 = new global::DevExpress.XtraLayout.EmptySpaceItem();
			this.layoutControlItem2 = new global::DevExpress.XtraLayout.LayoutControlItem();
			this.behaviorManager1 = new global::DevExpress.Utils.Behaviors.BehaviorManager(this.components);
			this.simpleLabelItem1 = new global::DevExpress.XtraLayout.SimpleLabelItem();
			((global::System.ComponentModel.ISupportInitialize)(this.panelControl1)).BeginInit();
			this.panelControl1.SuspendLayout();
			((global::System.ComponentModel.ISupportInitialize)(this.comboBoxEdit1.Properties)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.buttonEdit1.Properties)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.simpleLabelItem2)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.behaviorManager1)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.simpleLabelItem1)).BeginInit();
			this.SuspendLayout();
			// 
			// panelControl1
			// 
			this.panelControl1.AutoSizeMode = global::System.Windows.Forms.AutoSizeMode.GrowOnly;
			this.panelControl1.Controls.Add(this.comboBoxEdit1);
			this.panelControl1.Controls.Add(this.buttonEdit1);
			this.panelControl1.Dock = global::System.Windows.Forms.DockStyle.Fill;
			this.panelControl1.Location = new global::System.Drawing.Point(0, 0);
			this.panelControl1.Name = "panelControl1";
			this.panelControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new global::System.Drawing.Rectangle(673, 517, 650, 400);
			this.panelControl1.Root = this.Root;
			this.panelControl1.Size = new global::System.Drawing.Size(339, 70);
			this.panelControl1.TabIndex = 0;
			this.panelControl1.Text = "layoutControl1";
			// 
			// comboBoxEdit1
			// 
			this.comboBoxEdit1.Location = new global::System.Drawing.Point(66, 36);
			this.comboBoxEdit1.Name = "comboBoxEdit1";
			this.comboBoxEdit1.Properties.Buttons.AddRange(new global::DevExpress.XtraEditors.Controls.EditorButton[] {
            new global::DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
			this.comboBoxEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
			this.comboBoxEdit1.Size = new global::System.Drawing.Size(261, 20);
			this.comboBoxEdit1.StyleController = this.panelControl1;
			this.comboBoxEdit1.TabIndex = 5;
			// 
			// buttonEdit1
			// 
			this.buttonEdit1.Location = new global::System.Drawing.Point(66, 12);
			this.buttonEdit1.Name = "buttonEdit1";
			this.buttonEdit1.Properties.Buttons.AddRange(new global::DevExpress.XtraEditors.Controls.EditorButton[] {
            new global::DevExpress.XtraEditors.Controls.EditorButton()});
			this.buttonEdit1.Size = new global::System.Drawing.Size(261, 20);
			this.buttonEdit1.StyleController = this.panelControl1;
			this.buttonEdit1.TabIndex = 6;
			// 
			// Root
			// 
			this.Root.EnableIndentsWithoutBorders = global::DevExpress.Utils.DefaultBoolean.True;
			this.Root.GroupBordersVisible = false;
			this.Root.Items.AddRange(new global::DevExpress.XtraLayout.BaseLayoutItem[] {
            this.simpleLabelItem2,
            this.layoutControlItem1,
            this.emptySpaceItem1,
            this.layoutControlItem2,
            this.simpleLabelItem1});
			this.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table;
			this.Root.Name = "Root";
			columnDefinition1.SizeType = global::System.Windows.Forms.SizeType.AutoSize;
			columnDefinition1.Width = 54D;
			columnDefinition2.SizeType = global::System.Windows.Forms.SizeType.Percent;
			columnDefinition2.Width = 100D;
			this.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(new global::DevExpress.XtraLayout.ColumnDefinition[] {
            columnDefinition1,
            columnDefinition2});
			rowDefinition1.Height = 24D;
			rowDefinition1.SizeType = global::System.Windows.Forms.SizeType.AutoSize;
			rowDefinition2.Height = 26D;
			rowDefinition2.SizeType = global::System.Windows.Forms.SizeType.AutoSize;
			this.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(new global::DevExpress.XtraLayout.RowDefinition[] {
            rowDefinition1,
            rowDefinition2});
			this.Root.Size = new global::System.Drawing.Size(339, 70);
			this.Root.TextVisible = false;
			// 
			// simpleLabelItem2
			// 
			this.simpleLabelItem2.AllowHotTrack = false;
			this.simpleLabelItem2.AutoSizeMode = DevExpress.XtraLayout.SimpleLabelAutoSizeMode.None;
			this.simpleLabelItem2.Location = new global::System.Drawing.Point(0, 0);
			this.simpleLabelItem2.Name = "simpleLabelItem2";
			this.simpleLabelItem2.Size = new global::System.Drawing.Size(54, 24);
			this.simpleLabelItem2.Text = "File to select:";
			this.simpleLabelItem2.TextSize = new global::System.Drawing.Size(50, 13);
			// 
			// layoutControlItem1
			// 
			this.layoutControlItem1.Control = this.comboBoxEdit1;
			this.layoutControlItem1.Location = new global::System.Drawing.Point(54, 24);
			this.layoutControlItem1.Name = "layoutControlItem1";
			this.layoutControlItem1.OptionsTableLayoutItem.ColumnIndex = 1;
			this.layoutControlItem1.OptionsTableLayoutItem.RowIndex = 1;
			this.layoutControlItem1.Size = new global::System.Drawing.Size(265, 26);
			this.layoutControlItem1.TextSize = new global::System.Drawing.Size(0, 0);
			this.layoutControlItem1.TextVisible = false;
			// 
			// emptySpaceItem1
			// 
			this.emptySpaceItem1.AllowHotTrack = false;
			this.emptySpaceItem1.Location = new global::System.Drawing.Point(0, 24);
			this.emptySpaceItem1.Name = "emptySpaceItem1";
			this.emptySpaceItem1.OptionsTableLayoutItem.RowIndex = 1;
			this.emptySpaceItem1.Size = new global::System.Drawing.Size(54, 26);
			this.emptySpaceItem1.TextSize = new global::System.Drawing.Size(0, 0);
			// 
			// layoutControlItem2
			// 
			this.layoutControlItem2.Control = this.buttonEdit1;
			this.layoutControlItem2.Location = new global::System.Drawing.Point(54, 0);
			this.layoutControlItem2.Name = "layoutControlItem2";
			this.layoutControlItem2.OptionsTableLayoutItem.ColumnIndex = 1;
			this.layoutControlItem2.Size = new global::System.Drawing.Size(265, 24);
			this.layoutControlItem2.TextSize = new global::System.Drawing.Size(0, 0);
			this.layoutControlItem2.TextVisible = false;
			// 
			// simpleLabelItem1
			// 
			this.simpleLabelItem1.AllowHotTrack = false;
			this.simpleLabelItem1.Location = new global::System.Drawing.Point(0, 24);
			this.simpleLabelItem1.Name = "simpleLabelItem1";
			this.simpleLabelItem1.OptionsTableLayoutItem.RowIndex = 1;
			this.simpleLabelItem1.Size = new global::System.Drawing.Size(54, 26);
			this.simpleLabelItem1.Text = "Units:";
			this.simpleLabelItem1.TextSize = new global::System.Drawing.Size(50, 13);
			// 
			// FileSelectorWithUnits
			// 
			this.AutoScaleDimensions = new global::System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.panelControl1);
			this.Name = "FileSelectorWithUnits";
			this.Size = new global::System.Drawing.Size(339, 70);
			((global::System.ComponentModel.ISupportInitialize)(this.panelControl1)).EndInit();
			this.panelControl1.ResumeLayout(false);
			((global::System.ComponentModel.ISupportInitialize)(this.comboBoxEdit1.Properties)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.buttonEdit1.Properties)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.simpleLabelItem2)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.behaviorManager1)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.simpleLabelItem1)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
		
		public SimpleButton OkButton;
		public FileSelectorAction OkButtonAction;
		public Action HelpButtonAction;
		public Dialogs.CustomActionResult ActionResult;

		private IContainer components;
		private LayoutControl panelControl1;
		private LayoutControlGroup Root;
		private ComboBoxEdit comboBoxEdit1;
		private LayoutControlItem layoutControlItem1;
		private SimpleLabelItem simpleLabelItem1;
		private EmptySpaceItem emptySpaceItem1;
		private BehaviorManager behaviorManager1;
		private ButtonEdit buttonEdit1;
		private LayoutControlItem layoutControlItem2;
		private SimpleLabelItem simpleLabelItem2;

		public string Path => buttonEdit1.Text;
		public bool Metric => comboBoxEdit1.SelectedIndex == 0;

		private void RemoteFileSelectorWithUnits_Load(object sender, EventArgs e) {
			if(OkButton != null) OkButton.Enabled = !string.IsNullOrWhiteSpace(Path) && System.IO.File.Exists(Path);
		}
		
		public void DialogShowing(object sender, XtraMessageShowingArgs e) {
			e.Buttons[DialogResult.OK].Enabled = false;
			if((sender as XtraDialogArgs)?.Content is FileSelectorWithUnits content) {
				content.OkButton = e.Buttons[DialogResult.OK];
			}
			((Form)e.Form).FormClosing += Handler;
			if(HelpButtonAction != null) {
				((Form)e.Form).HelpButton = true;
				((Form)e.Form).HelpButtonClicked += Handler;
			}
			OkButton.Click += OkButton_Click;
		}
		
		private void Handler(object sender, EventArgs e) => HelpButtonAction?.Invoke();

		private void Handler(object sender, FormClosingEventArgs e) {
			if(ActionResult != null && !ActionResult.CloseDialog) {
				e.Cancel = true;
			}
			ActionResult = null;
		}
		
		private void FillComboBox(bool isMetric, string metricTitle, string britishTitle)
		{
			var collection = comboBoxEdit1.Properties.Items;
			collection.BeginUpdate();
			try
			{
				collection.Add(metricTitle);
				collection.Add(britishTitle);
			}
			finally
			{
				collection.EndUpdate();
			}
			comboBoxEdit1.SelectedIndex = isMetric ? 0 : 1;
		}

		private void OkButton_Click(object sender, EventArgs e) {
			ActionResult = OkButtonAction(Path, Metric);
		}
		
		static FileSelectorWithUnits() => global::System.ComponentModel.LicenseManager.Validate(typeof(FileSelectorWithUnits));

	}
}
