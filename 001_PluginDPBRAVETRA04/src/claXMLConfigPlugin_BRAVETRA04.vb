''' <summary>
''' Deserialised from the plugin's XML configuration string. An empty string leaves the defaults
''' set in the constructor.
''' </summary>
Public Class claXMLConfigPlugin_BRAVETRA04

    ' Nom du répertoire de sortie
    Public Property Repertoire_Sortie As String

    ' Nombre d'heures avant la date du jour pour l'horizon d'export
    Public Property Nb_Heures_Avant As Integer

    ' Nombre d'heures après la date du jour pour l'horizon d'export
    Public Property Nb_Heures_Apres As Integer

    Public Sub New()
        Repertoire_Sortie = String.Empty
        Nb_Heures_Avant = 1  ' By Default
        Nb_Heures_Apres = 1  ' By Default
    End Sub
End Class
