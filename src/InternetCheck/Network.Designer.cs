namespace InternetCheck
{
    partial class Network
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Network));
            this.txtLAN = new System.Windows.Forms.TextBox();
            this.txtWAN = new System.Windows.Forms.TextBox();
            this.txtRouter = new System.Windows.Forms.TextBox();
            this.lblHead = new System.Windows.Forms.Label();
            this.lblLAN = new System.Windows.Forms.Label();
            this.lblWAN = new System.Windows.Forms.Label();
            this.lblRouter = new System.Windows.Forms.Label();
            this.lblDNS = new System.Windows.Forms.Label();
            this.txtDNS = new System.Windows.Forms.TextBox();
            this.linkLabel1 = new System.Windows.Forms.LinkLabel();
            this.hlpLAN = new System.Windows.Forms.LinkLabel();
            this.hlpWAN = new System.Windows.Forms.LinkLabel();
            this.hlpRouter = new System.Windows.Forms.LinkLabel();
            this.hlpDNS = new System.Windows.Forms.LinkLabel();
            this.btnClose = new System.Windows.Forms.Button();
            this.txtMsg = new System.Windows.Forms.TextBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.pageSetupDialog1 = new System.Windows.Forms.PageSetupDialog();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // txtLAN
            // 
            this.txtLAN.Location = new System.Drawing.Point(23, 94);
            this.txtLAN.Name = "txtLAN";
            this.txtLAN.ReadOnly = true;
            this.txtLAN.Size = new System.Drawing.Size(100, 20);
            this.txtLAN.TabIndex = 0;
            // 
            // txtWAN
            // 
            this.txtWAN.Location = new System.Drawing.Point(23, 151);
            this.txtWAN.Name = "txtWAN";
            this.txtWAN.ReadOnly = true;
            this.txtWAN.Size = new System.Drawing.Size(100, 20);
            this.txtWAN.TabIndex = 1;
            // 
            // txtRouter
            // 
            this.txtRouter.Location = new System.Drawing.Point(23, 208);
            this.txtRouter.Name = "txtRouter";
            this.txtRouter.ReadOnly = true;
            this.txtRouter.Size = new System.Drawing.Size(100, 20);
            this.txtRouter.TabIndex = 2;
            // 
            // lblHead
            // 
            this.lblHead.AutoSize = true;
            this.lblHead.Location = new System.Drawing.Point(20, 46);
            this.lblHead.Name = "lblHead";
            this.lblHead.Size = new System.Drawing.Size(0, 13);
            this.lblHead.TabIndex = 3;
            // 
            // lblLAN
            // 
            this.lblLAN.AutoSize = true;
            this.lblLAN.Location = new System.Drawing.Point(20, 78);
            this.lblLAN.Name = "lblLAN";
            this.lblLAN.Size = new System.Drawing.Size(31, 13);
            this.lblLAN.TabIndex = 4;
            this.lblLAN.Text = "LAN:";
            // 
            // lblWAN
            // 
            this.lblWAN.AutoSize = true;
            this.lblWAN.Location = new System.Drawing.Point(20, 135);
            this.lblWAN.Name = "lblWAN";
            this.lblWAN.Size = new System.Drawing.Size(36, 13);
            this.lblWAN.TabIndex = 5;
            this.lblWAN.Text = "WAN:";
            // 
            // lblRouter
            // 
            this.lblRouter.AutoSize = true;
            this.lblRouter.Location = new System.Drawing.Point(20, 191);
            this.lblRouter.Name = "lblRouter";
            this.lblRouter.Size = new System.Drawing.Size(56, 13);
            this.lblRouter.TabIndex = 6;
            this.lblRouter.Text = "ROUTER:";
            // 
            // lblDNS
            // 
            this.lblDNS.AutoSize = true;
            this.lblDNS.Location = new System.Drawing.Point(20, 250);
            this.lblDNS.Name = "lblDNS";
            this.lblDNS.Size = new System.Drawing.Size(33, 13);
            this.lblDNS.TabIndex = 7;
            this.lblDNS.Text = "DNS:";
            this.lblDNS.DoubleClick += new System.EventHandler(this.lblDNS_DoubleClick);
            // 
            // txtDNS
            // 
            this.txtDNS.Location = new System.Drawing.Point(23, 266);
            this.txtDNS.Multiline = true;
            this.txtDNS.Name = "txtDNS";
            this.txtDNS.ReadOnly = true;
            this.txtDNS.Size = new System.Drawing.Size(100, 37);
            this.txtDNS.TabIndex = 8;
            // 
            // linkLabel1
            // 
            this.linkLabel1.AutoSize = true;
            this.linkLabel1.LinkArea = new System.Windows.Forms.LinkArea(6, 13);
            this.linkLabel1.Location = new System.Drawing.Point(23, 334);
            this.linkLabel1.Name = "linkLabel1";
            this.linkLabel1.Size = new System.Drawing.Size(236, 17);
            this.linkLabel1.TabIndex = 9;
            this.linkLabel1.TabStop = true;
            this.linkLabel1.Text = "Click IXTEVIK Solutions to Purchase Paid Version";
            this.linkLabel1.UseCompatibleTextRendering = true;
            this.linkLabel1.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkLabel1_LinkClicked);
            // 
            // hlpLAN
            // 
            this.hlpLAN.AutoSize = true;
            this.hlpLAN.Location = new System.Drawing.Point(201, 78);
            this.hlpLAN.Name = "hlpLAN";
            this.hlpLAN.Size = new System.Drawing.Size(35, 13);
            this.hlpLAN.TabIndex = 10;
            this.hlpLAN.TabStop = true;
            this.hlpLAN.Text = "Help?";
            this.hlpLAN.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.hlpLAN_LinkClicked);
            // 
            // hlpWAN
            // 
            this.hlpWAN.AutoSize = true;
            this.hlpWAN.Location = new System.Drawing.Point(201, 135);
            this.hlpWAN.Name = "hlpWAN";
            this.hlpWAN.Size = new System.Drawing.Size(35, 13);
            this.hlpWAN.TabIndex = 11;
            this.hlpWAN.TabStop = true;
            this.hlpWAN.Text = "Help?";
            this.hlpWAN.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.hlpWAN_LinkClicked);
            // 
            // hlpRouter
            // 
            this.hlpRouter.AutoSize = true;
            this.hlpRouter.Location = new System.Drawing.Point(201, 191);
            this.hlpRouter.Name = "hlpRouter";
            this.hlpRouter.Size = new System.Drawing.Size(35, 13);
            this.hlpRouter.TabIndex = 12;
            this.hlpRouter.TabStop = true;
            this.hlpRouter.Text = "Help?";
            this.hlpRouter.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.hlpRouter_LinkClicked);
            // 
            // hlpDNS
            // 
            this.hlpDNS.AutoSize = true;
            this.hlpDNS.Location = new System.Drawing.Point(201, 250);
            this.hlpDNS.Name = "hlpDNS";
            this.hlpDNS.Size = new System.Drawing.Size(35, 13);
            this.hlpDNS.TabIndex = 13;
            this.hlpDNS.TabStop = true;
            this.hlpDNS.Text = "Help?";
            this.hlpDNS.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.hlpDNS_LinkClicked);
            // 
            // btnClose
            // 
            this.btnClose.Location = new System.Drawing.Point(23, 372);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(75, 23);
            this.btnClose.TabIndex = 14;
            this.btnClose.Text = "Close";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // txtMsg
            // 
            this.txtMsg.Location = new System.Drawing.Point(70, 222);
            this.txtMsg.Multiline = true;
            this.txtMsg.Name = "txtMsg";
            this.txtMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtMsg.Size = new System.Drawing.Size(189, 109);
            this.txtMsg.TabIndex = 15;
            this.txtMsg.Visible = false;
            // 
            // pictureBox1
            // 
            this.pictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
            this.pictureBox1.Location = new System.Drawing.Point(70, 12);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(129, 23);
            this.pictureBox1.TabIndex = 16;
            this.pictureBox1.TabStop = false;
            // 
            // Network
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Lavender;
            this.ClientSize = new System.Drawing.Size(275, 407);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.txtMsg);
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.hlpDNS);
            this.Controls.Add(this.hlpRouter);
            this.Controls.Add(this.hlpWAN);
            this.Controls.Add(this.hlpLAN);
            this.Controls.Add(this.linkLabel1);
            this.Controls.Add(this.txtDNS);
            this.Controls.Add(this.lblDNS);
            this.Controls.Add(this.lblRouter);
            this.Controls.Add(this.lblWAN);
            this.Controls.Add(this.lblLAN);
            this.Controls.Add(this.lblHead);
            this.Controls.Add(this.txtRouter);
            this.Controls.Add(this.txtWAN);
            this.Controls.Add(this.txtLAN);
            this.Name = "Network";
            this.Text = "IXTEVIK - Internet Checker";
            this.Load += new System.EventHandler(this.Network_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.TextBox txtLAN;
        private System.Windows.Forms.TextBox txtWAN;
        private System.Windows.Forms.TextBox txtRouter;
        private System.Windows.Forms.Label lblHead;
        private System.Windows.Forms.Label lblLAN;
        private System.Windows.Forms.Label lblWAN;
        private System.Windows.Forms.Label lblRouter;
        private System.Windows.Forms.Label lblDNS;
        private System.Windows.Forms.TextBox txtDNS;
        private System.Windows.Forms.LinkLabel linkLabel1;
        private System.Windows.Forms.LinkLabel hlpLAN;
        private System.Windows.Forms.LinkLabel hlpWAN;
        private System.Windows.Forms.LinkLabel hlpRouter;
        private System.Windows.Forms.LinkLabel hlpDNS;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.TextBox txtMsg;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.PageSetupDialog pageSetupDialog1;
    }
}
