/*
 * Loads a plug-in's settings from serialised XML text, lets the user edit them, and writes them
 * back as text in the Configuration property. Configurer must run before the form is shown,
 * because it creates the file-system helper and fills the controls. On OK, three steps run in
 * order. The output directory is checked and turned into UNC form. A new settings object is then
 * built from the controls and validated by the plug-in. Only if both pass is that object
 * serialised back into Configuration. The test button and the folder browser run the same
 * directory check.
 */
using Interfaces;
using System;
using System.IO;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using VoluSoft.Kernel;

namespace Plugin_DP_BRAVETRA_03
{
    public partial class frmConfigPlugin_BRAVETRA03 : Form, IDirectPlanningPluginForm
    {
        /// <summary>
        /// The form creates and keeps its own plug-in instance. The title, the description and both
        /// validations go through it, and get_Message is read from it right after each failed
        /// check.
        /// </summary>
        private claPlugin_BRAVETRA03 _oPlugin = new claPlugin_BRAVETRA03();
        /// <summary>
        /// Settings as deserialised by Formulaire_Saisie_Charger; the controls are filled from this
        /// object.
        /// </summary>
        private claXMLConfigPlugin_BRAVETRA03 _oXML_Origine;
        /// <summary>
        /// Rebuilt from the controls on each Formulaire_Controler_Saisie call; this is the object
        /// serialised on a successful OK.
        /// </summary>
        private claXMLConfigPlugin_BRAVETRA03 _oXML_Modifie;

        /// <summary>
        /// Created in Configurer, so a directory check that ran before Configurer would find this
        /// null.
        /// </summary>
        private ClaFileSystemManager _FSManager;

        public frmConfigPlugin_BRAVETRA03()
        {
            InitializeComponent();
        }

        public void Configurer(string Config)
        {
            // Kept as given, so Cancel, closing the window or a failed OK leaves Configuration
            // holding this same text.
            Configuration = Config;
            this.Text = this.Text + " : " + _oPlugin.get_Libelle();
            this.lbl_Description.Text = _oPlugin.get_Description();

            _FSManager = new ClaFileSystemManager();

            Formulaire_Saisie_Charger();
        }
        /// <summary>
        /// Holds the input text after Configurer, and is replaced by the serialised settings only
        /// when OK passes every check.
        /// </summary>
        public string Configuration { get; set; }

        public DialogResult Afficher()
        {
            // Modal; returns OK only through Button1 after a successful save, and Cancel through
            // Button2 or the close box.
            return base.ShowDialog();
        }
        public void Supprimer()
        {
            base.Dispose();
        }
        private void Formulaire_Saisie_Charger()
        {
            claXmlStream oXML = new claXmlStream();
            object oConfig = new claXMLConfigPlugin_BRAVETRA03();
            // If deserialising or the cast throws for any reason, a default settings object is
            // used instead, so the form still opens with default values.
            try
            {
                oXML.Deserialiser(Configuration, ref oConfig);
                _oXML_Origine = (claXMLConfigPlugin_BRAVETRA03)oConfig;
            }
            catch
            {
                _oXML_Origine = new claXMLConfigPlugin_BRAVETRA03();
            }

            this.txt_Repertoire.BoxText = _oXML_Origine.Repertoire_Sortie;
            this.txt_Nom_Fichier.BoxText = _oXML_Origine.Nom_Fichier;
            this.txt_Nb_Mois_Anciennete.SetValue(_oXML_Origine.Nb_Mois_Anciennete);
            this.chk_Temps_Calage.Checked = _oXML_Origine.Renseigner_Temps_Calage;
            this.chk_Temps_Execution.Checked = _oXML_Origine.Renseigner_Temps_Execution;
        }
        private bool Formulaire_Saisie_Enregistrer()
        {
            // Runs first because a successful check rewrites the path box to its UNC form, which
            // Formulaire_Controler_Saisie then copies into the saved settings. Passing true hides only
            // the success message; errors are still shown.
            if (!Formulaire_Controler_Repertoire(true))
            {
                return false;
            }

            if (!Formulaire_Controler_Saisie())
            {
                return false;
            }

            claXmlStream oXML = new claXmlStream();
            // Reached only when both checks pass.
            Configuration = oXML.Serialiser(_oXML_Modifie);
            return true;
        }
        private bool Formulaire_Controler_Saisie()
        {
            // A fresh object on each call, so nothing from an earlier failed attempt carries over.
            _oXML_Modifie = new claXMLConfigPlugin_BRAVETRA03();
            _oXML_Modifie.Repertoire_Sortie = this.txt_Repertoire.BoxText;
            _oXML_Modifie.Nom_Fichier = this.txt_Nom_Fichier.BoxText;
            _oXML_Modifie.Nb_Mois_Anciennete = this.txt_Nb_Mois_Anciennete.GetIntegerValue();
            _oXML_Modifie.Renseigner_Temps_Calage = this.chk_Temps_Calage.Checked;
            _oXML_Modifie.Renseigner_Temps_Execution = this.chk_Temps_Execution.Checked;
            // The validation rules live in the plug-in. When it fails without a message, a generic
            // error is shown instead.
            if (!_oPlugin.Controler_Configuration(_oXML_Modifie))
            {
                if (string.IsNullOrWhiteSpace(_oPlugin.get_Message()))
                {
                    MessageBox.Show(this, "Echec du controle de saisie", "", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                else
                {
                    MessageBox.Show(this, _oPlugin.get_Message(), "", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                return false;
            }
            return true;
        }
        /// <summary>
        /// The checks run in order, each only if the previous one passed, so the message shown is
        /// the first failure's: empty path, then conversion to UNC form, then the plug-in's own
        /// directory check. For example, a blank box sets the "not filled" message and skips both
        /// later steps. Errors are always shown; p_muet only hides the success message.
        /// </summary>
        private bool Formulaire_Controler_Repertoire(bool p_muet)
        {
            string sUNC = "";
            string sErreur = string.Empty;
            bool bResultat = true;

            if (string.IsNullOrWhiteSpace(this.txt_Repertoire.BoxText))
            {
                sErreur = "Le répertoire n'est pas renseigné.  Veuillez choisir un chemin valide.";
                bResultat = false;
            }

            if (bResultat)
            {
                if (!_FSManager.TryConvertToUNC(this.txt_Repertoire.BoxText, ref sUNC))
                {
                    // Tells the two failures apart: a folder that exists but has no UNC form is
                    // reported as not shared, and anything else as an invalid UNC path.
                    if (My.MyProject.Computer.FileSystem.DirectoryExists(this.txt_Repertoire.BoxText))
                    {
                        sErreur = "Ce répertoire n'est pas partagé.";
                    }
                    else
                    {
                        sErreur = "Ce répertoire n'est pas un chemin UNC valide.";
                    }
                    bResultat = false;
                }
            }

            if (bResultat)
            {
                // The box is rewritten before the plug-in check, even if that check then fails, so
                // the plug-in and any later save see the UNC form.
                this.txt_Repertoire.BoxText = sUNC;
            }

            if (bResultat)
            {
                // The plug-in receives the UNC path. Its message becomes the error text, and the
                // generic text is used if that message is blank.
                if (!_oPlugin.Controler_Repertoire(this.txt_Repertoire.BoxText))
                {
                    sErreur = _oPlugin.get_Message();
                    bResultat = false;
                }
            }

            if (bResultat)
            {
                if (!p_muet) MessageBox.Show(this, "Test réussi. Vous avez l'autorisation d'écrire dans ce répertoire.", "", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return true;
            }
            else
            {
                if (string.IsNullOrWhiteSpace(sErreur))
                {
                    MessageBox.Show(this, "Echec du controle de saisie", "", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                else
                {
                    MessageBox.Show(this, sErreur, "", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                return false;
            }
        }

        private void txt_Repertoire_LeftButtonClick(object sender, EventArgs e)
        {
            // Explorer is launched only for a directory that exists. Wait is false, so the call
            // returns without waiting for Explorer to close.
            if (!Directory.Exists(this.txt_Repertoire.BoxText))
            {
                MessageBox.Show(this, "Le répertoire n'existe pas", "", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            Interaction.Shell("explorer \"" + this.txt_Repertoire.BoxText + "\"", AppWinStyle.NormalFocus, false, -1);
        }
        private void txt_Repertoire_RightButtonClick(object sender, EventArgs e)
        {
            // Starts from the current text. On OK, the chosen folder replaces that text and is
            // checked silently, which may turn it into UNC form and shows any error. Focus moves
            // to the file name only when the check passes.
            FolderBrowserDialog oBrowser = new FolderBrowserDialog();
            oBrowser.SelectedPath = this.txt_Repertoire.BoxText;
            oBrowser.Description = "Choisissez le répertoire de sortie des fichiers";

            if (oBrowser.ShowDialog() == DialogResult.OK)
            {
                this.txt_Repertoire.BoxText = oBrowser.SelectedPath;
                if (Formulaire_Controler_Repertoire(true))
                {
                    this.txt_Nom_Fichier.Select();
                    this.txt_Nom_Fichier.Focus();
                }
            }
            oBrowser = null;
        }
        private void btn_Test_Fichier_Click(object sender, EventArgs e)
        {
            // Same check as on OK but with the success message shown; on success it also rewrites
            // the box to UNC form.
            Formulaire_Controler_Repertoire(false);
        }
        private void Button1_Click(object sender, EventArgs e)
        {
            // The dialog stays open when saving fails; the error has already been shown by then.
            if (Formulaire_Saisie_Enregistrer())
            {
                base.DialogResult = DialogResult.OK;
                base.Close();
            }
        }
        private void Button2_Click(object sender, EventArgs e)
        {
            base.DialogResult = DialogResult.Cancel;
            base.Close();
        }
    }
}
