#region Using Directives
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using DevExpress.Utils;
using DevExpress.XtraDataLayout;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout;
#endregion

namespace calmeZo.UI.Controls.UserControls {
	[global::System.ComponentModel.LicenseProviderAttribute(typeof(global::Licensing2.LicenseGuard))]
	public partial class CheckboxInputControl : XtraUserControl {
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
			this.Root = new global::DevExpress.XtraLayout.LayoutControlGroup();
			this.layoutControlItem1 = new global::DevExpress.XtraLayout.LayoutControlItem();
			this.checkEdit1 = new global::DevExpress.XtraEditors.CheckEdit();
			this.dataLayoutControl1 = new global::DevExpress.XtraDataLayout.DataLayoutControl();
			((global::System.ComponentModel.ISupportInitialize)(this.Root)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.checkEdit1.Properties)).BeginInit();
			((global::System.ComponentModel.ISupportInitialize)(this.dataLayoutControl1)).BeginInit();
			this.dataLayoutControl1.SuspendLayout();
			this.SuspendLayout();
			// 
			// Root
			// 
			this.Root.EnableIndentsWithoutBorders = global::DevExpress.Utils.DefaultBoolean.True;
			this.Root.GroupBordersVisible = false;
			this.Root.Items.AddRange(new global::DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem1});
			this.Root.Name = "Root";
			this.Root.Size = new global::System.Drawing.Size(324, 82);
			this.Root.TextVisible = false;
			// 
			// layoutControlItem1
			// 
			this.layoutControlItem1.AppearanceItemCaption.Options.UseTextOptions = true;
			this.layoutControlItem1.AppearanceItemCaption.TextOptions.Trimming = global::DevExpress.Utils.Trimming.EllipsisCharacter;
			this.layoutControlItem1.AppearanceItemCaption.TextOptions.VAlignment = global::DevExpress.Utils.VertAlignment.Top;
			this.layoutControlItem1.AppearanceItemCaption.TextOptions.WordWrap = global::DevExpress.Utils.WordWrap.NoWrap;
			this.layoutControlItem1.Control = this.checkEdit1;
			this.layoutControlItem1.CustomizationFormText = "Text:";
			this.layoutControlItem1.Location = new global::System.Drawing.Point(0, 0);
			this.layoutControlItem1.Name = "layoutControlItem1";
			this.layoutControlItem1.Size = new global::System.Drawing.Size(304, 62);
			this.layoutControlItem1.Text = "Text:";
			this.layoutControlItem1.TextAlignMode = global::DevExpress.XtraLayout.TextAlignModeItem.AutoSize;
			this.layoutControlItem1.TextLocation = global::DevExpress.Utils.Locations.Left;
			this.layoutControlItem1.TextSize = new global::System.Drawing.Size(TextWidth, 30);
			this.layoutControlItem1.TextToControlDistance = 8;
			// 
			// checkEdit1
			// 
			this.checkEdit1.Location = new global::System.Drawing.Point(12, 50);
			this.checkEdit1.Name = "checkEdit1";
			this.checkEdit1.Size = new global::System.Drawing.Size(TextWidth, 20);
			this.checkEdit1.StyleController = this.dataLayoutControl1;
			this.checkEdit1.TabIndex = 4;
			// 
			// dataLayoutControl1
			// 
			this.dataLayoutControl1.AutoSize = true;
			this.dataLayoutControl1.Controls.Add(this.checkEdit1);
			this.dataLayoutControl1.Dock = global::System.Windows.Forms.DockStyle.Fill;
			this.dataLayoutControl1.Location = new global::System.Drawing.Point(0, 0);
			this.dataLayoutControl1.Name = "dataLayoutControl1";
			this.dataLayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new global::System.Drawing.Rectangle(424, 478, 995, 595);
			this.dataLayoutControl1.Root = this.Root;
			this.dataLayoutControl1.Size = new global::System.Drawing.Size(324, 82);
			this.dataLayoutControl1.TabIndex = 0;
			this.dataLayoutControl1.Text = "dataLayoutControl1";
			// 
			// CheckboxInputControl
			// 
			this.AutoScaleDimensions = new global::System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
			this.AutoSize = true;
			this.AutoSizeMode = global::System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.Controls.Add(this.dataLayoutControl1);
			this.Margin = new global::System.Windows.Forms.Padding(0);
			this.Name = "CheckboxInputControl";
			this.Size = new global::System.Drawing.Size(324, 82);
			((global::System.ComponentModel.ISupportInitialize)(this.Root)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.checkEdit1.Properties)).EndInit();
			((global::System.ComponentModel.ISupportInitialize)(this.dataLayoutControl1)).EndInit();
			this.dataLayoutControl1.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion
		
		private IContainer components;
		private LayoutControlGroup Root;
		private LayoutControlItem layoutControlItem1;
		private CheckEdit checkEdit1;
		private DataLayoutControl dataLayoutControl1;

		public const int TextWidth = 300;

		public bool Checked => checkEdit1.Checked;

		static CheckboxInputControl() => global::System.ComponentModel.LicenseManager.Validate(typeof(CheckboxInputControl));

	}
}
