/*
 * Exports tasks to a pipe-separated text file, one line per task whose OF is recent enough.
 * Initialiser loads the XML configuration and checks the output directory and file name, and the
 * status becomes initialized only when both checks pass. Demarrer_Traitement makes two passes over
 * the task list. The first groups tasks by the OF code taken from each ERP identifier and
 * aggregates dates per OF in a dictionary. The second walks the tasks in Identifiant_ERP order,
 * keeps those whose OF passes the age filter and writes one line each, opening the file only on
 * the first kept task and deleting it if processing is stopped or fails.
 */
using Interfaces;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using VoluSoft.Kernel;

namespace Plugin_DP_BRAVETRA_03
{
    /// <summary>
    /// Plugin entry point. The host reads its results through get_Message and the status field,
    /// since the processing methods return nothing.
    /// </summary>
    public class claPlugin_BRAVETRA03 : IDirectPlanningPlugin
    {
        // Contient la configuration du plugin
        claXMLConfigPlugin_BRAVETRA03 _oXMLConfig;

        // Fichier CSV de sortie
        claCsvStreamWriter _sw;

        /// <summary>
        /// Cut-off date recomputed at each run: an OF is written only if its latest task start is
        /// strictly after this date.
        /// </summary>
        private DateTime _Date_limite;
        /// <summary>
        /// Per-run aggregate keyed by the OF code from f_Extraire_OF, rebuilt from scratch in
        /// f_Traitement before any line is written.
        /// </summary>
        Dictionary<string, claOF> _Dic_OF;

        // Pour l'extraction des éléments dans l'identifiant ERP
        Regex _regex_dossier;
        /// <summary>
        /// For an identifier like A1-B2-C3-D4-E5/10 this captures A1-B2-C3. \w does not match a
        /// hyphen, so each segment is one run of letters, digits or underscores.
        /// </summary>
        Regex _regex_OF;
        /// <summary>
        /// For A1-B2-C3-D4-E5/10 this captures A1-B2-C3-D4-E5 and 10. There is no end anchor, so
        /// trailing characters after the slash are allowed.
        /// </summary>
        Regex _regex_sous_OF;

        // Message du plugin
        private string _Message;

        // Statut du plugin
        private eStatutActivationPlugin _Statut;

        // Nom du fichier de sortie
        string _FileName;

        // Permet de savoir si une demande d'arrêt du traitement a été demandée
        bool _blnArret_Demande;

        // Permet de savoir si le fichier de sortie a déjà été ouvert
        bool _blnFichier_Ouvert;



        /// <summary>
        /// Returned as-is by get_Version.
        /// </summary>
        private const string VERSION_PLUGIN = "1.0.5";
        /// <summary>
        /// Code-page name passed to Encoding.GetEncoding when the output file is created.
        /// </summary>
        private const string ENCODING = "ISO-8859-15";

        /// <summary>
        /// Builds a default configuration so that _oXMLConfig is never null, even before
        /// Initialiser is called.
        /// </summary>
        public claPlugin_BRAVETRA03()
        {
            _oXMLConfig = new claXMLConfigPlugin_BRAVETRA03();

            // Regex pour extraire la première partie de l'identifiant de tâche (avant la barre)
            _regex_dossier = new Regex(@"^(\w+)-\w+-\w+-\w+-\w+\/\w+");

            // Regex pour extraire l'OF de l'identifiant de tâche
            _regex_OF = new Regex(@"^(\w+-\w+-\w+)-\w+-\w+\/\w+");

            // Regex pour extraire le sous-OF (avant et après la barre) de l'identifiant de tâche
            _regex_sous_OF = new Regex(@"^(\w+-\w+-\w+-\w+-\w+)\/(\w+)");

            // Initial state: not initialized, no file name, no stop request and no open file.
            _Message = string.Empty;
            _Statut = eStatutActivationPlugin.statutNonInitialise;
            _FileName = string.Empty;
            _blnArret_Demande = false;
            _blnFichier_Ouvert = false;
        }


        public string get_Description()
        {
            return "Création d'un fichier d'interface pour DirectPlanning";
        }
        public string get_GUID()
        {
            return "3b9d7fb3-5f7a-45e4-9ca3-06a3ed55a19f";
        }
        public string get_Libelle()
        {
            return "DP--> Prileza";
        }
        public sbyte get_TypePlugin()
        {
            return (sbyte)eTypePlugin.DirectPlanning;
        }
        public sbyte get_Declencheur()
        {
            return (sbyte)eDeclencheurPlugin.Post_lancement;
        }
        public string get_Message()
        {
            return _Message;
        }
        public string get_Version()
        {
            return VERSION_PLUGIN;
        }
        public int get_Delai_Execution_Maximum()
        {
            // 1 heure
            return 3600;
        }

        /// <summary>
        /// Returns a new configuration form on each call.
        /// </summary>
        public IDirectPlanningPluginForm Creer_Formulaire_ConfigForm(ref Form Formulaire_Parent)
        {
            return new frmConfigPlugin_BRAVETRA03();
        }

        /// <summary>
        /// Status and message are reset first, so a failed call leaves the status not initialized
        /// with the error text from loading or checking. An empty p_config yields defaults with an
        /// empty directory, which Controler_Repertoire then rejects.
        /// </summary>
        public void Initialiser(string p_config)
        {
            _Statut = eStatutActivationPlugin.statutNonInitialise;
            _Message = string.Empty;

            // The second if is nested without braces, so the configuration is checked only after
            // it loads.
            if (f_Charger_Configuration(p_config) == true)
            if (f_Controler_Configuration() == true)
            {
                _Statut = eStatutActivationPlugin.statutInitialise;
            }
        }

        /// <summary>
        /// Clears the stop flag so that a stop requested during an earlier run does not cut this
        /// one short. Any exception escaping f_Traitement sets the error status.
        /// </summary>
        public void Demarrer_Traitement(List<Tache> ListeTaches)
        {
            _Message = string.Empty;
            _blnArret_Demande = false;

            try
            {
                f_Traitement(ListeTaches);
            }
            catch (Exception ex)
            {
                _Statut = eStatutActivationPlugin.statutArreteErreur;
                _Message = ex.Message;
            }
        }

        /// <summary>
        /// Only raises a flag. The second pass checks it before each task, so the current line is
        /// finished, and f_Traitement then deletes the file.
        /// </summary>
        public void Arreter_Traitement(bool Immediat)
        {
            _blnArret_Demande = true;
        }

        public event EventHandler PresenceElements;


        /// <summary>
        /// Replaces the active configuration with the given object and runs the same checks as
        /// Initialiser. f_Controler_Fichier may append .txt to that object's Nom_Fichier.
        /// </summary>
        public bool Controler_Configuration(claXMLConfigPlugin_BRAVETRA03 p_oXMLConfig)
        {
            this._oXMLConfig = p_oXMLConfig;
            return f_Controler_Configuration();
        }


        /// <summary>
        /// The OF dictionary must be complete before any line is written, because each line shows
        /// dates aggregated over every task of its OF. That is why the list is traversed twice.
        /// </summary>
        private void f_Traitement(List<Tache> ListeTaches)
        {
            Tache oTache = null;
            claOF oOF = null;

            _Dic_OF = new Dictionary<string, claOF>();
            _blnFichier_Ouvert = false;
            // The file name has already been checked, and given an extension if needed, by
            // f_Controler_Fichier during initialization.
            _FileName = Path.Combine(_oXMLConfig.Repertoire_Sortie, _oXMLConfig.Nom_Fichier);

            // Calcul de la date minimale de début de tâche pour faire le filtre sur l'ancienneté de l'OF
            _Date_limite = DateTime.Today.AddMonths(-_oXMLConfig.Nb_Mois_Anciennete);

            // Construction du dictionnaires des OF en cours
            try
            {
                // oTache is kept outside the loop so that the catch block can name the task that
                // failed.
                foreach (Tache oTache_Courante in ListeTaches)
                {
                    oTache = oTache_Courante;
                    f_Ajouter_OF(oTache);
                }
            }
            catch (Exception ex)
            {
                _Statut = eStatutActivationPlugin.statutArreteErreur;
                _Message = "[Construction dictionnaire OF - Tache #" + oTache.Identifiant + "] " + ex.Message;
                if (_blnFichier_Ouvert == true)
                {
                    _sw.Close();
                }
                return;
            }
            

            // Traitement des tâches
            try
            {
                // Lines are written in Identifiant_ERP order, not in the order of the host's list.
                foreach (Tache oTache_Courante in ListeTaches.OrderBy(x => x.Identifiant_ERP))
                {
                    oTache = oTache_Courante;

                    // The stop flag is read before each task. Lines already written are discarded
                    // below by deleting the file.
                    if (_blnArret_Demande == true)
                    {
                        break;
                    }

                    // f_Filtrer_Tache also returns the aggregated OF that f_Traiter_Tache needs
                    // for the expedition date column.
                    if (f_Filtrer_Tache(oTache, out oOF) == true)
                    {
                        f_Traiter_Tache(oTache, oOF);
                    }
                }
            }
            catch (Exception ex)
            {
                _Statut = eStatutActivationPlugin.statutArreteErreur;
                _Message = "[Traitement - Tache #" + oTache.Identifiant + "] " + ex.Message;
                if (_blnFichier_Ouvert == true)
                {
                    _sw.Close();
                    // A failure mid-write leaves no partial file: it is closed and then deleted.
                    File.Delete(_FileName);
                }
                return;
            }

            // Fermeture du fichier s'il a été ouvert, suppression si le traitement a été interrompu
            if (_blnFichier_Ouvert == true)
            {
                // Closing before deletion releases the file handle held by the writer.
                _sw.Close();

                if (_blnArret_Demande == true)
                {
                    File.Delete(_FileName);
                    _Message = "Le traitement a été interrompu. Le fichier d'export n'a pas été créé.";
                }
                else
                {
                    _Message = "Le fichier d'export a été créé.";
                }               
            }
            else
            {
                // The file is opened only when the first task passes the filter, so this branch
                // means no line was written and no file exists.
                _Message = "Aucune tâche ne correspond aux critères de sélection. Le fichier d'export n'a pas été créé.";
            }

            // Retour à l'état initialisé
            _Statut = eStatutActivationPlugin.statutInitialise;

        }



        /// <summary>
        /// Tasks without an extractable OF code are ignored. For an existing OF, Date_debut_max
        /// keeps the latest task start and Date_fin_plus_tard_max keeps the latest imposed end
        /// taken only from tasks that have no following task in their routing. Termine becomes
        /// false as soon as any of the OF's tasks is not finished.
        /// </summary>
        private void f_Ajouter_OF(Tache p_tache)
        {
            string strIdentifiant;
            string strOF;
            claOF oOF;

            strIdentifiant = p_tache.Identifiant_ERP.ToString();
            strOF = f_Extraire_OF(strIdentifiant);

            if (string.IsNullOrWhiteSpace(strOF) == false)
            {
                if (_Dic_OF.ContainsKey(strOF) == true)
                {
                    // OF déjà dans le dictionnaire
                    oOF = _Dic_OF[strOF];

                    // Date de debut à prendre en compte
                    if (DateTime.Compare(p_tache.Date_Debut_Tache, oOF.Date_debut_max) > 0)
                    {
                        // Example: tasks of one OF starting on the 3rd and on the 10th leave the
                        // 10th, whatever their order in the list.
                        oOF.Date_debut_max = p_tache.Date_Debut_Tache;
                    }

                    // Date de fin impérative si nous sommes sur la dernière tâche de la gamme
                    if ((p_tache.Gamme_Taches_Suivantes.Count == 0) &&
                        (DateTime.Compare(p_tache.Date_Fin_Plus_Tard_Imposee, oOF.Date_fin_plus_tard_max) > 0))
                    {
                        // Only last routing tasks count. An OF whose tasks all have successors
                        // keeps DateTime.MinValue, which f_Traiter_Tache writes as an empty field.
                        oOF.Date_fin_plus_tard_max = p_tache.Date_Fin_Plus_Tard_Imposee;
                    }

                    if (p_tache.Tache_Terminee == false)
                    {
                        oOF.Termine = false;
                    }
                }
                else
                {
                    // Ajout dans le dictionnaire
                    oOF = new claOF();
                    oOF.Date_debut_max = p_tache.Date_Debut_Tache;
                    if (p_tache.Gamme_Taches_Suivantes.Count == 0)
                    {
                        oOF.Date_fin_plus_tard_max = p_tache.Date_Fin_Plus_Tard_Imposee;
                    }
                    else
                    {
                        // DateTime.MinValue marks "no last task seen yet". Any later last task
                        // compares greater and replaces it.
                        oOF.Date_fin_plus_tard_max = DateTime.MinValue;
                    }
                    oOF.Termine = p_tache.Tache_Terminee;
                    _Dic_OF.Add(strOF, oOF);
                }
            }
        }



        /// <summary>
        /// Returns true only when the task has an OF code, that code is in the dictionary and the
        /// OF's latest start is after _Date_limite. p_OF is null whenever the code is missing or
        /// unknown.
        /// </summary>
        private bool f_Filtrer_Tache(Tache p_tache, out claOF p_OF)
        {
            string strIdentifiant;
            string strOF;
            bool blnResultat;

            strIdentifiant = p_tache.Identifiant_ERP.ToString();
            strOF = f_Extraire_OF(strIdentifiant);

            if (string.IsNullOrWhiteSpace(strOF) == true)
            {
                p_OF = null;
                blnResultat = false;
            }
            else
            {
                // vérification dans le dictionnaire que l'OF n'est pas déjà passé ou abandonné
                if (_Dic_OF.ContainsKey(strOF) == false)
                {
                    p_OF = null;
                    blnResultat = false;
                }
                else
                {
                    // Contrôle de l'ancienneté de l'OF
                    p_OF = _Dic_OF[strOF];
                    // The comparison is "<= 0", so a start exactly equal to the cut-off is
                    // excluded. With Nb_Mois_Anciennete at 12, an OF whose latest start was a year
                    // and a day ago is skipped.
                    if (DateTime.Compare(p_OF.Date_debut_max, _Date_limite) <= 0)
                    {
                        blnResultat = false;
                    }
                    else
                    {
                        blnResultat = true;
                    }
                }
            }

            return blnResultat;
        }

        /// <summary>
        /// Returns an empty string for a blank identifier, for one containing '#', or when the
        /// pattern fails. Callers treat empty as "no OF" and skip the task.
        /// </summary>
        private string f_Extraire_OF(string p_Id_ERP)
        {
            string strOF;

            if (string.IsNullOrWhiteSpace(p_Id_ERP) == true)
            {
                strOF = string.Empty;
            }
            else if (p_Id_ERP.Contains("#") == true)
            {
                // On n'extrait pas les tâches composées par le réseau
                strOF = string.Empty;
            }
            else
            {
                Match oMatch = _regex_OF.Match(p_Id_ERP);
                if (oMatch.Success && oMatch.Groups.Count > 1)
                {
                    strOF = oMatch.Groups[1].Value;
                }
                else
                {
                    strOF = string.Empty;
                }
            }

            return strOF;
        }

        /// <summary>
        /// No blank check here: it is reached only for tasks that already passed f_Extraire_OF. It
        /// returns empty when the pattern fails.
        /// </summary>
        private string f_Extraire_Dossier(string p_Id_ERP)
        {
            Match oMatch = _regex_dossier.Match(p_Id_ERP);
            if (oMatch.Success && oMatch.Groups.Count > 1)
            {
                return oMatch.Groups[1].Value;
            }
            else
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Returns the part before the slash and puts the part after it into p_Operation. For
        /// A1-B2-C3-D4-E5/10x the group is "10x", which fails TryParse, so the operation becomes 0.
        /// On no match the result is empty with 0.
        /// </summary>
        private string f_Extraire_sous_OF(string p_Id_ERP, ref int p_Operation)
        {
            Match oMatch = _regex_sous_OF.Match(p_Id_ERP);
            if (oMatch.Success && oMatch.Groups.Count > 2)
            {
                if (int.TryParse(oMatch.Groups[2].Value, out p_Operation) == false)
                {
                    p_Operation = 0;
                }

                return oMatch.Groups[1].Value;
            }
            else
            {
                p_Operation = 0;
                return string.Empty;
            }
        }

        /// <summary>
        /// The tests are ordered, so Terminée wins over Commencée, and Non planifiée applies only
        /// to tasks that are neither finished nor started.
        /// </summary>
        private string f_Definir_Etat_Operation(Tache p_tache)
        {
            string strEtat;

            if (p_tache.Tache_Terminee == true)
            {
                strEtat = "Terminée";
            }
            else if (p_tache.Tache_Commencee == true)
            {
                strEtat = "Commencée";
            }
            else if (p_tache.Tache_Planifiee == false)
            {
                strEtat = "Non planifiée";
            }
            else
            {
                strEtat = "Non commencée";
            }

            return strEtat;
        }

        /// <summary>
        /// Each call writes exactly one line of 15 values. Every branch adds exactly one value per
        /// column, so the order of AddValue calls is the file layout, and moving or adding one
        /// shifts every later column.
        /// </summary>
        private void f_Traiter_Tache(Tache p_tache, claOF p_OF)
        {
            string strIdentifiant;
            int lngNumero_operation = 0;
            TimeSpan objSpan;
            double dblTemps_standard;
            bool xBlnSousTraitance;

            strIdentifiant = p_tache.Identifiant_ERP.ToString();
            // The test is case-insensitive through ToUpper, so a code starting with "str-" also
            // counts as subcontracting and gets empty time columns.
            xBlnSousTraitance = p_tache.Code_Operation.ToUpper().StartsWith("STR-");


            // The file is created lazily, on the first task that passes the filter in the current
            // run.
            if (_blnFichier_Ouvert == false)
            {
                // Ouverture du ficher en écriture
                _sw = new claCsvStreamWriter(_FileName, "|", Encoding.GetEncoding(ENCODING), false);
                _sw.ReplaceSeparatorInValues = true;
                _sw.ExtraLineEndSeparator = true;
                _blnFichier_Ouvert = true;
            }

            // OF - NumOF
            _sw.AddValue(f_Extraire_sous_OF(strIdentifiant, ref lngNumero_operation));

            // OF - NumDossier
            _sw.AddValue(f_Extraire_Dossier(strIdentifiant));

            // OF - DateLimiteExpedition
            if (DateTime.Compare(p_OF.Date_fin_plus_tard_max, DateTime.MinValue) == 0)
            {
                _sw.AddValue(string.Empty);
            }
            else
            {
                _sw.AddValue(p_OF.Date_fin_plus_tard_max.ToString("dd/MM/yyyy"));
            }

            // Tâche - Numero d'opération
            _sw.AddValue(lngNumero_operation.ToString());

            // Tâche - CodeOperation
            _sw.AddValue(p_tache.Code_Operation);

            // Tâche - Centre de charge
            _sw.AddValue(p_tache.Machine.Code);
            
            // Tâche - DureeSpec (temps calage) passé à 0 si STR
            if (xBlnSousTraitance == true || _oXMLConfig.Renseigner_Temps_Calage == false)
            {
                // Temps de calage renseigné par défaut -> modifié le 19-12-22 pour optionner le paramètre
                _sw.AddValue(string.Empty);
            }
            else
            {
                // Duree_Reglage_Prevue is taken as minutes and written in hours with two decimals
                // under the invariant culture, so 90 minutes gives "1.50" whatever the machine's
                // locale.
                objSpan = new TimeSpan(0, p_tache.Duree_Reglage_Prevue, 0);
                _sw.AddValue(string.Format(CultureInfo.InvariantCulture, "{0:0.00}", objSpan.TotalHours));
            }


            // Tâche - TempsOperatoireStdSecondes (passé à 0 si STR)
            if (xBlnSousTraitance == true || _oXMLConfig.Renseigner_Temps_Execution == false || p_tache.Quantite_Operatoire_GVC == 0)
            {
                // Temps opératoire standar renseigné par défaut -> modifié le 19-12-22 pour optionner le paramètre
                _sw.AddValue(string.Empty);
            }
            else
            {
                // Planned passage minutes are converted to seconds per unit: 30 minutes for 400
                // units gives 1800 / 400 = "4.50000".
                objSpan = new TimeSpan(0, p_tache.Duree_Passage_Prevue, 0);
                dblTemps_standard = objSpan.TotalSeconds;
                dblTemps_standard = dblTemps_standard / p_tache.Quantite_Operatoire_GVC;
                _sw.AddValue(string.Format(CultureInfo.InvariantCulture, "{0:0.00000}", dblTemps_standard));
            }

            // Tâche - TempsPasse
            _sw.AddValue("0");  // modifié le 15/12/22 pour renseigner systématiquement à 0 le volume déjà traité

            // Tâche - QteRealisee
            _sw.AddValue(p_tache.Quantite_Operatoire_GVC.ToString());

            // Tâche - DateDebutPrevisionnel
            _sw.AddValue(p_tache.Date_Debut_Tache.ToString("dd/MM/yyyy HH:mm"));

            // Tâche - DateFinPrevisionnel
            _sw.AddValue(p_tache.Date_Fin_Tache.ToString("dd/MM/yyyy HH:mm"));

            // Tâche - Temps preparation
            if (p_tache.Entite(4).Zone_Configurable_1 == null)
            {
                // A null zone is written as "0" rather than left empty.
                _sw.AddValue("0");
            }
            else
            {
                _sw.AddValue(p_tache.Entite(4).Zone_Configurable_1.ToString());
            }

            // Tâche - Etat
            _sw.AddValue(f_Definir_Etat_Operation(p_tache));

            // Tâche - Commentaire
            _sw.AddValue(p_tache.Lib_Alerte_Manuelle);
            // Ends the record. The next task's values start a new line.
            _sw.NewLine();
        }






        /// <summary>
        /// Charger la configuration du plugin dans _oXMLConfig
        /// </summary>
        /// <param name="p_Config">XML contenant la configuration du plugin</param>
        private bool f_Charger_Configuration(string p_Config)
        {
            claXmlStream oXmlStream;


            oXmlStream = new claXmlStream();
            _oXMLConfig = new claXMLConfigPlugin_BRAVETRA03();

            if (string.IsNullOrWhiteSpace(p_Config) == true)
            {
                return true;
            }
            else
            {

                try
                {
                    // Deserialiser takes the object by ref, so the default instance is passed in
                    // and the result is cast back.
                    object oConfig = _oXMLConfig;
                    oXmlStream.Deserialiser(p_Config, ref oConfig);
                    _oXMLConfig = (claXMLConfigPlugin_BRAVETRA03)oConfig;
                }
                catch (Exception ex)
                {
                    _Message = "Erreur chargement configuration : " + ex.Message;
                    return false;
                }
                return true;

            }
        }

        /// <summary>
        /// Runs the directory check and then the file-name check, stopping at the first failure.
        /// The message left by the failing check explains the rejection.
        /// </summary>
        private bool f_Controler_Configuration()
        {
            _Message = "";
            if (Controler_Repertoire(this._oXMLConfig.Repertoire_Sortie) == false)
            {
                return false;
            }
            if (f_Controler_Fichier() == false)
            {
                return false;
            }
            
            return true;
        }

        /// <summary>
        /// Vérifier que le répertoire de sortie est accesible
        /// </summary>
        public bool Controler_Repertoire(string p_Repertoire_Sortie)
        {
            _Message = "";
            if (string.IsNullOrWhiteSpace(p_Repertoire_Sortie) == true)
            {
                _Message = "Le répertoire n'est pas renseigné.  Veuillez choisir un chemin valide.";
                return false;
            }
            if (My.MyProject.Computer.FileSystem.DirectoryExists(p_Repertoire_Sortie) == false)
            {
                _Message = "Ce répertoire n'existe pas.  Veuillez choisir un chemin valide.";
                return false;
            }
            string NomFichierTemporaire = "temp.txt";
            if (FileTools.CanWrite(Path.Combine(p_Repertoire_Sortie, NomFichierTemporaire)) == false)
            {
                _Message = "Les droits d'écriture ne sont pas suffisants dans ce répertoire.  Veuillez choisir un chemin valide.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// The invalid-character test runs before the extension is added. A name with no dot gets
        /// ".txt", so "export" becomes "export.txt", while "export.v2" is kept unchanged.
        /// </summary>
        private bool f_Controler_Fichier()
        {
            if (string.IsNullOrWhiteSpace(_oXMLConfig.Nom_Fichier) == true)
            {
                _Message = "Veuillez renseigner le nom du fichier";
                return false;
            }
            foreach (char invalid in Path.GetInvalidFileNameChars())
            {
                if (this._oXMLConfig.Nom_Fichier.Contains(invalid.ToString()))
                {
                     _Message = "Le nom du fichier contient des caractères non autorisés";
                    return false;
                }
            }

            // Ajout de l'extension
            if (_oXMLConfig.Nom_Fichier.Contains(".") == false)
            {
                _oXMLConfig.Nom_Fichier = _oXMLConfig.Nom_Fichier + ".txt";
            }

            return true;
        }




        /// <summary>
        /// Aggregated values for one OF, filled by f_Ajouter_OF in the first pass and read by
        /// f_Filtrer_Tache and f_Traiter_Tache in the second.
        /// </summary>
        private class claOF
        {
            private DateTime _Date_debut_max;
            private DateTime _Date_fin_plus_tard_max;
            private bool _Termine;

            public DateTime Date_debut_max
            {
                get { return _Date_debut_max; }
                set { _Date_debut_max = value; }
            }
            public DateTime Date_fin_plus_tard_max
            {
                get { return _Date_fin_plus_tard_max; }
                set { _Date_fin_plus_tard_max = value; }
            }
            public bool Termine
            {
                get { return _Termine; }
                set { _Termine = value; }
            }
        }
    }
}
