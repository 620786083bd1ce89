using Infragistics.Win.UltraWinPivotGrid.Internal;
namespace Infragistics.Win.UltraWinPivotGrid.DataSelector
{
	partial class MdxDataSelector
	{
		/// <summary> 
		/// Required designer variable.
		/// </summary>

		private System.ComponentModel.IContainer components = null;

		#region Windows Forms Designer generated code

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.Size = new System.Drawing.Size(200, 300);

			this.panel = new SimplePanel();
		    this.panel.Size = this.Size;
			// Made the dock as fill because the panel's preferred size extends in width beyond the control.
			this.panel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.Controls.Add(this.panel);

			this.cboCatalog = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
			this.cboCube = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
			this.tree = new Infragistics.Win.UltraWinTree.UltraTree();
			((System.ComponentModel.ISupportInitialize)(this.cboCatalog)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cboCube)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.tree)).BeginInit();
			this.SuspendLayout();

			//
			// cboCatalog
			//
			this.cboCatalog.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.cboCatalog.Location = new System.Drawing.Point(8, 8);
			this.cboCatalog.Name = "cboCatalog";
			this.cboCatalog.Size = new System.Drawing.Size(184, 21);
			this.cboCatalog.TabIndex = 0;
			//
			// cboCube
			//
			this.cboCube.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.cboCube.Location = new System.Drawing.Point(8, 32);
			this.cboCube.Name = "cboCube";
			this.cboCube.Size = new System.Drawing.Size(184, 21);
			this.cboCube.TabIndex = 1;
			//
			// tree
			//
			this.tree.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
			this.tree.Location = new System.Drawing.Point(8, 56);
			this.tree.Name = "tree";
			this.tree.Size = new System.Drawing.Size(184, 240);
			this.tree.TabIndex = 2;

			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;

			this.panel.Controls.Add(this.tree);
			this.panel.Controls.Add(this.cboCube);
			this.panel.Controls.Add(this.cboCatalog);
			this.Name = "MdxDataSelector";

			((System.ComponentModel.ISupportInitialize)(this.cboCatalog)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cboCube)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.tree)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

        #endregion

		private Infragistics.Win.UltraWinEditors.UltraComboEditor cboCatalog;
		private Infragistics.Win.UltraWinEditors.UltraComboEditor cboCube;
		private Infragistics.Win.UltraWinTree.UltraTree tree;
		private SimplePanel panel;
	}
}
