/*
 * Exercises the BRAVETRA03 plugin from the outside: its configuration dialog, its check of the
 * saved settings, and the export file it writes from a list of tasks. Each test instance gets its
 * own temporary folder, which is created in the constructor and deleted with its contents in
 * Dispose. Config, T and Exporter build the settings, the tasks and the run, so most tests only
 * state inputs and the expected pipe-separated fields.
 */
using Interfaces;
using Plugin_DP_BRAVETRA_03;
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using VoluSoft.Kernel;
using Xunit;

public class claPlugin_BRAVETRA03Tests : IDisposable
{
    readonly string _Dossier = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
    /// <summary>
    /// Yesterday at 08:00 is recent enough to pass the order-age check, which Orders_pass_when...
    /// places twelve months back.
    /// </summary>
    static readonly DateTime Hier = DateTime.Today.AddDays(-1).AddHours(8);

    public claPlugin_BRAVETRA03Tests() { Directory.CreateDirectory(_Dossier); }
    public void Dispose() { Directory.Delete(_Dossier, true); }

    /// <summary>
    /// With 90 set-up and 120 run minutes for 48 pieces, the expected export shows 1.50 and
    /// 150.00000, which matches 90 / 60 and 120 × 60 / 48.
    /// </summary>
    static Tache T(string erp, DateTime debut, string op = "DEC-01")
    {
        return new Tache { Identifiant_ERP = erp, Code_Operation = op, Machine = new Machine { Code = "M1" }, Date_Debut_Tache = debut, Date_Fin_Tache = debut.AddHours(2),
            Date_Fin_Plus_Tard_Imposee = debut.AddDays(5), Duree_Reglage_Prevue = 90, Duree_Passage_Prevue = 120, Quantite_Operatoire_GVC = 48, Tache_Planifiee = true };
    }

    /// <summary>
    /// A null folder means this test's own folder. The single temps flag switches the set-up and
    /// run times together.
    /// </summary>
    string Config(string dossier = null, string nom = "export", bool temps = true)
    {
        return new claXmlStream().Serialiser(new claXMLConfigPlugin_BRAVETRA03 { Repertoire_Sortie = dossier ?? _Dossier, Nom_Fichier = nom, Renseigner_Temps_Calage = temps, Renseigner_Temps_Execution = temps });
    }

    /// <summary>
    /// The file name is fixed as export.txt, so this helper only reads back output written with the
    /// default nom. An empty array means no file was written.
    /// </summary>
    string[] Exporter(string config, params Tache[] taches)
    {
        var oPlugin = new claPlugin_BRAVETRA03();
        oPlugin.Initialiser(config);
        Assert.Equal("", oPlugin.get_Message());
        oPlugin.Demarrer_Traitement(taches.ToList());
        string strFichier = Path.Combine(_Dossier, "export.txt");
        return File.Exists(strFichier) ? File.ReadAllLines(strFichier, Encoding.GetEncoding("ISO-8859-15")) : new string[0];
    }

    /// <summary>
    /// The handler clicks the button whose control Name is given once the dialog appears, so
    /// ShowDialog returns without a user. Configuration is read before Supprimer disposes the form.
    /// </summary>
    static DialogResult Afficher(string config, string bouton, out string resultat)
    {
        Form oParent = null;
        IDirectPlanningPluginForm oForm = new claPlugin_BRAVETRA03().Creer_Formulaire_ConfigForm(ref oParent);
        oForm.Configurer(config);
        ((Form)oForm).Shown += (sender, e) => ((Button)((Form)oForm).Controls[bouton]).PerformClick();
        DialogResult oResultat = oForm.Afficher();
        resultat = oForm.Configuration;
        oForm.Supprimer();
        return oResultat;
    }

    [Fact]
    public void Configure_OK_saves_settings_that_Initialiser_accepts_and_Annuler_keeps_the_old_string()
    {
        string strAncienne = Config();
        Assert.Equal(DialogResult.OK, Afficher(strAncienne, "Button1", out string strNouvelle));
        // A successful OK rewrites the folder to the converted form, which here is the temp path
        // prefixed by "/".
        Assert.Contains("<Repertoire_Sortie>/" + _Dossier + "</Repertoire_Sortie>", strNouvelle);
        var oPlugin = new claPlugin_BRAVETRA03();
        oPlugin.Initialiser(strNouvelle);
        Assert.Equal("", oPlugin.get_Message());

        // Cancel must hand back the original string unchanged.
        Assert.Equal(DialogResult.Cancel, Afficher(strAncienne, "Button2", out strNouvelle));
        Assert.Equal(strAncienne, strNouvelle);
    }

    [Theory]
    [InlineData("absent", "export", "Ce répertoire n'existe pas.  Veuillez choisir un chemin valide.")]
    [InlineData(" ", "export", "Le répertoire n'est pas renseigné.  Veuillez choisir un chemin valide.")]
    [InlineData(null, "", "Veuillez renseigner le nom du fichier")]
    [InlineData(null, "a/b", "Le nom du fichier contient des caractères non autorisés")]
    public void Initialiser_refuses_bad_settings(string dossier, string nom, string message)
    {
        var oPlugin = new claPlugin_BRAVETRA03();
        // "absent" is turned into a subfolder that does not exist; null keeps this test's folder.
        oPlugin.Initialiser(Config(dossier == "absent" ? Path.Combine(_Dossier, "absent") : dossier, nom));
        Assert.Equal(message, oPlugin.get_Message());
    }

    [Fact]
    public void Export_writes_one_pipe_separated_line_per_task_into_the_txt_file()
    {
        Tache oTache = T("D1-OF2-01-A-1/10", Hier);
        oTache.Tache_Commencee = true;
        oTache.Entite(4).Zone_Configurable_1 = 15;
        oTache.Lib_Alerte_Manuelle = "tôle | acier";
        // "D1-OF2-01-A-1/10" yields field 0 "D1-OF2-01-A-1", field 1 "D1" and field 3 "10". The
        // pipe inside the alert text becomes a space, and the trailing "|" leaves an empty last
        // field.
        Assert.Equal(new[] { "D1-OF2-01-A-1|D1|" + Hier.AddDays(5).ToString("dd/MM/yyyy") + "|10|DEC-01|M1|1.50|150.00000|0|48|" + Hier.ToString("dd/MM/yyyy HH:mm") + "|"
            + Hier.AddHours(2).ToString("dd/MM/yyyy HH:mm") + "|15|Commencée|tôle   acier|" }, Exporter(Config(), oTache));
    }

    [Fact]
    public async Task Arreter_Traitement_during_a_run_deletes_the_partial_file()
    {
        var oPlugin = new claPlugin_BRAVETRA03();
        oPlugin.Initialiser(Config());
        // 200 000 tasks keep the run going long enough for the stop to land while the file is
        // still open.
        var oTaches = Enumerable.Range(0, 200000).Select(i => T("D1-OF" + i + "-01-A-1/10", Hier)).ToList();
        string strFichier = Path.Combine(_Dossier, "export.txt");
        Task oTraitement = Task.Run(() => oPlugin.Demarrer_Traitement(oTaches));
        SpinWait.SpinUntil(() => File.Exists(strFichier) || oTraitement.IsCompleted);
        oPlugin.Arreter_Traitement(true);
        await oTraitement;
        Assert.False(File.Exists(strFichier));
        Assert.Equal("Le traitement a été interrompu. Le fichier d'export n'a pas été créé.", oPlugin.get_Message());
    }

    [Fact]
    public void Orders_pass_when_their_latest_start_is_strictly_after_the_cut_off_and_identifiers_are_well_formed()
    {
        DateTime dtLimite = DateTime.Today.AddMonths(-12);
        // OF1's only task starts exactly at the cut-off and is dropped. OF2 is kept whole,
        // including its /10 task at the cut-off, because its latest start is one minute later. A
        // "#" suffix and the short "D1-OF4" are rejected.
        string[] oLignes = Exporter(Config(), T("D1-OF1-01-A-1/10", dtLimite), T("D1-OF2-01-A-1/10", dtLimite), T("D1-OF2-01-A-1/20", dtLimite.AddMinutes(1)),
            T("D1-OF3-01-A-1#2/10", Hier), T("D1-OF4/10", Hier));
        Assert.Equal(new[] { "D1-OF2-01-A-1/10", "D1-OF2-01-A-1/20" }, oLignes.Select(l => l.Split('|')[0] + "/" + l.Split('|')[3]));
    }

    [Theory]
    [InlineData("DEC-01", true, 48, "1.50|150.00000")]
    [InlineData("str-PEINT", true, 48, "|")]
    [InlineData("DEC-01", false, 48, "|")]
    [InlineData("DEC-01", true, 0, "1.50|")]
    public void Set_up_and_run_times_are_left_empty_for_sub_contracting_when_switched_off_or_without_quantity(string op, bool temps, int quantite, string attendu)
    {
        Tache oTache = T("D1-OF2-01-A-1/10", Hier, op);
        oTache.Quantite_Operatoire_GVC = quantite;
        // Fields 6 and 7 are set-up and run times. A "str-" operation or switched-off times empty
        // both, and zero quantity empties only the run time.
        Assert.Equal(attendu, string.Join("|", Exporter(Config(temps: temps), oTache)[0].Split('|').Skip(6).Take(2)));
    }

    [Fact]
    public void The_order_deadline_is_the_latest_imposed_end_of_its_last_tasks()
    {
        Tache oPremiere = T("D1-OF2-01-A-1/10", Hier), oDerniere = T("D1-OF2-01-A-1/20", Hier), oSeule = T("D1-OF3-01-A-1/10", Hier);
        oPremiere.Date_Fin_Plus_Tard_Imposee = Hier.AddDays(30);
        oPremiere.Gamme_Taches_Suivantes.Add(oDerniere);
        oSeule.Gamme_Taches_Suivantes.Add(oDerniere);
        // Both OF2 rows take the last task's deadline rather than the first task's 30 days.
        // oSeule's only successor belongs to another order, so its field is empty.
        Assert.Equal(new[] { Hier.AddDays(5).ToString("dd/MM/yyyy"), Hier.AddDays(5).ToString("dd/MM/yyyy"), "" },
            Exporter(Config(), oPremiere, oDerniere, oSeule).Select(l => l.Split('|')[2]));
    }
}
