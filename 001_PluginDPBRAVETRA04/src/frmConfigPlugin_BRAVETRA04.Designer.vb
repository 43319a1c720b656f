<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigPlugin_BRAVETRA04
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigPlugin_BRAVETRA04))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbl_Description = New System.Windows.Forms.Label()
        Me.txt_Repertoire = New VoluSoft.Controls.VSTextBox()
        Me.btn_Test_Fichier = New System.Windows.Forms.Button()
        Me.txt_Nb_Heures_Avant = New VoluSoft.Controls.VSUniteTextBox()
        Me.lbl_Repertoire = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Nb_Heures_Apres = New VoluSoft.Controls.VSUniteTextBox()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(513, 293)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(87, 23)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Annuler"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(399, 293)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lbl_Description
        '
        Me.lbl_Description.AutoSize = True
        Me.lbl_Description.ForeColor = System.Drawing.Color.Blue
        Me.lbl_Description.Location = New System.Drawing.Point(37, 31)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(22, 13)
        Me.lbl_Description.TabIndex = 0
        Me.lbl_Description.Text = "xxx"
        '
        'txt_Repertoire
        '
        Me.txt_Repertoire.Autoscaling = True
        Me.txt_Repertoire.BoxLeft = 20
        Me.txt_Repertoire.BoxWidth = 577
        Me.txt_Repertoire.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Repertoire.LabelUnderLine = False
        Me.txt_Repertoire.LbtnImage = CType(resources.GetObject("txt_Repertoire.LbtnImage"), System.Drawing.Image)
        Me.txt_Repertoire.LbtnVisible = True
        Me.txt_Repertoire.Location = New System.Drawing.Point(12, 89)
        Me.txt_Repertoire.MinValue = Integer.MinValue
        Me.txt_Repertoire.Name = "txt_Repertoire"
        Me.txt_Repertoire.RbtnImage = CType(resources.GetObject("txt_Repertoire.RbtnImage"), System.Drawing.Image)
        Me.txt_Repertoire.RbtnVisible = True
        Me.txt_Repertoire.ShowTooltipOnText = True
        Me.txt_Repertoire.Size = New System.Drawing.Size(597, 20)
        Me.txt_Repertoire.TabIndex = 2
        Me.txt_Repertoire.ToolTipLButton = ""
        Me.txt_Repertoire.ToolTipRButton = ""
        Me.txt_Repertoire.ToolTipRButton2 = ""
        '
        'btn_Test_Fichier
        '
        Me.btn_Test_Fichier.Location = New System.Drawing.Point(173, 118)
        Me.btn_Test_Fichier.Name = "btn_Test_Fichier"
        Me.btn_Test_Fichier.Size = New System.Drawing.Size(256, 23)
        Me.btn_Test_Fichier.TabIndex = 3
        Me.btn_Test_Fichier.Text = "Vérifier les droits en écriture dans ce répertoire"
        Me.btn_Test_Fichier.UseVisualStyleBackColor = True
        '
        'txt_Nb_Heures_Avant
        '
        Me.txt_Nb_Heures_Avant.Autoscaling = True
        Me.txt_Nb_Heures_Avant.BoxDataType = VoluSoft.Controls.eUniteBoxDataType.eNumerique
        Me.txt_Nb_Heures_Avant.BoxLeft = 200
        Me.txt_Nb_Heures_Avant.BoxText = "1"
        Me.txt_Nb_Heures_Avant.BoxWidth = 40
        Me.txt_Nb_Heures_Avant.LabelAlignment = System.Drawing.StringAlignment.[Far]
        Me.txt_Nb_Heures_Avant.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nb_Heures_Avant.LabelText = "Export des tâches situées entre :    -"
        Me.txt_Nb_Heures_Avant.LabelUnite = "heures avant la date du jour"
        Me.txt_Nb_Heures_Avant.Location = New System.Drawing.Point(40, 196)
        Me.txt_Nb_Heures_Avant.MaxValue = 9999
        Me.txt_Nb_Heures_Avant.Name = "txt_Nb_Heures_Avant"
        Me.txt_Nb_Heures_Avant.Size = New System.Drawing.Size(403, 20)
        Me.txt_Nb_Heures_Avant.TabIndex = 5
        Me.txt_Nb_Heures_Avant.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_Nb_Heures_Avant.Valeur = CType(1, Long)
        Me.txt_Nb_Heures_Avant.ZeroValue = VoluSoft.Controls.eTextBoxZero.eZeroImpossible
        '
        'lbl_Repertoire
        '
        Me.lbl_Repertoire.AutoSize = True
        Me.lbl_Repertoire.Location = New System.Drawing.Point(16, 70)
        Me.lbl_Repertoire.Name = "lbl_Repertoire"
        Me.lbl_Repertoire.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Repertoire.TabIndex = 1
        Me.lbl_Repertoire.Text = "Répertoire de sortie :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 169)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Horizon d'export :"
        '
        'txt_Nb_Heures_Apres
        '
        Me.txt_Nb_Heures_Apres.Autoscaling = True
        Me.txt_Nb_Heures_Apres.BoxDataType = VoluSoft.Controls.eUniteBoxDataType.eNumerique
        Me.txt_Nb_Heures_Apres.BoxLeft = 200
        Me.txt_Nb_Heures_Apres.BoxText = "1"
        Me.txt_Nb_Heures_Apres.BoxWidth = 40
        Me.txt_Nb_Heures_Apres.LabelAlignment = System.Drawing.StringAlignment.[Far]
        Me.txt_Nb_Heures_Apres.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nb_Heures_Apres.LabelText = "et  :    +"
        Me.txt_Nb_Heures_Apres.LabelUnite = "heures après la date du jour"
        Me.txt_Nb_Heures_Apres.Location = New System.Drawing.Point(40, 232)
        Me.txt_Nb_Heures_Apres.MaxValue = 9999
        Me.txt_Nb_Heures_Apres.Name = "txt_Nb_Heures_Apres"
        Me.txt_Nb_Heures_Apres.Size = New System.Drawing.Size(403, 20)
        Me.txt_Nb_Heures_Apres.TabIndex = 6
        Me.txt_Nb_Heures_Apres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_Nb_Heures_Apres.Valeur = CType(1, Long)
        Me.txt_Nb_Heures_Apres.ZeroValue = VoluSoft.Controls.eTextBoxZero.eZeroImpossible
        '
        'frmConfigPlugin_BRAVETRA04
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 328)
        Me.Controls.Add(Me.txt_Nb_Heures_Apres)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_Repertoire)
        Me.Controls.Add(Me.txt_Nb_Heures_Avant)
        Me.Controls.Add(Me.btn_Test_Fichier)
        Me.Controls.Add(Me.txt_Repertoire)
        Me.Controls.Add(Me.lbl_Description)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigPlugin_BRAVETRA04"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuration du Plugin"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbl_Description As System.Windows.Forms.Label
    Friend WithEvents txt_Repertoire As VoluSoft.Controls.VSTextBox
    Friend WithEvents btn_Test_Fichier As System.Windows.Forms.Button
    Friend WithEvents txt_Nb_Heures_Avant As VoluSoft.Controls.VSUniteTextBox
    Friend WithEvents lbl_Repertoire As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Nb_Heures_Apres As VoluSoft.Controls.VSUniteTextBox
End Class
