namespace ZPLDemo
{
    partial class Form1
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
            this.button1 = new System.Windows.Forms.Button();
            this.buttonRFID_HL = new System.Windows.Forms.Button();
            this.buttonRFID_HR = new System.Windows.Forms.Button();
            this.buttonRFID_RB = new System.Windows.Forms.Button();
            this.buttonRFID_RR = new System.Windows.Forms.Button();
            this.buttonRFID_RS = new System.Windows.Forms.Button();
            this.buttonRFID_RW = new System.Windows.Forms.Button();
            this.buttonRFID_RZ = new System.Windows.Forms.Button();
            this.buttonRFID_RU = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(43, 68);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(191, 127);
            this.button1.TabIndex = 0;
            this.button1.Text = "button1";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // buttonRFID_HL
            // 
            this.buttonRFID_HL.Location = new System.Drawing.Point(260, 12);
            this.buttonRFID_HL.Name = "buttonRFID_HL";
            this.buttonRFID_HL.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_HL.TabIndex = 1;
            this.buttonRFID_HL.Text = "RFIDTEXT_HL";
            this.buttonRFID_HL.UseVisualStyleBackColor = true;
            this.buttonRFID_HL.Click += new System.EventHandler(this.RFIDTEXT_HL);
            // 
            // buttonRFID_HR
            // 
            this.buttonRFID_HR.Location = new System.Drawing.Point(260, 41);
            this.buttonRFID_HR.Name = "buttonRFID_HR";
            this.buttonRFID_HR.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_HR.TabIndex = 2;
            this.buttonRFID_HR.Text = "RFIDTEXT_HR";
            this.buttonRFID_HR.UseVisualStyleBackColor = true;
            this.buttonRFID_HR.Click += new System.EventHandler(this.RFIDTEXT_HR);
            // 
            // buttonRFID_RB
            // 
            this.buttonRFID_RB.Location = new System.Drawing.Point(260, 70);
            this.buttonRFID_RB.Name = "buttonRFID_RB";
            this.buttonRFID_RB.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_RB.TabIndex = 3;
            this.buttonRFID_RB.Text = "RFIDTEXT_RB";
            this.buttonRFID_RB.UseVisualStyleBackColor = true;
            this.buttonRFID_RB.Click += new System.EventHandler(this.RFIDTEXT_RB);
            // 
            // buttonRFID_RR
            // 
            this.buttonRFID_RR.Location = new System.Drawing.Point(260, 99);
            this.buttonRFID_RR.Name = "buttonRFID_RR";
            this.buttonRFID_RR.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_RR.TabIndex = 4;
            this.buttonRFID_RR.Text = "RFIDTEXT_RR";
            this.buttonRFID_RR.UseVisualStyleBackColor = true;
            this.buttonRFID_RR.Click += new System.EventHandler(this.RFIDTEXT_RR);
            // 
            // buttonRFID_RS
            // 
            this.buttonRFID_RS.Location = new System.Drawing.Point(260, 128);
            this.buttonRFID_RS.Name = "buttonRFID_RS";
            this.buttonRFID_RS.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_RS.TabIndex = 5;
            this.buttonRFID_RS.Text = "RFIDTEXT_RS";
            this.buttonRFID_RS.UseVisualStyleBackColor = true;
            this.buttonRFID_RS.Click += new System.EventHandler(this.RFIDTEXT_RS);
            // 
            // buttonRFID_RW
            // 
            this.buttonRFID_RW.Location = new System.Drawing.Point(260, 157);
            this.buttonRFID_RW.Name = "buttonRFID_RW";
            this.buttonRFID_RW.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_RW.TabIndex = 6;
            this.buttonRFID_RW.Text = "RFIDTEXT_RW";
            this.buttonRFID_RW.UseVisualStyleBackColor = true;
            this.buttonRFID_RW.Click += new System.EventHandler(this.RFIDTEXT_RW);
            // 
            // buttonRFID_RZ
            // 
            this.buttonRFID_RZ.Location = new System.Drawing.Point(260, 186);
            this.buttonRFID_RZ.Name = "buttonRFID_RZ";
            this.buttonRFID_RZ.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_RZ.TabIndex = 7;
            this.buttonRFID_RZ.Text = "RFIDTEXT_RZ";
            this.buttonRFID_RZ.UseVisualStyleBackColor = true;
            this.buttonRFID_RZ.Click += new System.EventHandler(this.RFIDTEXT_RZ);
            // 
            // buttonRFID_RU
            // 
            this.buttonRFID_RU.Location = new System.Drawing.Point(260, 215);
            this.buttonRFID_RU.Name = "buttonRFID_RU";
            this.buttonRFID_RU.Size = new System.Drawing.Size(120, 23);
            this.buttonRFID_RU.TabIndex = 8;
            this.buttonRFID_RU.Text = "RFIDTEXT_RU";
            this.buttonRFID_RU.UseVisualStyleBackColor = true;
            this.buttonRFID_RU.Click += new System.EventHandler(this.RFIDTEXT_RU);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(400, 262);
            this.Controls.Add(this.button1);
            this.Controls.Add(this.buttonRFID_HL);
            this.Controls.Add(this.buttonRFID_HR);
            this.Controls.Add(this.buttonRFID_RB);
            this.Controls.Add(this.buttonRFID_RR);
            this.Controls.Add(this.buttonRFID_RS);
            this.Controls.Add(this.buttonRFID_RW);
            this.Controls.Add(this.buttonRFID_RZ);
            this.Controls.Add(this.buttonRFID_RU);
            this.Name = "Form1";
            this.Text = "Form1";
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Button buttonRFID_HL;
        private System.Windows.Forms.Button buttonRFID_HR;
        private System.Windows.Forms.Button buttonRFID_RB;
        private System.Windows.Forms.Button buttonRFID_RR;
        private System.Windows.Forms.Button buttonRFID_RS;
        private System.Windows.Forms.Button buttonRFID_RW;
        private System.Windows.Forms.Button buttonRFID_RZ;
        private System.Windows.Forms.Button buttonRFID_RU;
    }
}
