namespace update
{
    partial class update
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(update));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            this.ImgLst = new System.Windows.Forms.ImageList(this.components);
            this.FrmLyo = new System.Windows.Forms.TableLayoutPanel();
            this.PrcFrm = new System.Windows.Forms.GroupBox();
            this.PrcLyo = new System.Windows.Forms.TableLayoutPanel();
            this.SelNon = new System.Windows.Forms.Button();
            this.Label1 = new System.Windows.Forms.Label();
            this.WrkGrd = new System.Windows.Forms.DataGridView();
            this.PrcCol = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.FilCol = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ResCol = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.SrcFil = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.TarFil = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.SrcHlp = new System.Windows.Forms.Button();
            this.SrcLoc = new System.Windows.Forms.TextBox();
            this.LabSrc = new System.Windows.Forms.Label();
            this.ActLab = new System.Windows.Forms.Label();
            this.StartStop = new System.Windows.Forms.Button();
            this.OvrLab = new System.Windows.Forms.Label();
            this.CurLab = new System.Windows.Forms.Label();
            this.OvrBar = new System.Windows.Forms.ProgressBar();
            this.CurBar = new System.Windows.Forms.ProgressBar();
            this.ActFil = new System.Windows.Forms.TextBox();
            this.WebSel = new System.Windows.Forms.Button();
            this.GetZip = new System.Windows.Forms.Button();
            this.LocSel = new System.Windows.Forms.Button();
            this.SelAll = new System.Windows.Forms.Button();
            this.TooTip = new System.Windows.Forms.ToolTip(this.components);
            this.StaBar = new System.Windows.Forms.StatusStrip();
            this.StaLab = new System.Windows.Forms.ToolStripStatusLabel();
            this.FrmLyo.SuspendLayout();
            this.PrcFrm.SuspendLayout();
            this.PrcLyo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.WrkGrd)).BeginInit();
            this.StaBar.SuspendLayout();
            this.SuspendLayout();
            // 
            // ImgLst
            // 
            this.ImgLst.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImgLst.ImageStream")));
            this.ImgLst.TransparentColor = System.Drawing.Color.White;
            this.ImgLst.Images.SetKeyName(0, "FolCls");
            this.ImgLst.Images.SetKeyName(1, "FolInt");
            this.ImgLst.Images.SetKeyName(2, "FolZip");
            this.ImgLst.Images.SetKeyName(3, "check1");
            this.ImgLst.Images.SetKeyName(4, "check0");
            // 
            // FrmLyo
            // 
            this.FrmLyo.ColumnCount = 1;
            this.FrmLyo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.FrmLyo.Controls.Add(this.PrcFrm, 0, 0);
            this.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FrmLyo.Location = new System.Drawing.Point(3, 3);
            this.FrmLyo.Name = "FrmLyo";
            this.FrmLyo.RowCount = 1;
            this.FrmLyo.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.FrmLyo.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 463F));
            this.FrmLyo.Size = new System.Drawing.Size(357, 463);
            this.FrmLyo.TabIndex = 14;
            // 
            // PrcFrm
            // 
            this.PrcFrm.AutoSize = true;
            this.PrcFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.PrcFrm.BackColor = System.Drawing.SystemColors.Control;
            this.PrcFrm.Controls.Add(this.PrcLyo);
            this.PrcFrm.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PrcFrm.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.PrcFrm.ForeColor = System.Drawing.SystemColors.ControlText;
            this.PrcFrm.Location = new System.Drawing.Point(3, 3);
            this.PrcFrm.Name = "PrcFrm";
            this.PrcFrm.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.PrcFrm.Size = new System.Drawing.Size(351, 457);
            this.PrcFrm.TabIndex = 99;
            this.PrcFrm.TabStop = false;
            this.PrcFrm.Text = "Process";
            // 
            // PrcLyo
            // 
            this.PrcLyo.AutoSize = true;
            this.PrcLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.PrcLyo.ColumnCount = 6;
            this.PrcLyo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.PrcLyo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.PrcLyo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.PrcLyo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.PrcLyo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.PrcLyo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.PrcLyo.Controls.Add(this.SelNon, 0, 4);
            this.PrcLyo.Controls.Add(this.Label1, 0, 2);
            this.PrcLyo.Controls.Add(this.WrkGrd, 1, 2);
            this.PrcLyo.Controls.Add(this.SrcHlp, 5, 0);
            this.PrcLyo.Controls.Add(this.SrcLoc, 1, 0);
            this.PrcLyo.Controls.Add(this.LabSrc, 0, 0);
            this.PrcLyo.Controls.Add(this.ActLab, 0, 1);
            this.PrcLyo.Controls.Add(this.StartStop, 2, 1);
            this.PrcLyo.Controls.Add(this.OvrLab, 0, 7);
            this.PrcLyo.Controls.Add(this.CurLab, 0, 6);
            this.PrcLyo.Controls.Add(this.OvrBar, 1, 7);
            this.PrcLyo.Controls.Add(this.CurBar, 1, 6);
            this.PrcLyo.Controls.Add(this.ActFil, 1, 1);
            this.PrcLyo.Controls.Add(this.WebSel, 2, 0);
            this.PrcLyo.Controls.Add(this.GetZip, 4, 0);
            this.PrcLyo.Controls.Add(this.LocSel, 3, 0);
            this.PrcLyo.Controls.Add(this.SelAll, 0, 3);
            this.PrcLyo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PrcLyo.Location = new System.Drawing.Point(3, 16);
            this.PrcLyo.Name = "PrcLyo";
            this.PrcLyo.RowCount = 8;
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26F));
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.PrcLyo.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.PrcLyo.Size = new System.Drawing.Size(345, 438);
            this.PrcLyo.TabIndex = 13;
            // 
            // SelNon
            // 
            this.SelNon.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.SelNon.AutoSize = true;
            this.SelNon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.SelNon.BackColor = System.Drawing.SystemColors.Control;
            this.SelNon.Cursor = System.Windows.Forms.Cursors.Default;
            this.SelNon.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.SelNon.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.SelNon.ForeColor = System.Drawing.SystemColors.ControlText;
            this.SelNon.ImageIndex = 4;
            this.SelNon.ImageList = this.ImgLst;
            this.SelNon.Location = new System.Drawing.Point(23, 104);
            this.SelNon.Margin = new System.Windows.Forms.Padding(2);
            this.SelNon.Name = "SelNon";
            this.SelNon.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.SelNon.Size = new System.Drawing.Size(22, 22);
            this.SelNon.TabIndex = 103;
            this.SelNon.TabStop = false;
            this.SelNon.UseVisualStyleBackColor = true;
            this.SelNon.Click += new System.EventHandler(this.SelNon_Click);
            // 
            // Label1
            // 
            this.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.Label1.AutoSize = true;
            this.Label1.BackColor = System.Drawing.SystemColors.Control;
            this.Label1.Cursor = System.Windows.Forms.Cursors.Default;
            this.Label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.Label1.ForeColor = System.Drawing.SystemColors.ControlText;
            this.Label1.Location = new System.Drawing.Point(16, 56);
            this.Label1.Margin = new System.Windows.Forms.Padding(0);
            this.Label1.Name = "Label1";
            this.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.Label1.Size = new System.Drawing.Size(31, 13);
            this.Label1.TabIndex = 102;
            this.Label1.Text = "Files:";
            this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // WrkGrd
            // 
            this.WrkGrd.AllowUserToAddRows = false;
            this.WrkGrd.AllowUserToDeleteRows = false;
            this.WrkGrd.AllowUserToOrderColumns = true;
            this.WrkGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells;
            this.WrkGrd.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
            this.WrkGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.WrkGrd.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.WrkGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.WrkGrd.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.PrcCol,
            this.FilCol,
            this.ResCol,
            this.SrcFil,
            this.TarFil});
            this.PrcLyo.SetColumnSpan(this.WrkGrd, 5);
            this.WrkGrd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.WrkGrd.Location = new System.Drawing.Point(50, 53);
            this.WrkGrd.Name = "WrkGrd";
            this.WrkGrd.RowHeadersVisible = false;
            this.PrcLyo.SetRowSpan(this.WrkGrd, 4);
            this.WrkGrd.RowTemplate.Height = 18;
            this.WrkGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.WrkGrd.Size = new System.Drawing.Size(292, 346);
            this.WrkGrd.TabIndex = 99;
            this.WrkGrd.TabStop = false;
            this.WrkGrd.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.WrkGrd_CellValueChanged);
            this.WrkGrd.CurrentCellDirtyStateChanged += new System.EventHandler(this.WrkGrd_CurrentCellDirtyStateChanged);
            this.WrkGrd.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(this.WrkGrd_CellEndEdit);
            // 
            // PrcCol
            // 
            this.PrcCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.PrcCol.HeaderText = "*";
            this.PrcCol.MinimumWidth = 3;
            this.PrcCol.Name = "PrcCol";
            this.PrcCol.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.PrcCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            this.PrcCol.Width = 21;
            // 
            // FilCol
            // 
            this.FilCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells;
            this.FilCol.HeaderText = "File";
            this.FilCol.Name = "FilCol";
            this.FilCol.ReadOnly = true;
            this.FilCol.Width = 48;
            // 
            // ResCol
            // 
            this.ResCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            this.ResCol.DefaultCellStyle = dataGridViewCellStyle2;
            this.ResCol.HeaderText = "Results";
            this.ResCol.Name = "ResCol";
            this.ResCol.ReadOnly = true;
            // 
            // SrcFil
            // 
            this.SrcFil.HeaderText = "SrcFil";
            this.SrcFil.Name = "SrcFil";
            this.SrcFil.ReadOnly = true;
            this.SrcFil.Visible = false;
            this.SrcFil.Width = 58;
            // 
            // TarFil
            // 
            this.TarFil.HeaderText = "TarFil";
            this.TarFil.Name = "TarFil";
            this.TarFil.ReadOnly = true;
            this.TarFil.Visible = false;
            this.TarFil.Width = 58;
            // 
            // SrcHlp
            // 
            this.SrcHlp.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.SrcHlp.ImageKey = "(none)";
            this.SrcHlp.ImageList = this.ImgLst;
            this.SrcHlp.Location = new System.Drawing.Point(321, 1);
            this.SrcHlp.Margin = new System.Windows.Forms.Padding(3, 1, 3, 1);
            this.SrcHlp.Name = "SrcHlp";
            this.PrcLyo.SetRowSpan(this.SrcHlp, 2);
            this.SrcHlp.Size = new System.Drawing.Size(21, 48);
            this.SrcHlp.TabIndex = 101;
            this.SrcHlp.TabStop = false;
            this.SrcHlp.Text = "?";
            this.SrcHlp.UseVisualStyleBackColor = true;
            this.SrcHlp.Click += new System.EventHandler(this.SrcHlp_Click);
            // 
            // SrcLoc
            // 
            this.SrcLoc.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.SrcLoc.BackColor = System.Drawing.SystemColors.Control;
            this.SrcLoc.Location = new System.Drawing.Point(50, 1);
            this.SrcLoc.Margin = new System.Windows.Forms.Padding(3, 1, 3, 1);
            this.SrcLoc.Name = "SrcLoc";
            this.SrcLoc.ReadOnly = true;
            this.SrcLoc.Size = new System.Drawing.Size(196, 20);
            this.SrcLoc.TabIndex = 99;
            this.SrcLoc.TabStop = false;
            this.SrcLoc.Text = "...";
            this.TooTip.SetToolTip(this.SrcLoc, "The source location containing the updates.");
            // 
            // LabSrc
            // 
            this.LabSrc.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.LabSrc.AutoSize = true;
            this.LabSrc.BackColor = System.Drawing.SystemColors.Control;
            this.LabSrc.Cursor = System.Windows.Forms.Cursors.Default;
            this.LabSrc.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.LabSrc.ForeColor = System.Drawing.SystemColors.ControlText;
            this.LabSrc.Location = new System.Drawing.Point(3, 5);
            this.LabSrc.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            this.LabSrc.Name = "LabSrc";
            this.LabSrc.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.LabSrc.Size = new System.Drawing.Size(44, 13);
            this.LabSrc.TabIndex = 99;
            this.LabSrc.Text = "Source:";
            this.LabSrc.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // ActLab
            // 
            this.ActLab.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.ActLab.AutoSize = true;
            this.ActLab.BackColor = System.Drawing.SystemColors.Control;
            this.ActLab.Cursor = System.Windows.Forms.Cursors.Default;
            this.ActLab.Enabled = false;
            this.ActLab.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.ActLab.ForeColor = System.Drawing.SystemColors.ControlText;
            this.ActLab.Location = new System.Drawing.Point(7, 30);
            this.ActLab.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            this.ActLab.Name = "ActLab";
            this.ActLab.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.ActLab.Size = new System.Drawing.Size(40, 13);
            this.ActLab.TabIndex = 99;
            this.ActLab.Text = "Active:";
            this.ActLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // StartStop
            // 
            this.StartStop.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.StartStop.AutoSize = true;
            this.StartStop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.StartStop.BackColor = System.Drawing.SystemColors.Control;
            this.PrcLyo.SetColumnSpan(this.StartStop, 3);
            this.StartStop.Cursor = System.Windows.Forms.Cursors.Default;
            this.StartStop.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.StartStop.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.StartStop.ForeColor = System.Drawing.SystemColors.ControlText;
            this.StartStop.Location = new System.Drawing.Point(251, 25);
            this.StartStop.Margin = new System.Windows.Forms.Padding(2);
            this.StartStop.Name = "StartStop";
            this.StartStop.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.StartStop.Size = new System.Drawing.Size(65, 23);
            this.StartStop.TabIndex = 99;
            this.StartStop.TabStop = false;
            this.StartStop.Text = "Start";
            this.StartStop.UseVisualStyleBackColor = true;
            this.StartStop.Click += new System.EventHandler(this.StartStop_Click);
            // 
            // OvrLab
            // 
            this.OvrLab.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.OvrLab.AutoSize = true;
            this.OvrLab.BackColor = System.Drawing.SystemColors.Control;
            this.OvrLab.Cursor = System.Windows.Forms.Cursors.Default;
            this.OvrLab.Enabled = false;
            this.OvrLab.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.OvrLab.ForeColor = System.Drawing.SystemColors.ControlText;
            this.OvrLab.Location = new System.Drawing.Point(4, 422);
            this.OvrLab.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            this.OvrLab.Name = "OvrLab";
            this.OvrLab.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.OvrLab.Size = new System.Drawing.Size(43, 13);
            this.OvrLab.TabIndex = 99;
            this.OvrLab.Text = "Overall:";
            this.OvrLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // CurLab
            // 
            this.CurLab.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.CurLab.AutoSize = true;
            this.CurLab.BackColor = System.Drawing.SystemColors.Control;
            this.CurLab.Cursor = System.Windows.Forms.Cursors.Default;
            this.CurLab.Enabled = false;
            this.CurLab.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.CurLab.ForeColor = System.Drawing.SystemColors.ControlText;
            this.CurLab.Location = new System.Drawing.Point(3, 404);
            this.CurLab.Margin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            this.CurLab.Name = "CurLab";
            this.CurLab.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.CurLab.Size = new System.Drawing.Size(44, 13);
            this.CurLab.TabIndex = 99;
            this.CurLab.Text = "Current:";
            this.CurLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // OvrBar
            // 
            this.OvrBar.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.PrcLyo.SetColumnSpan(this.OvrBar, 5);
            this.OvrBar.Enabled = false;
            this.OvrBar.Location = new System.Drawing.Point(50, 423);
            this.OvrBar.Name = "OvrBar";
            this.OvrBar.Size = new System.Drawing.Size(292, 12);
            this.OvrBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
            this.OvrBar.TabIndex = 99;
            // 
            // CurBar
            // 
            this.CurBar.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.PrcLyo.SetColumnSpan(this.CurBar, 5);
            this.CurBar.Enabled = false;
            this.CurBar.Location = new System.Drawing.Point(50, 405);
            this.CurBar.Name = "CurBar";
            this.CurBar.Size = new System.Drawing.Size(292, 12);
            this.CurBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
            this.CurBar.TabIndex = 99;
            // 
            // ActFil
            // 
            this.ActFil.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.ActFil.BackColor = System.Drawing.SystemColors.Control;
            this.ActFil.Enabled = false;
            this.ActFil.Location = new System.Drawing.Point(50, 26);
            this.ActFil.Margin = new System.Windows.Forms.Padding(3, 1, 3, 1);
            this.ActFil.Name = "ActFil";
            this.ActFil.ReadOnly = true;
            this.ActFil.Size = new System.Drawing.Size(196, 20);
            this.ActFil.TabIndex = 99;
            this.ActFil.TabStop = false;
            this.TooTip.SetToolTip(this.ActFil, "The file currently being processed.");
            // 
            // WebSel
            // 
            this.WebSel.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.WebSel.ImageKey = "FolInt";
            this.WebSel.ImageList = this.ImgLst;
            this.WebSel.Location = new System.Drawing.Point(250, 1);
            this.WebSel.Margin = new System.Windows.Forms.Padding(1);
            this.WebSel.Name = "WebSel";
            this.WebSel.Size = new System.Drawing.Size(21, 21);
            this.WebSel.TabIndex = 99;
            this.WebSel.TabStop = false;
            this.TooTip.SetToolTip(this.WebSel, "Specify the AlreMex server as the source.");
            this.WebSel.UseVisualStyleBackColor = true;
            this.WebSel.Click += new System.EventHandler(this.WebSel_Click);
            // 
            // GetZip
            // 
            this.GetZip.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.GetZip.ImageKey = "FolZip";
            this.GetZip.ImageList = this.ImgLst;
            this.GetZip.Location = new System.Drawing.Point(296, 1);
            this.GetZip.Margin = new System.Windows.Forms.Padding(1);
            this.GetZip.Name = "GetZip";
            this.GetZip.Size = new System.Drawing.Size(21, 21);
            this.GetZip.TabIndex = 99;
            this.GetZip.TabStop = false;
            this.TooTip.SetToolTip(this.GetZip, "Download a ZIP file to extract for a local update source.");
            this.GetZip.UseVisualStyleBackColor = true;
            this.GetZip.Click += new System.EventHandler(this.GetZip_Click);
            // 
            // LocSel
            // 
            this.LocSel.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.LocSel.ImageKey = "FolCls";
            this.LocSel.ImageList = this.ImgLst;
            this.LocSel.Location = new System.Drawing.Point(273, 1);
            this.LocSel.Margin = new System.Windows.Forms.Padding(1);
            this.LocSel.Name = "LocSel";
            this.LocSel.Size = new System.Drawing.Size(21, 21);
            this.LocSel.TabIndex = 99;
            this.LocSel.TabStop = false;
            this.TooTip.SetToolTip(this.LocSel, "Select an update source folder on your computer or network.");
            this.LocSel.UseVisualStyleBackColor = true;
            this.LocSel.Click += new System.EventHandler(this.LocSel_Click);
            // 
            // SelAll
            // 
            this.SelAll.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.SelAll.AutoSize = true;
            this.SelAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.SelAll.BackColor = System.Drawing.SystemColors.Control;
            this.SelAll.Cursor = System.Windows.Forms.Cursors.Default;
            this.SelAll.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.SelAll.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.SelAll.ForeColor = System.Drawing.SystemColors.ControlText;
            this.SelAll.ImageIndex = 3;
            this.SelAll.ImageList = this.ImgLst;
            this.SelAll.Location = new System.Drawing.Point(23, 78);
            this.SelAll.Margin = new System.Windows.Forms.Padding(2);
            this.SelAll.Name = "SelAll";
            this.SelAll.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.SelAll.Size = new System.Drawing.Size(22, 22);
            this.SelAll.TabIndex = 99;
            this.SelAll.TabStop = false;
            this.TooTip.SetToolTip(this.SelAll, "Select All");
            this.SelAll.UseVisualStyleBackColor = true;
            this.SelAll.Click += new System.EventHandler(this.SelAll_Click);
            // 
            // StaBar
            // 
            this.StaBar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.StaLab});
            this.StaBar.Location = new System.Drawing.Point(3, 466);
            this.StaBar.Name = "StaBar";
            this.StaBar.ShowItemToolTips = true;
            this.StaBar.Size = new System.Drawing.Size(357, 22);
            this.StaBar.SizingGrip = false;
            this.StaBar.TabIndex = 15;
            // 
            // StaLab
            // 
            this.StaLab.ForeColor = System.Drawing.SystemColors.ControlText;
            this.StaLab.Name = "StaLab";
            this.StaLab.Size = new System.Drawing.Size(319, 17);
            this.StaLab.Text = "AlreMex Forums (Product Revisions && Additions) Click Here";
            this.StaLab.ToolTipText = "Click to visit the AlreMex forums";
            this.StaLab.Click += new System.EventHandler(this.StaLab_Click);
            // 
            // update
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(363, 491);
            this.Controls.Add(this.FrmLyo);
            this.Controls.Add(this.StaBar);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimumSize = new System.Drawing.Size(375, 425);
            this.Name = "update";
            this.Padding = new System.Windows.Forms.Padding(3);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "AlreMex Check for Updates";
            this.FrmLyo.ResumeLayout(false);
            this.FrmLyo.PerformLayout();
            this.PrcFrm.ResumeLayout(false);
            this.PrcFrm.PerformLayout();
            this.PrcLyo.ResumeLayout(false);
            this.PrcLyo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.WrkGrd)).EndInit();
            this.StaBar.ResumeLayout(false);
            this.StaBar.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        internal System.Windows.Forms.TableLayoutPanel FrmLyo;
        internal System.Windows.Forms.ToolTip TooTip;
        internal System.Windows.Forms.StatusStrip StaBar;
        internal System.Windows.Forms.ToolStripStatusLabel StaLab;
        internal System.Windows.Forms.ImageList ImgLst;
        public System.Windows.Forms.GroupBox PrcFrm;
        internal System.Windows.Forms.TableLayoutPanel PrcLyo;
        public System.Windows.Forms.Label Label1;
        internal System.Windows.Forms.DataGridView WrkGrd;
        internal System.Windows.Forms.Button SrcHlp;
        internal System.Windows.Forms.TextBox SrcLoc;
        public System.Windows.Forms.Label LabSrc;
        public System.Windows.Forms.Label ActLab;
        public System.Windows.Forms.Button StartStop;
        public System.Windows.Forms.Label OvrLab;
        public System.Windows.Forms.Label CurLab;
        internal System.Windows.Forms.ProgressBar OvrBar;
        internal System.Windows.Forms.ProgressBar CurBar;
        internal System.Windows.Forms.TextBox ActFil;
        internal System.Windows.Forms.Button WebSel;
        internal System.Windows.Forms.Button GetZip;
        internal System.Windows.Forms.Button LocSel;
        public System.Windows.Forms.Button SelAll;
        public System.Windows.Forms.Button SelNon;
        internal System.Windows.Forms.DataGridViewCheckBoxColumn PrcCol;
        internal System.Windows.Forms.DataGridViewTextBoxColumn FilCol;
        internal System.Windows.Forms.DataGridViewTextBoxColumn ResCol;
        internal System.Windows.Forms.DataGridViewTextBoxColumn SrcFil;
        internal System.Windows.Forms.DataGridViewTextBoxColumn TarFil;
    }
}
