Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports Interfaces
Imports Plugin_DP_BRAVETRA_04
Imports VoluSoft.Kernel
Imports Xunit

''' <summary>
''' Runs the plugin against a temporary folder that each test instance creates and then deletes with
''' its contents on dispose. Config serialises a configuration for a given folder with a horizon of
''' two hours before and three hours after. T builds a task whose operation and machine codes are
''' fixed. Afficher opens the configuration form and presses a named button once the form is shown.
''' The tests cover saving and cancelling the form, the messages Initialiser gives for a missing
''' folder, horizon filtering and sort order, and the deletion of a partial file after a stop.
''' </summary>
Public Class claPlugin_BRAVETRA04Tests
    Implements IDisposable

    ''' <summary>
    ''' The "N" Guid format gives each test instance its own folder, so export files from different
    ''' tests never meet.
    ''' </summary>
    Private ReadOnly _Dossier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_Dossier)
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes any export files the test left behind.
        Directory.Delete(_Dossier, True)
    End Sub

    ''' <summary>
    ''' Hours of 2 and 3 differ from the defaults of 1 and 1, so a loaded configuration cannot be
    ''' mistaken for the defaults.
    ''' </summary>
    Private Function Config(dossier As String) As String
        Return New claXmlStream().Serialiser(New claXMLConfigPlugin_BRAVETRA04 With {.Repertoire_Sortie = dossier, .Nb_Heures_Avant = 2, .Nb_Heures_Apres = 3})
    End Function

    Private Shared Function T(erp As String, debut As DateTime, fin As DateTime) As Tache
        Return New Tache With {.Identifiant_ERP = erp, .Code_Operation = "DEC-01", .Machine = New Machine With {.Code = "M1"}, .Date_Debut_Tache = debut, .Date_Fin_Tache = fin}
    End Function

    ''' <summary>
    ''' The Shown handler clicks the button by control name, so Afficher returns without user input.
    ''' Configuration is read before Supprimer, and it comes back through the ByRef argument.
    ''' </summary>
    Private Shared Function Afficher(config As String, bouton As String, ByRef resultat As String) As DialogResult
        Dim oForm As IDirectPlanningPluginForm = New claPlugin_BRAVETRA04().Creer_Formulaire_ConfigForm(Nothing)
        oForm.Configurer(config)
        AddHandler DirectCast(oForm, Form).Shown, Sub() DirectCast(DirectCast(oForm, Form).Controls(bouton), Button).PerformClick()
        Afficher = oForm.Afficher()
        resultat = oForm.Configuration
        oForm.Supprimer()
    End Function

    <Fact>
    Public Sub Configure_OK_saves_the_UNC_folder_and_the_hours_and_Annuler_keeps_the_old_string()
        Dim strAncienne As String = Config(_Dossier)
        Dim strNouvelle As String = Nothing
        ' The test expects the saved folder to come back with a leading slash.
        Assert.Equal(DialogResult.OK, Afficher(strAncienne, "Button1", strNouvelle))
        Dim oConfig As New claXMLConfigPlugin_BRAVETRA04
        Call New claXmlStream().Deserialiser(strNouvelle, oConfig)
        Assert.Equal({"/" & _Dossier, "2", "3"}, {oConfig.Repertoire_Sortie, oConfig.Nb_Heures_Avant.ToString(), oConfig.Nb_Heures_Apres.ToString()})

        ' Cancelling must leave Configuration equal to the string passed to Configurer.
        Assert.Equal(DialogResult.Cancel, Afficher(strAncienne, "Button2", strNouvelle))
        Assert.Equal(strAncienne, strNouvelle)
    End Sub

    <Theory>
    <InlineData("absent", "Ce répertoire n'existe pas.  Veuillez choisir un chemin valide.")>
    <InlineData("", "Le répertoire n'est pas renseigné.  Veuillez choisir un chemin valide.")>
    Public Sub Initialiser_refuses_a_missing_folder(dossier As String, message As String)
        Dim oPlugin As New claPlugin_BRAVETRA04
        ' An empty string skips deserialisation, so the folder stays empty and fails the blank
        ' check. "absent" is a subfolder that is never created, so it fails the existence check.
        oPlugin.Initialiser(If(dossier = "", "", Config(Path.Combine(_Dossier, dossier))))
        Assert.Equal(message, oPlugin.Message)
    End Sub

    <Fact>
    Public Sub Export_writes_the_tasks_that_meet_the_horizon_sorted_by_identifier()
        Dim dtMaintenant As DateTime = DateTime.Now
        Dim oPlugin As New claPlugin_BRAVETRA04
        oPlugin.Initialiser(Config(_Dossier))
        ' The horizon runs from now-2h to now+3h. D4 (-1h to +1h) and D3 (-5h to +10h) meet it. D2
        ' ends at -3h, before the start, and D1 starts at +4h, after the end.
        oPlugin.Demarrer_Traitement(New List(Of Tache) From {
            T("D4", dtMaintenant.AddHours(-1), dtMaintenant.AddHours(1)),
            T("D3", dtMaintenant.AddHours(-5), dtMaintenant.AddHours(10)),
            T("D2", dtMaintenant.AddHours(-5), dtMaintenant.AddHours(-3)),
            T("D1", dtMaintenant.AddHours(4), dtMaintenant.AddHours(6))})
        Assert.Equal("Le fichier d'export a été créé.", oPlugin.Message)
        Dim strFichier As String = Assert.Single(Directory.GetFiles(_Dossier, "BRAVETRA04_*.txt"))
        ' Lines are written in Identifiant_ERP order, so D3 comes before D4 even though it is
        ' listed after it.
        Assert.Equal({"D3", "D4"}, File.ReadAllLines(strFichier, Encoding.GetEncoding("ISO-8859-15")).Select(Function(l) l.Split("|"c)(0)))
        ' The trailing pipe comes from ExtraLineEndSeparator.
        Assert.Equal("D3|DEC-01|M1|" & dtMaintenant.AddHours(-5).ToString("dd/MM/yyyy HH:mm") & "|" & dtMaintenant.AddHours(10).ToString("dd/MM/yyyy HH:mm") & "|", File.ReadLines(strFichier).First())

        ' With no matching task the file is never opened, so only the first run's file remains.
        oPlugin.Demarrer_Traitement(New List(Of Tache) From {T("D2", dtMaintenant.AddHours(-5), dtMaintenant.AddHours(-3))})
        Assert.Equal("Aucune tâche ne correspond aux critères de sélection. Le fichier d'export n'a pas été créé.", oPlugin.Message)
        Assert.Single(Directory.GetFiles(_Dossier))
    End Sub

    <Fact>
    Public Async Function Arreter_Traitement_during_a_run_deletes_the_partial_file() As Task
        Dim oPlugin As New claPlugin_BRAVETRA04
        oPlugin.Initialiser(Config(_Dossier))
        ' Each task starts and ends now, inside the horizon, so every one is exported and the run
        ' lasts long enough to be stopped partway.
        Dim oTaches As List(Of Tache) = Enumerable.Range(0, 200000).Select(Function(i) T("D" & i, DateTime.Now, DateTime.Now)).ToList()
        Dim oTraitement As Task = Task.Run(Sub() oPlugin.Demarrer_Traitement(oTaches))
        ' The first exported task creates the file, so the stop arrives once writing has begun.
        SpinWait.SpinUntil(Function() Directory.GetFiles(_Dossier).Length > 0 OrElse oTraitement.IsCompleted)
        ' The flag is checked before the next task, and the loop then closes the file and deletes
        ' it.
        oPlugin.Arreter_Traitement(True)
        Await oTraitement
        Assert.Empty(Directory.GetFiles(_Dossier))
        Assert.Equal("Le traitement a été interrompu. Le fichier d'export n'a pas été créé.", oPlugin.Message)
    End Function
End Class
