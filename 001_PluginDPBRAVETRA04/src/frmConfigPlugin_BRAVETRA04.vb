' A Windows Forms dialog edits a plugin configuration that is held as an XML string. Configurer
' stores the incoming string and titles the form from the plugin. It then deserializes the string
' into a settings object, whose output folder and before/after hour counts fill the inputs. On
' confirm, the folder is checked first: it must be non-empty, convertible to UNC and accepted by
' the plugin. The inputs are then rebuilt into a new settings object and validated by the plugin.
' Configuration is overwritten only when both checks pass, so cancelling leaves the string given
' to Configurer.
Imports Interfaces
Imports VoluSoft.Kernel
Imports VoluSoft.Controls

Public Class frmConfigPlugin_BRAVETRA04
    Implements IDirectPlanningPluginForm

    ''' <summary>
    ''' Supplies the title label, the description and both validations, and exposes Message after a
    ''' failed check.
    ''' </summary>
    Private _oPlugin As New claPlugin_BRAVETRA04
    Private _oXML_Origine As claXMLConfigPlugin_BRAVETRA04
    ''' <summary>
    ''' Rebuilt from the inputs on every validation; it is the object that gets serialized on save.
    ''' </summary>
    Private _oXML_Modifie As claXMLConfigPlugin_BRAVETRA04

    Private _FSManager As ClaFileSystemManager

    ''' <summary>
    ''' Configuration must be set before loading, because Formulaire_Saisie_Charger deserializes it.
    ''' _FSManager must also exist before any folder check runs. Each call appends the label to the
    ''' current title again.
    ''' </summary>
    Public Sub Configurer(Config As String) Implements IDirectPlanningPluginForm.Configurer
        Configuration = Config
        Me.Text = Me.Text & " : " & _oPlugin.Libelle
        Me.lbl_Description.Text = _oPlugin.Description

        _FSManager = New ClaFileSystemManager


        Formulaire_Saisie_Initialiser()
        Formulaire_Saisie_Charger()

    End Sub
    Public Property Configuration As String Implements IDirectPlanningPluginForm.Configuration

    Public Function Afficher() As DialogResult Implements IDirectPlanningPluginForm.Afficher
        Return MyBase.ShowDialog
    End Function
    Public Sub Supprimer() Implements IDirectPlanningPluginForm.Supprimer
        MyBase.Dispose()
    End Sub
    Private Sub Formulaire_Saisie_Initialiser()

    End Sub
    ''' <summary>
    ''' If deserialization throws, for example on an empty or malformed string, a fresh default
    ''' object replaces any half-filled one, so the form still opens.
    ''' </summary>
    Private Sub Formulaire_Saisie_Charger()
        Dim oXML As New claXmlStream
        _oXML_Origine = New claXMLConfigPlugin_BRAVETRA04
        Try
            oXML.Deserialiser(Configuration, _oXML_Origine)
        Catch
            _oXML_Origine = New claXMLConfigPlugin_BRAVETRA04
        End Try

        Me.txt_Repertoire.BoxText = _oXML_Origine.Repertoire_Sortie
        Me.txt_Nb_Heures_Avant.SetValue(_oXML_Origine.Nb_Heures_Avant)
        Me.txt_Nb_Heures_Apres.SetValue(_oXML_Origine.Nb_Heures_Apres)

    End Sub
    ''' <summary>
    ''' The folder check runs first and may rewrite the text box to its UNC form.
    ''' Formulaire_Controler_Saisie then builds _oXML_Modifie from the inputs, so serializing is
    ''' only reached with a validated object.
    ''' </summary>
    Private Function Formulaire_Saisie_Enregistrer() As Boolean

        If Not Formulaire_Controler_Repertoire(True) Then
            Return False
        End If

        If Not Formulaire_Controler_Saisie() Then
            Return False
        End If

        Dim oXML As New claXmlStream
        Configuration = oXML.Serialiser(_oXML_Modifie)
        Return True
    End Function
    Private Function Formulaire_Controler_Saisie() As Boolean
        _oXML_Modifie = New claXMLConfigPlugin_BRAVETRA04
        _oXML_Modifie.Repertoire_Sortie = Me.txt_Repertoire.BoxText
        _oXML_Modifie.Nb_Heures_Avant = Me.txt_Nb_Heures_Avant.GetIntegerValue
        _oXML_Modifie.Nb_Heures_Apres = Me.txt_Nb_Heures_Apres.GetIntegerValue
        If Not _oPlugin.Controler_Configuration(_oXML_Modifie) Then
            If String.IsNullOrWhiteSpace(_oPlugin.Message) Then
                MessageBox.Show(Me, "Echec du controle de saisie", "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(Me, _oPlugin.Message, "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' p_muet suppresses only the success message; errors are always shown. Each step runs only if
    ''' the previous ones passed, so sErreur holds the first failure.
    ''' </summary>
    Private Function Formulaire_Controler_Repertoire(p_muet As Boolean) As Boolean

        Dim sUNC As String = ""
        Dim sErreur As String = String.Empty
        Dim bResultat As Boolean = True

        If String.IsNullOrWhiteSpace(Me.txt_Repertoire.BoxText) Then
            sErreur = "Le répertoire n'est pas renseigné.  Veuillez choisir un chemin valide."
            bResultat = False
        End If

        If bResultat Then
            ' When conversion fails, an existing folder is reported as not shared, and anything
            ' else as an invalid UNC path.
            If Not _FSManager.TryConvertToUNC(Me.txt_Repertoire.BoxText, sUNC) Then
                If My.Computer.FileSystem.DirectoryExists(Me.txt_Repertoire.BoxText) Then
                    sErreur = "Ce répertoire n'est pas partagé."
                Else
                    sErreur = "Ce répertoire n'est pas un chemin UNC valide."
                End If
                bResultat = False
            End If
        End If

        If bResultat Then
            ' The typed path is replaced by the UNC path, so the plugin check and the saved value
            ' both use that form.
            Me.txt_Repertoire.BoxText = sUNC
        End If

        If bResultat Then
            If Not _oPlugin.Controler_Repertoire(Me.txt_Repertoire.BoxText) Then
                sErreur = _oPlugin.Message
                bResultat = False
            End If
        End If

        If bResultat Then
            If Not p_muet Then MessageBox.Show(Me, "Test réussi. Vous avez l'autorisation d'écrire dans ce répertoire.", "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Else
            ' Plugin checks can fail with an empty Message, so a generic text is shown instead.
            If String.IsNullOrWhiteSpace(sErreur) Then
                MessageBox.Show(Me, "Echec du controle de saisie", "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(Me, sErreur, "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End If
    End Function

    Private Sub txt_Repertoire_LeftButtonClick(sender As Object, e As EventArgs) Handles txt_Repertoire.LeftButtonClick
        If Not IO.Directory.Exists(Me.txt_Repertoire.BoxText) Then
            MessageBox.Show(Me, "Le répertoire n'existe pas", "", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Explorer is launched without waiting, because Wait is False.
        Shell("explorer """ & Me.txt_Repertoire.BoxText & """", AppWinStyle.NormalFocus, False, -1)
    End Sub
    Private Sub txt_Repertoire_RightButtonClick(sender As Object, e As EventArgs) Handles txt_Repertoire.RightButtonClick
        Dim oBrowser As New FolderBrowserDialog
        oBrowser.SelectedPath = Me.txt_Repertoire.BoxText
        oBrowser.Description = "Choisissez le répertoire de sortie des fichiers"

        If oBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txt_Repertoire.BoxText = oBrowser.SelectedPath
            ' The check is silent, and focus moves to the hours field only when the chosen folder
            ' passes.
            If Formulaire_Controler_Repertoire(True) Then
                Me.txt_Nb_Heures_Avant.Select()
                Me.txt_Nb_Heures_Avant.Focus()
            End If
        End If
        oBrowser = Nothing
    End Sub
    Private Sub btn_Test_Fichier_Click(sender As Object, e As EventArgs) Handles btn_Test_Fichier.Click
        Formulaire_Controler_Repertoire(False)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The dialog closes with OK only after a successful save; otherwise it stays open with the
        ' error already shown.
        If Formulaire_Saisie_Enregistrer() Then
            MyBase.DialogResult = Windows.Forms.DialogResult.OK
            MyBase.Close()
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Configuration is not touched here, so the caller still holds the original string.
        MyBase.DialogResult = Windows.Forms.DialogResult.Cancel
        MyBase.Close()
    End Sub
End Class
