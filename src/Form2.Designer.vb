<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ButtonRetour = New System.Windows.Forms.Button()
        Me.CheckBoxTooltip = New System.Windows.Forms.CheckBox()
        Me.CheckBoxpart90 = New System.Windows.Forms.CheckBox()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBoxPrintPerso = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCadre = New System.Windows.Forms.CheckBox()
        Me.GroupBoxEspaceHoriz = New System.Windows.Forms.GroupBox()
        Me.ButtonMoinsEspHoriz = New System.Windows.Forms.Button()
        Me.ButtonPlusEspHoriz = New System.Windows.Forms.Button()
        Me.BoxEspHoriz = New System.Windows.Forms.MaskedTextBox()
        Me.GroupBoxEspaceVert = New System.Windows.Forms.GroupBox()
        Me.ButtonMoinsEspVert = New System.Windows.Forms.Button()
        Me.ButtonPlusEspVert = New System.Windows.Forms.Button()
        Me.BoxEspVert = New System.Windows.Forms.MaskedTextBox()
        Me.CheckBoxTitre = New System.Windows.Forms.CheckBox()
        Me.GroupBoxTitreVert = New System.Windows.Forms.GroupBox()
        Me.ButtonMoinsTitreVert = New System.Windows.Forms.Button()
        Me.ButtonPlusTitreVert = New System.Windows.Forms.Button()
        Me.BoxTitreVert = New System.Windows.Forms.MaskedTextBox()
        Me.GroupBoxTitreHoriz = New System.Windows.Forms.GroupBox()
        Me.ButtonMoinsTitreHoriz = New System.Windows.Forms.Button()
        Me.ButtonPlusTitreHoriz = New System.Windows.Forms.Button()
        Me.BoxTitreHoriz = New System.Windows.Forms.MaskedTextBox()
        Me.CheckBoxCercleinf = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCentre = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSauvegardePrefs = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSens = New System.Windows.Forms.CheckBox()
        Me.CheckBox360 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxConfirmation = New System.Windows.Forms.CheckBox()
        Me.ButtonVersion = New System.Windows.Forms.Button()
        Me.GroupBoxEspaceHoriz.SuspendLayout()
        Me.GroupBoxEspaceVert.SuspendLayout()
        Me.GroupBoxTitreVert.SuspendLayout()
        Me.GroupBoxTitreHoriz.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonRetour
        '
        Me.ButtonRetour.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRetour.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonRetour.Location = New System.Drawing.Point(703, 448)
        Me.ButtonRetour.Name = "ButtonRetour"
        Me.ButtonRetour.Size = New System.Drawing.Size(214, 26)
        Me.ButtonRetour.TabIndex = 18
        Me.ButtonRetour.Text = "Retour au programme principal"
        Me.ButtonRetour.UseVisualStyleBackColor = True
        '
        'CheckBoxTooltip
        '
        Me.CheckBoxTooltip.AutoSize = True
        Me.CheckBoxTooltip.Location = New System.Drawing.Point(54, 30)
        Me.CheckBoxTooltip.Name = "CheckBoxTooltip"
        Me.CheckBoxTooltip.Size = New System.Drawing.Size(75, 17)
        Me.CheckBoxTooltip.TabIndex = 19
        Me.CheckBoxTooltip.Text = "Bulles-Info"
        Me.CheckBoxTooltip.UseVisualStyleBackColor = True
        '
        'CheckBoxpart90
        '
        Me.CheckBoxpart90.AutoSize = True
        Me.CheckBoxpart90.Checked = True
        Me.CheckBoxpart90.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxpart90.Location = New System.Drawing.Point(54, 70)
        Me.CheckBoxpart90.Name = "CheckBoxpart90"
        Me.CheckBoxpart90.Size = New System.Drawing.Size(202, 17)
        Me.CheckBoxpart90.TabIndex = 20
        Me.CheckBoxpart90.Text = "Texte de la part centrale vers le haut "
        Me.CheckBoxpart90.UseVisualStyleBackColor = True
        '
        'ToolTip2
        '
        Me.ToolTip2.Active = False
        Me.ToolTip2.AutoPopDelay = 30000
        Me.ToolTip2.InitialDelay = 500
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.ReshowDelay = 100
        Me.ToolTip2.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip2.ToolTipTitle = "Pour . . ."
        '
        'CheckBoxPrintPerso
        '
        Me.CheckBoxPrintPerso.AutoSize = True
        Me.CheckBoxPrintPerso.Location = New System.Drawing.Point(54, 110)
        Me.CheckBoxPrintPerso.Name = "CheckBoxPrintPerso"
        Me.CheckBoxPrintPerso.Size = New System.Drawing.Size(144, 17)
        Me.CheckBoxPrintPerso.TabIndex = 21
        Me.CheckBoxPrintPerso.Text = "Impression personnalisée"
        Me.CheckBoxPrintPerso.UseMnemonic = False
        Me.CheckBoxPrintPerso.UseVisualStyleBackColor = True
        '
        'CheckBoxCadre
        '
        Me.CheckBoxCadre.AutoSize = True
        Me.CheckBoxCadre.Location = New System.Drawing.Point(419, 30)
        Me.CheckBoxCadre.Name = "CheckBoxCadre"
        Me.CheckBoxCadre.Size = New System.Drawing.Size(147, 17)
        Me.CheckBoxCadre.TabIndex = 22
        Me.CheckBoxCadre.Text = "Cadre autour du dessin ->"
        Me.CheckBoxCadre.UseMnemonic = False
        Me.CheckBoxCadre.UseVisualStyleBackColor = True
        '
        'GroupBoxEspaceHoriz
        '
        Me.GroupBoxEspaceHoriz.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxEspaceHoriz.Controls.Add(Me.ButtonMoinsEspHoriz)
        Me.GroupBoxEspaceHoriz.Controls.Add(Me.ButtonPlusEspHoriz)
        Me.GroupBoxEspaceHoriz.Controls.Add(Me.BoxEspHoriz)
        Me.GroupBoxEspaceHoriz.Location = New System.Drawing.Point(585, 12)
        Me.GroupBoxEspaceHoriz.Name = "GroupBoxEspaceHoriz"
        Me.GroupBoxEspaceHoriz.Size = New System.Drawing.Size(154, 44)
        Me.GroupBoxEspaceHoriz.TabIndex = 23
        Me.GroupBoxEspaceHoriz.TabStop = False
        Me.GroupBoxEspaceHoriz.Text = "Espace horizontal :"
        '
        'ButtonMoinsEspHoriz
        '
        Me.ButtonMoinsEspHoriz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoinsEspHoriz.Location = New System.Drawing.Point(111, 17)
        Me.ButtonMoinsEspHoriz.Name = "ButtonMoinsEspHoriz"
        Me.ButtonMoinsEspHoriz.Size = New System.Drawing.Size(20, 20)
        Me.ButtonMoinsEspHoriz.TabIndex = 5
        Me.ButtonMoinsEspHoriz.Text = "-"
        Me.ButtonMoinsEspHoriz.UseVisualStyleBackColor = True
        '
        'ButtonPlusEspHoriz
        '
        Me.ButtonPlusEspHoriz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlusEspHoriz.Location = New System.Drawing.Point(85, 17)
        Me.ButtonPlusEspHoriz.Name = "ButtonPlusEspHoriz"
        Me.ButtonPlusEspHoriz.Size = New System.Drawing.Size(20, 20)
        Me.ButtonPlusEspHoriz.TabIndex = 1
        Me.ButtonPlusEspHoriz.Text = "+"
        Me.ButtonPlusEspHoriz.UseVisualStyleBackColor = True
        '
        'BoxEspHoriz
        '
        Me.BoxEspHoriz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BoxEspHoriz.Location = New System.Drawing.Point(16, 18)
        Me.BoxEspHoriz.Mask = "999"
        Me.BoxEspHoriz.Name = "BoxEspHoriz"
        Me.BoxEspHoriz.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.BoxEspHoriz.Size = New System.Drawing.Size(39, 20)
        Me.BoxEspHoriz.TabIndex = 0
        Me.BoxEspHoriz.Text = "10"
        Me.BoxEspHoriz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBoxEspaceVert
        '
        Me.GroupBoxEspaceVert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxEspaceVert.Controls.Add(Me.ButtonMoinsEspVert)
        Me.GroupBoxEspaceVert.Controls.Add(Me.ButtonPlusEspVert)
        Me.GroupBoxEspaceVert.Controls.Add(Me.BoxEspVert)
        Me.GroupBoxEspaceVert.Location = New System.Drawing.Point(759, 12)
        Me.GroupBoxEspaceVert.Name = "GroupBoxEspaceVert"
        Me.GroupBoxEspaceVert.Size = New System.Drawing.Size(149, 44)
        Me.GroupBoxEspaceVert.TabIndex = 24
        Me.GroupBoxEspaceVert.TabStop = False
        Me.GroupBoxEspaceVert.Text = "Espace vertical :"
        '
        'ButtonMoinsEspVert
        '
        Me.ButtonMoinsEspVert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoinsEspVert.Location = New System.Drawing.Point(111, 17)
        Me.ButtonMoinsEspVert.Name = "ButtonMoinsEspVert"
        Me.ButtonMoinsEspVert.Size = New System.Drawing.Size(20, 20)
        Me.ButtonMoinsEspVert.TabIndex = 5
        Me.ButtonMoinsEspVert.Text = "-"
        Me.ButtonMoinsEspVert.UseVisualStyleBackColor = True
        '
        'ButtonPlusEspVert
        '
        Me.ButtonPlusEspVert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlusEspVert.Location = New System.Drawing.Point(85, 17)
        Me.ButtonPlusEspVert.Name = "ButtonPlusEspVert"
        Me.ButtonPlusEspVert.Size = New System.Drawing.Size(20, 20)
        Me.ButtonPlusEspVert.TabIndex = 1
        Me.ButtonPlusEspVert.Text = "+"
        Me.ButtonPlusEspVert.UseVisualStyleBackColor = True
        '
        'BoxEspVert
        '
        Me.BoxEspVert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BoxEspVert.Location = New System.Drawing.Point(16, 18)
        Me.BoxEspVert.Mask = "999"
        Me.BoxEspVert.Name = "BoxEspVert"
        Me.BoxEspVert.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.BoxEspVert.Size = New System.Drawing.Size(39, 20)
        Me.BoxEspVert.TabIndex = 0
        Me.BoxEspVert.Text = "5"
        Me.BoxEspVert.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CheckBoxTitre
        '
        Me.CheckBoxTitre.AutoSize = True
        Me.CheckBoxTitre.Checked = True
        Me.CheckBoxTitre.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxTitre.Location = New System.Drawing.Point(419, 190)
        Me.CheckBoxTitre.Name = "CheckBoxTitre"
        Me.CheckBoxTitre.Size = New System.Drawing.Size(158, 17)
        Me.CheckBoxTitre.TabIndex = 25
        Me.CheckBoxTitre.Text = "Titre au-dessus du dessin ->"
        Me.CheckBoxTitre.UseMnemonic = False
        Me.CheckBoxTitre.UseVisualStyleBackColor = True
        '
        'GroupBoxTitreVert
        '
        Me.GroupBoxTitreVert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTitreVert.Controls.Add(Me.ButtonMoinsTitreVert)
        Me.GroupBoxTitreVert.Controls.Add(Me.ButtonPlusTitreVert)
        Me.GroupBoxTitreVert.Controls.Add(Me.BoxTitreVert)
        Me.GroupBoxTitreVert.Location = New System.Drawing.Point(759, 174)
        Me.GroupBoxTitreVert.Name = "GroupBoxTitreVert"
        Me.GroupBoxTitreVert.Size = New System.Drawing.Size(149, 44)
        Me.GroupBoxTitreVert.TabIndex = 26
        Me.GroupBoxTitreVert.TabStop = False
        Me.GroupBoxTitreVert.Text = "Position verticale du titre :"
        '
        'ButtonMoinsTitreVert
        '
        Me.ButtonMoinsTitreVert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoinsTitreVert.Location = New System.Drawing.Point(111, 17)
        Me.ButtonMoinsTitreVert.Name = "ButtonMoinsTitreVert"
        Me.ButtonMoinsTitreVert.Size = New System.Drawing.Size(20, 20)
        Me.ButtonMoinsTitreVert.TabIndex = 5
        Me.ButtonMoinsTitreVert.Text = "-"
        Me.ButtonMoinsTitreVert.UseVisualStyleBackColor = True
        '
        'ButtonPlusTitreVert
        '
        Me.ButtonPlusTitreVert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlusTitreVert.Location = New System.Drawing.Point(85, 17)
        Me.ButtonPlusTitreVert.Name = "ButtonPlusTitreVert"
        Me.ButtonPlusTitreVert.Size = New System.Drawing.Size(20, 20)
        Me.ButtonPlusTitreVert.TabIndex = 1
        Me.ButtonPlusTitreVert.Text = "+"
        Me.ButtonPlusTitreVert.UseVisualStyleBackColor = True
        '
        'BoxTitreVert
        '
        Me.BoxTitreVert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BoxTitreVert.Location = New System.Drawing.Point(16, 18)
        Me.BoxTitreVert.Mask = "999"
        Me.BoxTitreVert.Name = "BoxTitreVert"
        Me.BoxTitreVert.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.BoxTitreVert.Size = New System.Drawing.Size(39, 20)
        Me.BoxTitreVert.TabIndex = 0
        Me.BoxTitreVert.Text = "110"
        Me.BoxTitreVert.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBoxTitreHoriz
        '
        Me.GroupBoxTitreHoriz.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTitreHoriz.Controls.Add(Me.ButtonMoinsTitreHoriz)
        Me.GroupBoxTitreHoriz.Controls.Add(Me.ButtonPlusTitreHoriz)
        Me.GroupBoxTitreHoriz.Controls.Add(Me.BoxTitreHoriz)
        Me.GroupBoxTitreHoriz.Location = New System.Drawing.Point(585, 174)
        Me.GroupBoxTitreHoriz.Name = "GroupBoxTitreHoriz"
        Me.GroupBoxTitreHoriz.Size = New System.Drawing.Size(154, 44)
        Me.GroupBoxTitreHoriz.TabIndex = 27
        Me.GroupBoxTitreHoriz.TabStop = False
        Me.GroupBoxTitreHoriz.Text = "Position horizontale du titre :"
        '
        'ButtonMoinsTitreHoriz
        '
        Me.ButtonMoinsTitreHoriz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoinsTitreHoriz.Location = New System.Drawing.Point(111, 17)
        Me.ButtonMoinsTitreHoriz.Name = "ButtonMoinsTitreHoriz"
        Me.ButtonMoinsTitreHoriz.Size = New System.Drawing.Size(20, 20)
        Me.ButtonMoinsTitreHoriz.TabIndex = 5
        Me.ButtonMoinsTitreHoriz.Text = "-"
        Me.ButtonMoinsTitreHoriz.UseVisualStyleBackColor = True
        '
        'ButtonPlusTitreHoriz
        '
        Me.ButtonPlusTitreHoriz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlusTitreHoriz.Location = New System.Drawing.Point(85, 17)
        Me.ButtonPlusTitreHoriz.Name = "ButtonPlusTitreHoriz"
        Me.ButtonPlusTitreHoriz.Size = New System.Drawing.Size(20, 20)
        Me.ButtonPlusTitreHoriz.TabIndex = 1
        Me.ButtonPlusTitreHoriz.Text = "+"
        Me.ButtonPlusTitreHoriz.UseVisualStyleBackColor = True
        '
        'BoxTitreHoriz
        '
        Me.BoxTitreHoriz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BoxTitreHoriz.Location = New System.Drawing.Point(16, 18)
        Me.BoxTitreHoriz.Mask = "999"
        Me.BoxTitreHoriz.Name = "BoxTitreHoriz"
        Me.BoxTitreHoriz.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.BoxTitreHoriz.Size = New System.Drawing.Size(39, 20)
        Me.BoxTitreHoriz.TabIndex = 0
        Me.BoxTitreHoriz.Text = "50"
        Me.BoxTitreHoriz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CheckBoxCercleinf
        '
        Me.CheckBoxCercleinf.AutoSize = True
        Me.CheckBoxCercleinf.Location = New System.Drawing.Point(54, 150)
        Me.CheckBoxCercleinf.Name = "CheckBoxCercleinf"
        Me.CheckBoxCercleinf.Size = New System.Drawing.Size(140, 17)
        Me.CheckBoxCercleinf.TabIndex = 28
        Me.CheckBoxCercleinf.Text = "Cercle inférieur en entier"
        Me.CheckBoxCercleinf.UseMnemonic = False
        Me.CheckBoxCercleinf.UseVisualStyleBackColor = True
        '
        'CheckBoxCentre
        '
        Me.CheckBoxCentre.AutoSize = True
        Me.CheckBoxCentre.Location = New System.Drawing.Point(54, 190)
        Me.CheckBoxCentre.Name = "CheckBoxCentre"
        Me.CheckBoxCentre.Size = New System.Drawing.Size(94, 17)
        Me.CheckBoxCentre.TabIndex = 29
        Me.CheckBoxCentre.Text = "Centre indiqué"
        Me.CheckBoxCentre.UseMnemonic = False
        Me.CheckBoxCentre.UseVisualStyleBackColor = True
        '
        'CheckBoxSauvegardePrefs
        '
        Me.CheckBoxSauvegardePrefs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxSauvegardePrefs.AutoSize = True
        Me.CheckBoxSauvegardePrefs.Checked = True
        Me.CheckBoxSauvegardePrefs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSauvegardePrefs.Location = New System.Drawing.Point(472, 454)
        Me.CheckBoxSauvegardePrefs.Name = "CheckBoxSauvegardePrefs"
        Me.CheckBoxSauvegardePrefs.Size = New System.Drawing.Size(163, 17)
        Me.CheckBoxSauvegardePrefs.TabIndex = 30
        Me.CheckBoxSauvegardePrefs.Text = "Sauvegarde des préférences"
        Me.CheckBoxSauvegardePrefs.UseMnemonic = False
        Me.CheckBoxSauvegardePrefs.UseVisualStyleBackColor = True
        '
        'CheckBoxSens
        '
        Me.CheckBoxSens.AutoSize = True
        Me.CheckBoxSens.Checked = True
        Me.CheckBoxSens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSens.Location = New System.Drawing.Point(54, 230)
        Me.CheckBoxSens.Name = "CheckBoxSens"
        Me.CheckBoxSens.Size = New System.Drawing.Size(168, 17)
        Me.CheckBoxSens.TabIndex = 31
        Me.CheckBoxSens.Text = "Affichage dans le sens horaire"
        Me.CheckBoxSens.UseMnemonic = False
        Me.CheckBoxSens.UseVisualStyleBackColor = True
        '
        'CheckBox360
        '
        Me.CheckBox360.AutoSize = True
        Me.CheckBox360.Location = New System.Drawing.Point(54, 270)
        Me.CheckBox360.Name = "CheckBox360"
        Me.CheckBox360.Size = New System.Drawing.Size(99, 17)
        Me.CheckBox360.TabIndex = 32
        Me.CheckBox360.Text = "Disque complet"
        Me.CheckBox360.UseMnemonic = False
        Me.CheckBox360.UseVisualStyleBackColor = True
        '
        'CheckBoxConfirmation
        '
        Me.CheckBoxConfirmation.AutoSize = True
        Me.CheckBoxConfirmation.Location = New System.Drawing.Point(54, 310)
        Me.CheckBoxConfirmation.Name = "CheckBoxConfirmation"
        Me.CheckBoxConfirmation.Size = New System.Drawing.Size(168, 17)
        Me.CheckBoxConfirmation.TabIndex = 33
        Me.CheckBoxConfirmation.Text = "Confirmation des sauvegardes"
        Me.CheckBoxConfirmation.UseMnemonic = False
        Me.CheckBoxConfirmation.UseVisualStyleBackColor = True
        '
        'ButtonVersion
        '
        Me.ButtonVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonVersion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonVersion.Location = New System.Drawing.Point(54, 448)
        Me.ButtonVersion.Name = "ButtonVersion"
        Me.ButtonVersion.Size = New System.Drawing.Size(140, 26)
        Me.ButtonVersion.TabIndex = 34
        Me.ButtonVersion.Text = "Versions et bugs"
        Me.ButtonVersion.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(932, 486)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonVersion)
        Me.Controls.Add(Me.CheckBoxConfirmation)
        Me.Controls.Add(Me.CheckBox360)
        Me.Controls.Add(Me.CheckBoxSens)
        Me.Controls.Add(Me.CheckBoxSauvegardePrefs)
        Me.Controls.Add(Me.CheckBoxCentre)
        Me.Controls.Add(Me.CheckBoxCercleinf)
        Me.Controls.Add(Me.GroupBoxTitreHoriz)
        Me.Controls.Add(Me.GroupBoxTitreVert)
        Me.Controls.Add(Me.CheckBoxTitre)
        Me.Controls.Add(Me.GroupBoxEspaceVert)
        Me.Controls.Add(Me.GroupBoxEspaceHoriz)
        Me.Controls.Add(Me.CheckBoxCadre)
        Me.Controls.Add(Me.CheckBoxPrintPerso)
        Me.Controls.Add(Me.CheckBoxpart90)
        Me.Controls.Add(Me.CheckBoxTooltip)
        Me.Controls.Add(Me.ButtonRetour)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form2"
        Me.GroupBoxEspaceHoriz.ResumeLayout(False)
        Me.GroupBoxEspaceHoriz.PerformLayout()
        Me.GroupBoxEspaceVert.ResumeLayout(False)
        Me.GroupBoxEspaceVert.PerformLayout()
        Me.GroupBoxTitreVert.ResumeLayout(False)
        Me.GroupBoxTitreVert.PerformLayout()
        Me.GroupBoxTitreHoriz.ResumeLayout(False)
        Me.GroupBoxTitreHoriz.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonRetour As System.Windows.Forms.Button
    Friend WithEvents CheckBoxTooltip As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxpart90 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBoxPrintPerso As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCadre As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxEspaceHoriz As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonMoinsEspHoriz As System.Windows.Forms.Button
    Friend WithEvents ButtonPlusEspHoriz As System.Windows.Forms.Button
    Friend WithEvents BoxEspHoriz As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GroupBoxEspaceVert As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonMoinsEspVert As System.Windows.Forms.Button
    Friend WithEvents ButtonPlusEspVert As System.Windows.Forms.Button
    Friend WithEvents BoxEspVert As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CheckBoxTitre As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxTitreVert As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonMoinsTitreVert As System.Windows.Forms.Button
    Friend WithEvents ButtonPlusTitreVert As System.Windows.Forms.Button
    Friend WithEvents BoxTitreVert As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GroupBoxTitreHoriz As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonMoinsTitreHoriz As System.Windows.Forms.Button
    Friend WithEvents ButtonPlusTitreHoriz As System.Windows.Forms.Button
    Friend WithEvents BoxTitreHoriz As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CheckBoxCercleinf As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCentre As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSauvegardePrefs As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSens As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox360 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxConfirmation As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonVersion As System.Windows.Forms.Button
End Class
