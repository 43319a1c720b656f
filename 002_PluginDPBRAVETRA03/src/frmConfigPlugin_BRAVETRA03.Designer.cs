namespace Plugin_DP_BRAVETRA_03
{
    partial class frmConfigPlugin_BRAVETRA03
    {
        /// <summary>
        /// Required by the Windows Form Designer
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Form overrides dispose to clean up the component list.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmConfigPlugin_BRAVETRA03));
            this.Button2 = new System.Windows.Forms.Button();
            this.Button1 = new System.Windows.Forms.Button();
            this.lbl_Description = new System.Windows.Forms.Label();
            this.txt_Repertoire = new VoluSoft.Controls.VSTextBox();
            this.btn_Test_Fichier = new System.Windows.Forms.Button();
            this.txt_Nom_Fichier = new VoluSoft.Controls.VSTextBox();
            this.txt_Nb_Mois_Anciennete = new VoluSoft.Controls.VSUniteTextBox();
            this.chk_Temps_Calage = new System.Windows.Forms.CheckBox();
            this.chk_Temps_Execution = new System.Windows.Forms.CheckBox();
            this.lbl_Repertoire = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // Button2
            // 
            this.Button2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Button2.Location = new System.Drawing.Point(513, 333);
            this.Button2.Name = "Button2";
            this.Button2.Size = new System.Drawing.Size(87, 23);
            this.Button2.TabIndex = 9;
            this.Button2.Text = "Annuler";
            this.Button2.UseVisualStyleBackColor = true;
            this.Button2.Click += new System.EventHandler(this.Button2_Click);
            // 
            // Button1
            // 
            this.Button1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Button1.Location = new System.Drawing.Point(399, 333);
            this.Button1.Name = "Button1";
            this.Button1.Size = new System.Drawing.Size(92, 23);
            this.Button1.TabIndex = 8;
            this.Button1.Text = "OK";
            this.Button1.UseVisualStyleBackColor = true;
            this.Button1.Click += new System.EventHandler(this.Button1_Click);
            // 
            // lbl_Description
            // 
            this.lbl_Description.AutoSize = true;
            this.lbl_Description.ForeColor = System.Drawing.Color.Blue;
            this.lbl_Description.Location = new System.Drawing.Point(37, 31);
            this.lbl_Description.Name = "lbl_Description";
            this.lbl_Description.Size = new System.Drawing.Size(22, 13);
            this.lbl_Description.TabIndex = 0;
            this.lbl_Description.Text = "xxx";
            // 
            // lbl_Repertoire
            // 
            this.lbl_Repertoire.AutoSize = true;
            this.lbl_Repertoire.Location = new System.Drawing.Point(16, 70);
            this.lbl_Repertoire.Name = "lbl_Repertoire";
            this.lbl_Repertoire.Size = new System.Drawing.Size(105, 13);
            this.lbl_Repertoire.TabIndex = 1;
            this.lbl_Repertoire.Text = "Répertoire de sortie :";
            // 
            // txt_Repertoire
            // 
            this.txt_Repertoire.Autoscaling = true;
            this.txt_Repertoire.BoxLeft = 20;
            this.txt_Repertoire.BoxWidth = 577;
            this.txt_Repertoire.LabelFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txt_Repertoire.LabelUnderLine = false;
            this.txt_Repertoire.LbtnImage = ((System.Drawing.Image)(resources.GetObject("txt_Repertoire.LbtnImage")));
            this.txt_Repertoire.LbtnVisible = true;
            this.txt_Repertoire.Location = new System.Drawing.Point(12, 89);
            this.txt_Repertoire.MinValue = int.MinValue;
            this.txt_Repertoire.Name = "txt_Repertoire";
            this.txt_Repertoire.RbtnImage = ((System.Drawing.Image)(resources.GetObject("txt_Repertoire.RbtnImage")));
            this.txt_Repertoire.RbtnVisible = true;
            this.txt_Repertoire.ShowTooltipOnText = true;
            this.txt_Repertoire.Size = new System.Drawing.Size(597, 20);
            this.txt_Repertoire.TabIndex = 2;
            this.txt_Repertoire.ToolTipLButton = "";
            this.txt_Repertoire.ToolTipRButton = "";
            this.txt_Repertoire.ToolTipRButton2 = "";
            this.txt_Repertoire.LeftButtonClick += new System.EventHandler(this.txt_Repertoire_LeftButtonClick);
            this.txt_Repertoire.RightButtonClick += new System.EventHandler(this.txt_Repertoire_RightButtonClick);
            // 
            // btn_Test_Fichier
            // 
            this.btn_Test_Fichier.Location = new System.Drawing.Point(173, 118);
            this.btn_Test_Fichier.Name = "btn_Test_Fichier";
            this.btn_Test_Fichier.Size = new System.Drawing.Size(256, 23);
            this.btn_Test_Fichier.TabIndex = 3;
            this.btn_Test_Fichier.Text = "Vérifier les droits en écriture dans ce répertoire";
            this.btn_Test_Fichier.UseVisualStyleBackColor = true;
            this.btn_Test_Fichier.Click += new System.EventHandler(this.btn_Test_Fichier_Click);
            // 
            // txt_Nom_Fichier
            // 
            this.txt_Nom_Fichier.BoxLeft = 200;
            this.txt_Nom_Fichier.BoxWidth = 200;
            this.txt_Nom_Fichier.LabelFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txt_Nom_Fichier.LabelText = "Nom du fichier de sortie :";
            this.txt_Nom_Fichier.Location = new System.Drawing.Point(12, 160);
            this.txt_Nom_Fichier.Name = "txt_Nom_Fichier";
            this.txt_Nom_Fichier.Size = new System.Drawing.Size(431, 20);
            this.txt_Nom_Fichier.TabIndex = 4;
            // 
            // txt_Nb_Mois_Anciennete
            // 
            this.txt_Nb_Mois_Anciennete.Autoscaling = true;
            this.txt_Nb_Mois_Anciennete.BoxDataType = VoluSoft.Controls.eUniteBoxDataType.eNumerique;
            this.txt_Nb_Mois_Anciennete.BoxLeft = 200;
            this.txt_Nb_Mois_Anciennete.BoxText = "12";
            this.txt_Nb_Mois_Anciennete.BoxWidth = 40;
            this.txt_Nb_Mois_Anciennete.LabelFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txt_Nb_Mois_Anciennete.LabelText = "Ancienneté maximale des OF :";
            this.txt_Nb_Mois_Anciennete.LabelUnite = "mois";
            this.txt_Nb_Mois_Anciennete.Location = new System.Drawing.Point(12, 200);
            this.txt_Nb_Mois_Anciennete.MaxValue = 9999;
            this.txt_Nb_Mois_Anciennete.Name = "txt_Nb_Mois_Anciennete";
            this.txt_Nb_Mois_Anciennete.Size = new System.Drawing.Size(431, 20);
            this.txt_Nb_Mois_Anciennete.TabIndex = 5;
            this.txt_Nb_Mois_Anciennete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txt_Nb_Mois_Anciennete.Valeur = ((long)(12));
            this.txt_Nb_Mois_Anciennete.ZeroValue = VoluSoft.Controls.eTextBoxZero.eZeroImpossible;
            // 
            // chk_Temps_Calage
            // 
            this.chk_Temps_Calage.AutoSize = true;
            this.chk_Temps_Calage.Location = new System.Drawing.Point(16, 240);
            this.chk_Temps_Calage.Name = "chk_Temps_Calage";
            this.chk_Temps_Calage.TabIndex = 6;
            this.chk_Temps_Calage.Text = "Renseigner le temps de calage";
            this.chk_Temps_Calage.UseVisualStyleBackColor = true;
            // 
            // chk_Temps_Execution
            // 
            this.chk_Temps_Execution.AutoSize = true;
            this.chk_Temps_Execution.Location = new System.Drawing.Point(16, 270);
            this.chk_Temps_Execution.Name = "chk_Temps_Execution";
            this.chk_Temps_Execution.TabIndex = 7;
            this.chk_Temps_Execution.Text = "Renseigner le temps opératoire";
            this.chk_Temps_Execution.UseVisualStyleBackColor = true;
            // 
            // frmConfigPlugin_BRAVETRA03
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(617, 368);
            this.Controls.Add(this.chk_Temps_Execution);
            this.Controls.Add(this.chk_Temps_Calage);
            this.Controls.Add(this.txt_Nb_Mois_Anciennete);
            this.Controls.Add(this.txt_Nom_Fichier);
            this.Controls.Add(this.lbl_Repertoire);
            this.Controls.Add(this.btn_Test_Fichier);
            this.Controls.Add(this.txt_Repertoire);
            this.Controls.Add(this.lbl_Description);
            this.Controls.Add(this.Button2);
            this.Controls.Add(this.Button1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmConfigPlugin_BRAVETRA03";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Configuration du Plugin";
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Button Button2;
        private System.Windows.Forms.Button Button1;
        private System.Windows.Forms.Label lbl_Description;
        private VoluSoft.Controls.VSTextBox txt_Repertoire;
        private System.Windows.Forms.Button btn_Test_Fichier;
        private VoluSoft.Controls.VSTextBox txt_Nom_Fichier;
        private VoluSoft.Controls.VSUniteTextBox txt_Nb_Mois_Anciennete;
        private System.Windows.Forms.CheckBox chk_Temps_Calage;
        private System.Windows.Forms.CheckBox chk_Temps_Execution;
        private System.Windows.Forms.Label lbl_Repertoire;
    }
}
