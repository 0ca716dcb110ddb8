using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;

namespace PluginManager
{
    partial class frmMain
    {
        #region Variable Definitions

        private System.Windows.Forms.Panel pnlControls;
        private System.Windows.Forms.ListView lvwPlugins;
        private System.Windows.Forms.Button btnExit;
        private System.Windows.Forms.Button btnConfigure;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ColumnHeader columnHeader4;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;

        #endregion

        #region Initialize Form

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
            this.pnlControls = new System.Windows.Forms.Panel();
            this.btnExit = new System.Windows.Forms.Button();
            this.btnConfigure = new System.Windows.Forms.Button();
            this.lvwPlugins = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.pnlControls.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlControls
            // 
            this.pnlControls.Controls.Add(this.btnExit);
            this.pnlControls.Controls.Add(this.btnConfigure);
            this.pnlControls.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlControls.Location = new System.Drawing.Point(0, 302);
            this.pnlControls.Name = "pnlControls";
            this.pnlControls.Size = new System.Drawing.Size(544, 56);
            this.pnlControls.TabIndex = 0;
            // 
            // btnExit
            // 
            this.btnExit.Location = new System.Drawing.Point(440, 16);
            this.btnExit.Name = "btnExit";
            this.btnExit.Size = new System.Drawing.Size(96, 24);
            this.btnExit.TabIndex = 1;
            this.btnExit.Text = "Exit";
            this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
            // 
            // btnConfigure
            // 
            this.btnConfigure.Location = new System.Drawing.Point(8, 16);
            this.btnConfigure.Name = "btnConfigure";
            this.btnConfigure.Size = new System.Drawing.Size(96, 24);
            this.btnConfigure.TabIndex = 0;
            this.btnConfigure.Text = "Configure";
            this.btnConfigure.Click += new System.EventHandler(this.btnConfigure_Click);
            // 
            // lvwPlugins
            // 
            this.lvwPlugins.Activation = System.Windows.Forms.ItemActivation.OneClick;
            this.lvwPlugins.AllowColumnReorder = true;
            this.lvwPlugins.AutoArrange = false;
            this.lvwPlugins.CheckBoxes = true;
            this.lvwPlugins.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3,
            this.columnHeader4});
            this.lvwPlugins.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvwPlugins.FullRowSelect = true;
            this.lvwPlugins.GridLines = true;
            this.lvwPlugins.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvwPlugins.HideSelection = false;
            this.lvwPlugins.LabelWrap = false;
            this.lvwPlugins.Location = new System.Drawing.Point(0, 0);
            this.lvwPlugins.MultiSelect = false;
            this.lvwPlugins.Name = "lvwPlugins";
            this.lvwPlugins.Size = new System.Drawing.Size(544, 302);
            this.lvwPlugins.TabIndex = 1;
            this.lvwPlugins.UseCompatibleStateImageBehavior = false;
            this.lvwPlugins.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Name";
            this.columnHeader1.Width = 134;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Version";
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Author";
            this.columnHeader3.Width = 88;
            // 
            // columnHeader4
            // 
            this.columnHeader4.Text = "Description";
            this.columnHeader4.Width = 247;
            // 
            // frmMain
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(544, 358);
            this.Controls.Add(this.lvwPlugins);
            this.Controls.Add(this.pnlControls);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "GameEx Plugin Manager - By Sam Example";
            this.Load += new System.EventHandler(this.frmMain_Load);
            this.pnlControls.ResumeLayout(false);
            this.ResumeLayout(false);

        }



        #endregion
    }
}
