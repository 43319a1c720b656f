// Stand-in for the production-planning host: does the host's part and no more.
//   Host.exe configurer <plug-in dll> <settings file>
//   Host.exe lancer <plug-in dll> <settings file> <tasks file>
using Interfaces;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

static class Program
{
    [STAThread]
    static int Main(string[] args)
    {
        if (args.Length < 3 || (args[0] != "configurer" && args[0] != "lancer") || (args[0] == "lancer" && args.Length < 4))
        {
            Console.Error.WriteLine("Usage : Host.exe configurer <dll> <configuration> | lancer <dll> <configuration> <tâches>");
            return 2;
        }
        // Les dépendances du plug-in sont cherchées dans son dossier
        AppDomain.CurrentDomain.AssemblyResolve += (sender, e) =>
        {
            string strFichier = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(args[1])), new AssemblyName(e.Name).Name + ".dll");
            return File.Exists(strFichier) ? Assembly.LoadFrom(strFichier) : null;
        };
        Type oType = Assembly.LoadFrom(args[1]).GetExportedTypes().First(t => !t.IsAbstract && typeof(IDirectPlanningPlugin).IsAssignableFrom(t));
        IDirectPlanningPlugin oPlugin = (IDirectPlanningPlugin)Activator.CreateInstance(oType);
        Console.WriteLine("Libellé : " + oPlugin.get_Libelle());
        Console.WriteLine("Version : " + oPlugin.get_Version());
        Console.WriteLine("GUID : " + oPlugin.get_GUID());
        Console.WriteLine("Description : " + oPlugin.get_Description());
        Console.WriteLine("Type : " + (eTypePlugin)oPlugin.get_TypePlugin());
        Console.WriteLine("Déclencheur : " + (eDeclencheurPlugin)oPlugin.get_Declencheur());
        Console.WriteLine("Durée maximale : " + oPlugin.get_Delai_Execution_Maximum() + " s");
        string strConfiguration = File.Exists(args[2]) ? File.ReadAllText(args[2]) : string.Empty;

        if (args[0] == "configurer")
        {
            Form oParent = null;
            IDirectPlanningPluginForm oForm = oPlugin.Creer_Formulaire_ConfigForm(ref oParent);
            oForm.Configurer(strConfiguration);
            if (oForm.Afficher() == DialogResult.OK)
            {
                File.WriteAllText(args[2], oForm.Configuration);
                Console.WriteLine("Configuration enregistrée dans " + args[2]);
            }
            oForm.Supprimer();
            return 0;
        }

        oPlugin.Initialiser(strConfiguration);
        if (!string.IsNullOrEmpty(oPlugin.get_Message()))
        {
            Console.WriteLine(oPlugin.get_Message());
            return 1;
        }
        List<Tache> oTaches = Lire_Taches(args[3]);
        Thread oTraitement = new Thread(() => oPlugin.Demarrer_Traitement(oTaches));
        Console.CancelKeyPress += (sender, e) => { e.Cancel = true; oPlugin.Arreter_Traitement(true); };
        oTraitement.Start();
        if (!oTraitement.Join(oPlugin.get_Delai_Execution_Maximum() * 1000))
        {
            oPlugin.Arreter_Traitement(true);
            oTraitement.Join();
        }
        Console.WriteLine(oPlugin.get_Message());
        return 0;
    }

    // Une tâche par ligne, champs séparés par ';' (voir le README)
    static List<Tache> Lire_Taches(string p_Fichier)
    {
        var oTaches = new List<Tache>();
        var oSuivantes = new Dictionary<Tache, string>();
        foreach (string strLigne in File.ReadAllLines(p_Fichier).Where(l => l.Trim().Length > 0))
        {
            string[] c = strLigne.Split(';');
            var oTache = new Tache
            {
                Identifiant = int.Parse(c[0]),
                Identifiant_ERP = c[1],
                Code_Operation = c[2],
                Machine = new Machine { Code = c[3] },
                Date_Debut_Tache = Lire_Date(c[4]),
                Date_Fin_Tache = Lire_Date(c[5]),
                Date_Fin_Plus_Tard_Imposee = Lire_Date(c[6]),
                Duree_Reglage_Prevue = int.Parse(c[7]),
                Duree_Passage_Prevue = int.Parse(c[8]),
                Quantite_Operatoire_GVC = int.Parse(c[9]),
                Tache_Commencee = c[10] == "1",
                Tache_Terminee = c[11] == "1",
                Tache_Planifiee = c[12] == "1",
                Lib_Alerte_Manuelle = c[15]
            };
            if (c[14].Length > 0)
            {
                oTache.Entite(4).Zone_Configurable_1 = c[14];
            }
            oSuivantes[oTache] = c[13];
            oTaches.Add(oTache);
        }
        foreach (var oPaire in oSuivantes)
        {
            foreach (string strId in oPaire.Value.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                oPaire.Key.Gamme_Taches_Suivantes.Add(oTaches.First(t => t.Identifiant == int.Parse(strId)));
            }
        }
        return oTaches;
    }

    static DateTime Lire_Date(string p_Date)
    {
        return DateTime.ParseExact(p_Date, "dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture);
    }
}
