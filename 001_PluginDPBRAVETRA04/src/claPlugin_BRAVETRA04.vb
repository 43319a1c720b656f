' Takes the host's planned tasks after a planning launch, keeps those whose start-to-end span
' overlaps a window of hours around the current time, and writes them, sorted by ERP identifier,
' as pipe-separated lines to a time-stamped file in a configured directory. Initialiser loads the
' XML configuration and checks the directory, and only on success marks the plugin initialised.
' Demarrer_Traitement runs the export, while Arreter_Traitement only raises a flag that the loop
' reads before each task. The output file is opened on the first matching task and deleted if the
' run is stopped or the loop fails. Status and message report the outcome to the host.
Imports Interfaces
Imports VoluSoft.Kernel

''' <summary>
''' Plugin that exports the planned tasks whose span meets an hours horizon around now, one
''' pipe-separated file per run.
''' </summary>
Public Class claPlugin_BRAVETRA04
    Implements IDirectPlanningPlugin

    ' Contient la configuration du plugin
    Private _oXMLConfig As claXMLConfigPlugin_BRAVETRA04

    ' Fichier CSV de sortie
    Private _sw As claCsvStreamWriter

    ' Message du plugin
    Private _Message As String

    ' Statut du plugin
    Private _Statut As eStatutActivationPlugin

    ' Nom du fichier de sortie
    Private _FileName As String

    ' Permet de savoir si une demande d'arrêt du traitement a été demandée
    Private _blnArret_Demande As Boolean

    ' Permet de savoir si le fichier de sortie a déjà été ouvert
    Private _blnFichier_Ouvert As Boolean

    ''' <summary>
    ''' Returned to the host by get_Version.
    ''' </summary>
    Private Const VERSION_PLUGIN As String = "1.0.0"
    ''' <summary>
    ''' Passed to Encoding.GetEncoding each time the output writer is opened.
    ''' </summary>
    Private Const ENCODING As String = "ISO-8859-15"

    ''' <summary>
    ''' The default configuration has an empty output directory, which Controler_Repertoire rejects,
    ''' so Initialiser with a blank configuration fails.
    ''' </summary>
    Public Sub New()
        _oXMLConfig = New claXMLConfigPlugin_BRAVETRA04
        _Message = String.Empty
        _Statut = eStatutActivationPlugin.statutNonInitialise
        _FileName = String.Empty
        _blnArret_Demande = False
        _blnFichier_Ouvert = False
    End Sub

    Public ReadOnly Property Libelle As String
        Get
            Return "DP--> Horizon"
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return "Export des tâches planifiées autour de la date du jour"
        End Get
    End Property
    Public ReadOnly Property Message As String
        Get
            Return _Message
        End Get
    End Property

    Private Function get_Description_Plugin() As String Implements IDirectPlanningPlugin.get_Description
        Return Description
    End Function
    Private Function get_Libelle_Plugin() As String Implements IDirectPlanningPlugin.get_Libelle
        Return Libelle
    End Function
    Private Function get_Message_Plugin() As String Implements IDirectPlanningPlugin.get_Message
        Return Message
    End Function
    Public Function get_GUID() As String Implements IDirectPlanningPlugin.get_GUID
        Return "6e77116f-d815-47c3-85ee-c27e9897f96d"
    End Function
    Public Function get_TypePlugin() As SByte Implements IDirectPlanningPlugin.get_TypePlugin
        Return eTypePlugin.DirectPlanning
    End Function
    Public Function get_Declencheur() As SByte Implements IDirectPlanningPlugin.get_Declencheur
        Return eDeclencheurPlugin.Post_lancement
    End Function
    Public Function get_Version() As String Implements IDirectPlanningPlugin.get_Version
        Return VERSION_PLUGIN
    End Function
    Public Function get_Delai_Execution_Maximum() As Integer Implements IDirectPlanningPlugin.get_Delai_Execution_Maximum
        ' 1 heure
        Return 3600
    End Function

    ''' <summary>
    ''' A new configuration form is built on every call.
    ''' </summary>
    Public Function Creer_Formulaire_ConfigForm(ByRef Formulaire_Parent As Form) As IDirectPlanningPluginForm Implements IDirectPlanningPlugin.Creer_Formulaire_ConfigForm
        Return New frmConfigPlugin_BRAVETRA04
    End Function

    Public Sub Initialiser(p_config As String) Implements IDirectPlanningPlugin.Initialiser
        ' Status is reset first so that a failed load or check leaves the plugin non-initialised,
        ' with _Message giving the reason.
        _Statut = eStatutActivationPlugin.statutNonInitialise
        _Message = String.Empty

        ' AndAlso means the directory is only checked once the XML has loaded.
        If f_Charger_Configuration(p_config) AndAlso f_Controler_Configuration() Then
            _Statut = eStatutActivationPlugin.statutInitialise
        End If
    End Sub

    Public Sub Demarrer_Traitement(ListeTaches As List(Of Tache)) Implements IDirectPlanningPlugin.Demarrer_Traitement
        _Message = String.Empty
        ' Clearing the stop flag lets a new run proceed after an earlier stop.
        _blnArret_Demande = False

        ' Exceptions raised outside the loop's own handler, such as while building the file name,
        ' are caught here and reported through status and message.
        Try
            f_Traitement(ListeTaches)
        Catch ex As Exception
            _Statut = eStatutActivationPlugin.statutArreteErreur
            _Message = ex.Message
        End Try
    End Sub

    Public Sub Arreter_Traitement(Immediat As Boolean) Implements IDirectPlanningPlugin.Arreter_Traitement
        ' The request takes effect at the next task in the loop, and the line being written still
        ' completes.
        _blnArret_Demande = True
    End Sub

    ''' <summary>
    ''' Replaces the active configuration with the one given, even if validation then fails.
    ''' </summary>
    Public Function Controler_Configuration(p_oXMLConfig As claXMLConfigPlugin_BRAVETRA04) As Boolean
        _oXMLConfig = p_oXMLConfig
        Return f_Controler_Configuration()
    End Function

    ''' <summary>
    ''' A task is written when its span from start to end meets the horizon, from now less
    ''' Nb_Heures_Avant hours to now plus Nb_Heures_Apres hours.
    ''' </summary>
    Private Sub f_Traitement(ListeTaches As List(Of Tache))
        ' Now is read once so the horizon and the file name share the same instant. With the
        ' defaults of 1 and 1 at 10:00, the window is 09:00 to 11:00.
        Dim dtMaintenant As DateTime = DateTime.Now
        Dim dtHorizon_Debut As DateTime = dtMaintenant.AddHours(-_oXMLConfig.Nb_Heures_Avant)
        Dim dtHorizon_Fin As DateTime = dtMaintenant.AddHours(_oXMLConfig.Nb_Heures_Apres)
        Dim oTache As Tache = Nothing

        _blnFichier_Ouvert = False
        ' The name is fixed here, but the file only exists once the first matching task is
        ' written.
        _FileName = IO.Path.Combine(_oXMLConfig.Repertoire_Sortie, "BRAVETRA04_" & dtMaintenant.ToString("yyyyMMdd_HHmmss") & ".txt")

        ' Traitement des tâches
        Try
            ' The sort by Identifiant_ERP sets the line order in the file.
            For Each oTache In ListeTaches.OrderBy(Function(x) x.Identifiant_ERP)
                If _blnArret_Demande Then
                    Exit For
                End If

                ' Overlap test with inclusive bounds: for the 09:00 to 11:00 window, a task from
                ' 07:00 to 09:00 is kept, but one from 11:05 to 12:00 is not.
                If oTache.Date_Debut_Tache <= dtHorizon_Fin AndAlso oTache.Date_Fin_Tache >= dtHorizon_Debut Then
                    f_Traiter_Tache(oTache)
                End If
            Next
        Catch ex As Exception
            _Statut = eStatutActivationPlugin.statutArreteErreur
            _Message = "[Traitement - Tache #" & oTache.Identifiant & "] " & ex.Message
            If _blnFichier_Ouvert Then
                ' The writer is closed before the delete so that the partial file is released.
                _sw.Close()
                IO.File.Delete(_FileName)
            End If
            Return
        End Try

        ' Fermeture du fichier s'il a été ouvert, suppression si le traitement a été interrompu
        If _blnFichier_Ouvert Then
            _sw.Close()

            ' A stopped run discards the file even though some lines were already written.
            If _blnArret_Demande Then
                IO.File.Delete(_FileName)
                _Message = "Le traitement a été interrompu. Le fichier d'export n'a pas été créé."
            Else
                _Message = "Le fichier d'export a été créé."
            End If
        Else
            _Message = "Aucune tâche ne correspond aux critères de sélection. Le fichier d'export n'a pas été créé."
        End If

        ' Retour à l'état initialisé
        _Statut = eStatutActivationPlugin.statutInitialise
    End Sub

    Private Sub f_Traiter_Tache(p_tache As Tache)
        ' Le fichier est ouvert à la première tâche exportée
        If Not _blnFichier_Ouvert Then
            ' Created once per run, and the options set here apply to every line that follows.
            _sw = New claCsvStreamWriter(_FileName, "|", System.Text.Encoding.GetEncoding(ENCODING), False)
            _sw.ReplaceSeparatorInValues = True
            _sw.ExtraLineEndSeparator = True
            _blnFichier_Ouvert = True
        End If

        ' Each line holds the ERP identifier, operation code, machine code, start and end, with
        ' dates as dd/MM/yyyy HH:mm.
        _sw.AddValue(p_tache.Identifiant_ERP)
        _sw.AddValue(p_tache.Code_Operation)
        _sw.AddValue(p_tache.Machine.Code)
        _sw.AddValue(p_tache.Date_Debut_Tache.ToString("dd/MM/yyyy HH:mm"))
        _sw.AddValue(p_tache.Date_Fin_Tache.ToString("dd/MM/yyyy HH:mm"))
        _sw.NewLine()
    End Sub

    ''' <summary>
    ''' Charger la configuration du plugin dans _oXMLConfig
    ''' </summary>
    Private Function f_Charger_Configuration(p_Config As String) As Boolean
        Dim oXmlStream As New claXmlStream
        ' The configuration is replaced by defaults before parsing, so a blank string gives an
        ' empty directory and one hour on each side.
        _oXMLConfig = New claXMLConfigPlugin_BRAVETRA04

        If String.IsNullOrWhiteSpace(p_Config) Then
            Return True
        End If

        Try
            oXmlStream.Deserialiser(p_Config, _oXMLConfig)
        Catch ex As Exception
            _Message = "Erreur chargement configuration : " & ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Only the output directory is checked, and the hour counts are used as given.
    ''' </summary>
    Private Function f_Controler_Configuration() As Boolean
        _Message = ""
        Return Controler_Repertoire(_oXMLConfig.Repertoire_Sortie)
    End Function

    ''' <summary>
    ''' Vérifier que le répertoire de sortie est accesible
    ''' </summary>
    Public Function Controler_Repertoire(p_Repertoire_Sortie As String) As Boolean
        ' The checks run in order, and the first one that fails sets the message and returns
        ' False. Write access is tested with a temp.txt path inside the directory.
        _Message = ""
        If String.IsNullOrWhiteSpace(p_Repertoire_Sortie) Then
            _Message = "Le répertoire n'est pas renseigné.  Veuillez choisir un chemin valide."
            Return False
        End If
        If Not My.Computer.FileSystem.DirectoryExists(p_Repertoire_Sortie) Then
            _Message = "Ce répertoire n'existe pas.  Veuillez choisir un chemin valide."
            Return False
        End If
        If Not FileTools.CanWrite(IO.Path.Combine(p_Repertoire_Sortie, "temp.txt")) Then
            _Message = "Les droits d'écriture ne sont pas suffisants dans ce répertoire.  Veuillez choisir un chemin valide."
            Return False
        End If
        Return True
    End Function
End Class
