using App.Resources;

namespace TalteRex.Licencias.Formulario
{
    partial class FrmLic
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
            this.linkContact = new System.Windows.Forms.LinkLabel();
            this.labelMessage = new System.Windows.Forms.Label();
            this.labelKeyCaption = new System.Windows.Forms.Label();
            this.buttonActivate = new System.Windows.Forms.Button();
            this.textKey = new System.Windows.Forms.TextBox();
            this.labelInstructions = new System.Windows.Forms.Label();
            this.labelCodeCaption = new System.Windows.Forms.Label();
            this.buttonValidate = new System.Windows.Forms.Button();
            this.textCode = new System.Windows.Forms.TextBox();
            this.labelTitle = new System.Windows.Forms.Label();
            this.pictureLogo = new System.Windows.Forms.PictureBox();
            this.labelCompanyName = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.pictureLogo)).BeginInit();
            this.SuspendLayout();
            // 
            // linkContact
            // 
            this.linkContact.Location = new System.Drawing.Point(131, 179);
            this.linkContact.Name = StringTable.DecodeString(33001);
            this.linkContact.Size = new System.Drawing.Size(450, 20);
            this.linkContact.TabIndex = 147;
            this.linkContact.TabStop = true;
            this.linkContact.Text = StringTable.DecodeString(33026);
            this.linkContact.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelMessage
            // 
            this.labelMessage.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelMessage.Location = new System.Drawing.Point(131, 134);
            this.labelMessage.Name = StringTable.DecodeString(33123);
            this.labelMessage.Size = new System.Drawing.Size(450, 40);
            this.labelMessage.TabIndex = 146;
            this.labelMessage.Text = StringTable.DecodeString(33136);
            this.labelMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelKeyCaption
            // 
            this.labelKeyCaption.AutoSize = true;
            this.labelKeyCaption.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelKeyCaption.Location = new System.Drawing.Point(134, 114);
            this.labelKeyCaption.Name = StringTable.DecodeString(33438);
            this.labelKeyCaption.Size = new System.Drawing.Size(117, 13);
            this.labelKeyCaption.TabIndex = 145;
            this.labelKeyCaption.Text = StringTable.DecodeString(33451);
            // 
            // buttonActivate
            // 
            this.buttonActivate.Enabled = false;
            this.buttonActivate.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.buttonActivate.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonActivate.Location = new System.Drawing.Point(501, 108);
            this.buttonActivate.Name = StringTable.DecodeString(33492);
            this.buttonActivate.Size = new System.Drawing.Size(80, 25);
            this.buttonActivate.TabIndex = 144;
            this.buttonActivate.Text = StringTable.DecodeString(33513);
            this.buttonActivate.UseVisualStyleBackColor = true;
            this.buttonActivate.Click += new System.EventHandler(this.BTNAceKey_Click);
            // 
            // textKey
            // 
            this.textKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.textKey.Enabled = false;
            this.textKey.Location = new System.Drawing.Point(289, 109);
            this.textKey.MaxLength = 6;
            this.textKey.Name = StringTable.DecodeString(33528);
            this.textKey.Size = new System.Drawing.Size(206, 22);
            this.textKey.TabIndex = 143;
            // 
            // labelInstructions
            // 
            this.labelInstructions.Location = new System.Drawing.Point(134, 64);
            this.labelInstructions.Name = StringTable.DecodeString(33545);
            this.labelInstructions.Size = new System.Drawing.Size(450, 40);
            this.labelInstructions.TabIndex = 142;
            this.labelInstructions.Text = StringTable.DecodeString(33558);
            this.labelInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // labelCodeCaption
            // 
            this.labelCodeCaption.AutoSize = true;
            this.labelCodeCaption.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelCodeCaption.Location = new System.Drawing.Point(134, 34);
            this.labelCodeCaption.Name = StringTable.DecodeString(33750);
            this.labelCodeCaption.Size = new System.Drawing.Size(136, 13);
            this.labelCodeCaption.TabIndex = 141;
            this.labelCodeCaption.Text = StringTable.DecodeString(33763);
            this.labelCodeCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // buttonValidate
            // 
            this.buttonValidate.Enabled = false;
            this.buttonValidate.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.buttonValidate.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.buttonValidate.Location = new System.Drawing.Point(501, 28);
            this.buttonValidate.Name = StringTable.DecodeString(33810);
            this.buttonValidate.Size = new System.Drawing.Size(80, 25);
            this.buttonValidate.TabIndex = 140;
            this.buttonValidate.Text = StringTable.DecodeString(33835);
            this.buttonValidate.UseVisualStyleBackColor = true;
            this.buttonValidate.Click += new System.EventHandler(this.btnAC_Click);
            // 
            // textCode
            // 
            this.textCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.textCode.Location = new System.Drawing.Point(289, 29);
            this.textCode.MaxLength = 40;
            this.textCode.Name = StringTable.DecodeString(33854);
            this.textCode.Size = new System.Drawing.Size(206, 22);
            this.textCode.TabIndex = 139;
            // 
            // labelTitle
            // 
            this.labelTitle.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelTitle.Location = new System.Drawing.Point(134, -1);
            this.labelTitle.Name = StringTable.DecodeString(31019);
            this.labelTitle.Size = new System.Drawing.Size(450, 20);
            this.labelTitle.TabIndex = 138;
            this.labelTitle.Text = StringTable.DecodeString(33871);
            this.labelTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pictureLogo
            // 
            this.pictureLogo.Image = LogoResources.LogoTotalAPP;
            this.pictureLogo.Location = new System.Drawing.Point(16, 34);
            this.pictureLogo.Name = StringTable.DecodeString(31111);
            this.pictureLogo.Size = new System.Drawing.Size(100, 102);
            this.pictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictureLogo.TabIndex = 137;
            this.pictureLogo.TabStop = false;
            // 
            // labelCompanyName
            // 
            this.labelCompanyName.AutoSize = true;
            this.labelCompanyName.BackColor = System.Drawing.Color.White;
            this.labelCompanyName.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelCompanyName.ForeColor = System.Drawing.Color.Black;
            this.labelCompanyName.Location = new System.Drawing.Point(134, 207);
            this.labelCompanyName.Name = StringTable.DecodeString(34033);
            this.labelCompanyName.Size = new System.Drawing.Size(55, 13);
            this.labelCompanyName.TabIndex = 148;
            this.labelCompanyName.Text = StringTable.DecodeString(34033);
            // 
            // FrmLic
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(600, 229);
            this.Controls.Add(this.labelCompanyName);
            this.Controls.Add(this.linkContact);
            this.Controls.Add(this.labelMessage);
            this.Controls.Add(this.labelKeyCaption);
            this.Controls.Add(this.buttonActivate);
            this.Controls.Add(this.textKey);
            this.Controls.Add(this.labelInstructions);
            this.Controls.Add(this.labelCodeCaption);
            this.Controls.Add(this.buttonValidate);
            this.Controls.Add(this.textCode);
            this.Controls.Add(this.labelTitle);
            this.Controls.Add(this.pictureLogo);
            this.Font = new System.Drawing.Font(StringTable.DecodeString(30940), 8.25F);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.MinimizeBox = false;
            this.Name = StringTable.DecodeString(34052);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = StringTable.DecodeString(31225);
            this.Load += new System.EventHandler(this.FrmLic_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pictureLogo)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        internal System.Windows.Forms.LinkLabel linkContact;
        internal System.Windows.Forms.Label labelMessage;
        internal System.Windows.Forms.Label labelKeyCaption;
        internal System.Windows.Forms.Button buttonActivate;
        internal System.Windows.Forms.TextBox textKey;
        internal System.Windows.Forms.Label labelInstructions;
        internal System.Windows.Forms.Label labelCodeCaption;
        internal System.Windows.Forms.Button buttonValidate;
        internal System.Windows.Forms.TextBox textCode;
        internal System.Windows.Forms.Label labelTitle;
        internal System.Windows.Forms.PictureBox pictureLogo;
        internal System.Windows.Forms.Label labelCompanyName;
    }
}
