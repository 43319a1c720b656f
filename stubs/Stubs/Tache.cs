// Stand-in for the host's plug-in contract (namespace Interfaces): a planned task as the host hands it to a plug-in.
using System;
using System.Collections.Generic;

namespace Interfaces
{
    public class Tache
    {
        private readonly Dictionary<int, Entite> _Entites = new Dictionary<int, Entite>();

        public int Identifiant { get; set; }
        public string Identifiant_ERP { get; set; }
        public string Code_Operation { get; set; }
        public Machine Machine { get; set; } = new Machine();
        public DateTime Date_Debut_Tache { get; set; }
        public DateTime Date_Fin_Tache { get; set; }
        public DateTime Date_Fin_Plus_Tard_Imposee { get; set; }
        public int Duree_Reglage_Prevue { get; set; }
        public int Duree_Passage_Prevue { get; set; }
        public int Quantite_Operatoire_GVC { get; set; }
        public bool Tache_Commencee { get; set; }
        public bool Tache_Terminee { get; set; }
        public bool Tache_Planifiee { get; set; }
        public List<Tache> Gamme_Taches_Suivantes { get; } = new List<Tache>();
        public string Lib_Alerte_Manuelle { get; set; }

        // Entité de rang n rattachée à la tâche, créée vide au premier appel
        public Entite Entite(int n)
        {
            if (!_Entites.ContainsKey(n))
            {
                _Entites[n] = new Entite();
            }
            return _Entites[n];
        }
    }
}
