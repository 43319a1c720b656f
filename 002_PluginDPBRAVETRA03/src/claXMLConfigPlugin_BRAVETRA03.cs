namespace Plugin_DP_BRAVETRA_03
{
    /// <summary>
    /// Deserialised from the plugin's XML configuration string. An empty string leaves the defaults
    /// set in the constructor.
    /// </summary>
    public class claXMLConfigPlugin_BRAVETRA03
    {
        // Nom du répertoire de sortie
        private string _Repertoire_Sortie;
        public string Repertoire_Sortie
        {
            get { return _Repertoire_Sortie; }
            set { _Repertoire_Sortie = value; }
        }

        // Nom du fichier de sortie
        private string _Nom_Fichier;
        public string Nom_Fichier
        {
            get { return _Nom_Fichier; }
            set { _Nom_Fichier = value; }
        }

        // Nombre de mois d'ancienneté pour mesurer les OF
        private int _Nb_Mois_Anciennete;
        /// <summary>
        /// Months subtracted from today to get the age cut-off. The value is not range-checked, so
        /// 0 drops orders whose latest start is today or earlier, and a negative value moves the
        /// cut-off into the future.
        /// </summary>
        public int Nb_Mois_Anciennete
        {
            get { return _Nb_Mois_Anciennete; }
            set { _Nb_Mois_Anciennete = value; }
        }

        // Temps calage renseigné dans le fichier si valeur à true
        private bool _Renseigner_Temps_Calage;
        public bool Renseigner_Temps_Calage
        {
            get { return _Renseigner_Temps_Calage; }
            set { _Renseigner_Temps_Calage = value; }
        }

        // Temps opératoire renseigné dans le fichier si valeur à true
        private bool _Renseigner_Temps_Execution;
        public bool Renseigner_Temps_Execution
        {
            get { return _Renseigner_Temps_Execution; }
            set { _Renseigner_Temps_Execution = value; }
        }

        /// <summary>
        /// Both time columns are off by default, so set-up and run times are written empty unless
        /// they are enabled.
        /// </summary>
        public claXMLConfigPlugin_BRAVETRA03()
        {
            _Repertoire_Sortie = string.Empty;
            _Nom_Fichier = string.Empty;
            _Nb_Mois_Anciennete = 12;  // By Default
            _Renseigner_Temps_Calage = false;  // By Default = off
            _Renseigner_Temps_Execution = false;  // By Default = off
        }
    }
}
