Partial Class Form1
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BoxNombre = New System.Windows.Forms.MaskedTextBox()
        Me.GroupBoxNombre = New System.Windows.Forms.GroupBox()
        Me.ButtonMoinsNombre = New System.Windows.Forms.Button()
        Me.ButtonPlusNombre = New System.Windows.Forms.Button()
        Me.GroupBoxRINF = New System.Windows.Forms.GroupBox()
        Me.ButtonMoinsRayon = New System.Windows.Forms.Button()
        Me.ButtonPlusRayon = New System.Windows.Forms.Button()
        Me.BoxRINF = New System.Windows.Forms.MaskedTextBox()
        Me.ButtonPrint = New System.Windows.Forms.Button()
        Me.GroupBoxTailleLettre = New System.Windows.Forms.GroupBox()
        Me.ButtonMoinsTailleLettres = New System.Windows.Forms.Button()
        Me.ButtonPlusTailleLettres = New System.Windows.Forms.Button()
        Me.BoxTailleLettres = New System.Windows.Forms.MaskedTextBox()
        Me.ButtonSaveImage = New System.Windows.Forms.Button()
        Me.SaveFileDialogImage = New System.Windows.Forms.SaveFileDialog()
        Me.ButtonTitreImprime = New System.Windows.Forms.Button()
        Me.ContextMenuStripTitre = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCouleurTitre = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemTailleTitre = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonSauverPlanche = New System.Windows.Forms.Button()
        Me.ButtonChargerPlanche = New System.Windows.Forms.Button()
        Me.SaveFileDialogTexte = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialogTexte = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonMemoire = New System.Windows.Forms.Button()
        Me.ButtonIntitules = New System.Windows.Forms.Button()
        Me.ButtonAide = New System.Windows.Forms.Button()
        Me.ButtonAperçu = New System.Windows.Forms.Button()
        Me.ButtonPref = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolStripMenuItemCouleurTexte = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemCouleurPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCouleurDuTITREDeLaPlanche = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemTailleDuTITREDeLaPlanche = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemJustificationTexte = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemMargePart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemLigneUnique = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemInsererImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDéplacerLimage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemOrienter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemRedimensionner = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSupprimerLimage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAncrage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemCarteDidentité = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemVoirToutesLesCartesDidentité = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonQuitter = New System.Windows.Forms.Button()
        Me.PBox = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialogImage = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStripMenuItemCoeffAngleSeparation = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBoxNombre.SuspendLayout
        Me.GroupBoxRINF.SuspendLayout
        Me.GroupBoxTailleLettre.SuspendLayout
        Me.ContextMenuStripTitre.SuspendLayout
        Me.ContextMenuStrip1.SuspendLayout
        CType(Me.PBox,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'BoxNombre
        '
        Me.BoxNombre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BoxNombre.Location = New System.Drawing.Point(16, 18)
        Me.BoxNombre.Mask = "999"
        Me.BoxNombre.Name = "BoxNombre"
        Me.BoxNombre.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.BoxNombre.Size = New System.Drawing.Size(39, 20)
        Me.BoxNombre.TabIndex = 0
        Me.BoxNombre.Text = "5"
        Me.BoxNombre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBoxNombre
        '
        Me.GroupBoxNombre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBoxNombre.Controls.Add(Me.ButtonMoinsNombre)
        Me.GroupBoxNombre.Controls.Add(Me.ButtonPlusNombre)
        Me.GroupBoxNombre.Controls.Add(Me.BoxNombre)
        Me.GroupBoxNombre.Location = New System.Drawing.Point(696, 8)
        Me.GroupBoxNombre.Name = "GroupBoxNombre"
        Me.GroupBoxNombre.Size = New System.Drawing.Size(137, 44)
        Me.GroupBoxNombre.TabIndex = 1
        Me.GroupBoxNombre.TabStop = false
        Me.GroupBoxNombre.Text = "    Choix offerts :"
        '
        'ButtonMoinsNombre
        '
        Me.ButtonMoinsNombre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoinsNombre.Location = New System.Drawing.Point(111, 17)
        Me.ButtonMoinsNombre.Name = "ButtonMoinsNombre"
        Me.ButtonMoinsNombre.Size = New System.Drawing.Size(20, 20)
        Me.ButtonMoinsNombre.TabIndex = 5
        Me.ButtonMoinsNombre.Text = "-"
        Me.ButtonMoinsNombre.UseVisualStyleBackColor = true
        '
        'ButtonPlusNombre
        '
        Me.ButtonPlusNombre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlusNombre.Location = New System.Drawing.Point(85, 17)
        Me.ButtonPlusNombre.Name = "ButtonPlusNombre"
        Me.ButtonPlusNombre.Size = New System.Drawing.Size(20, 20)
        Me.ButtonPlusNombre.TabIndex = 1
        Me.ButtonPlusNombre.Text = "+"
        Me.ButtonPlusNombre.UseVisualStyleBackColor = true
        '
        'GroupBoxRINF
        '
        Me.GroupBoxRINF.Controls.Add(Me.ButtonMoinsRayon)
        Me.GroupBoxRINF.Controls.Add(Me.ButtonPlusRayon)
        Me.GroupBoxRINF.Controls.Add(Me.BoxRINF)
        Me.GroupBoxRINF.Location = New System.Drawing.Point(846, 8)
        Me.GroupBoxRINF.Name = "GroupBoxRINF"
        Me.GroupBoxRINF.Size = New System.Drawing.Size(137, 44)
        Me.GroupBoxRINF.TabIndex = 3
        Me.GroupBoxRINF.TabStop = false
        Me.GroupBoxRINF.Text = "Rayon Inférieur (en %)  :"
        '
        'ButtonMoinsRayon
        '
        Me.ButtonMoinsRayon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoinsRayon.Location = New System.Drawing.Point(111, 17)
        Me.ButtonMoinsRayon.Name = "ButtonMoinsRayon"
        Me.ButtonMoinsRayon.Size = New System.Drawing.Size(20, 20)
        Me.ButtonMoinsRayon.TabIndex = 4
        Me.ButtonMoinsRayon.Text = "-"
        Me.ButtonMoinsRayon.UseVisualStyleBackColor = true
        '
        'ButtonPlusRayon
        '
        Me.ButtonPlusRayon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlusRayon.Location = New System.Drawing.Point(85, 17)
        Me.ButtonPlusRayon.Name = "ButtonPlusRayon"
        Me.ButtonPlusRayon.Size = New System.Drawing.Size(20, 20)
        Me.ButtonPlusRayon.TabIndex = 4
        Me.ButtonPlusRayon.Text = "+"
        Me.ButtonPlusRayon.UseVisualStyleBackColor = true
        '
        'BoxRINF
        '
        Me.BoxRINF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BoxRINF.Location = New System.Drawing.Point(16, 17)
        Me.BoxRINF.Mask = "999"
        Me.BoxRINF.Name = "BoxRINF"
        Me.BoxRINF.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.BoxRINF.Size = New System.Drawing.Size(39, 20)
        Me.BoxRINF.TabIndex = 0
        Me.BoxRINF.Text = "20"
        Me.BoxRINF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPrint.Location = New System.Drawing.Point(8, 72)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(136, 26)
        Me.ButtonPrint.TabIndex = 4
        Me.ButtonPrint.Text = "Impression"
        Me.ButtonPrint.UseVisualStyleBackColor = true
        '
        'GroupBoxTailleLettre
        '
        Me.GroupBoxTailleLettre.Controls.Add(Me.ButtonMoinsTailleLettres)
        Me.GroupBoxTailleLettre.Controls.Add(Me.ButtonPlusTailleLettres)
        Me.GroupBoxTailleLettre.Controls.Add(Me.BoxTailleLettres)
        Me.GroupBoxTailleLettre.Location = New System.Drawing.Point(846, 58)
        Me.GroupBoxTailleLettre.Name = "GroupBoxTailleLettre"
        Me.GroupBoxTailleLettre.Size = New System.Drawing.Size(137, 44)
        Me.GroupBoxTailleLettre.TabIndex = 8
        Me.GroupBoxTailleLettre.TabStop = false
        Me.GroupBoxTailleLettre.Text = "Taille lettres (pixels) :"
        '
        'ButtonMoinsTailleLettres
        '
        Me.ButtonMoinsTailleLettres.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonMoinsTailleLettres.Location = New System.Drawing.Point(111, 17)
        Me.ButtonMoinsTailleLettres.Name = "ButtonMoinsTailleLettres"
        Me.ButtonMoinsTailleLettres.Size = New System.Drawing.Size(20, 20)
        Me.ButtonMoinsTailleLettres.TabIndex = 4
        Me.ButtonMoinsTailleLettres.Text = "-"
        Me.ButtonMoinsTailleLettres.UseVisualStyleBackColor = true
        '
        'ButtonPlusTailleLettres
        '
        Me.ButtonPlusTailleLettres.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPlusTailleLettres.Location = New System.Drawing.Point(85, 17)
        Me.ButtonPlusTailleLettres.Name = "ButtonPlusTailleLettres"
        Me.ButtonPlusTailleLettres.Size = New System.Drawing.Size(20, 20)
        Me.ButtonPlusTailleLettres.TabIndex = 4
        Me.ButtonPlusTailleLettres.Text = "+"
        Me.ButtonPlusTailleLettres.UseVisualStyleBackColor = true
        '
        'BoxTailleLettres
        '
        Me.BoxTailleLettres.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BoxTailleLettres.Location = New System.Drawing.Point(16, 17)
        Me.BoxTailleLettres.Mask = "99"
        Me.BoxTailleLettres.Name = "BoxTailleLettres"
        Me.BoxTailleLettres.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.BoxTailleLettres.Size = New System.Drawing.Size(39, 20)
        Me.BoxTailleLettres.TabIndex = 0
        Me.BoxTailleLettres.Text = "20"
        Me.BoxTailleLettres.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonSaveImage
        '
        Me.ButtonSaveImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonSaveImage.Location = New System.Drawing.Point(423, 40)
        Me.ButtonSaveImage.Name = "ButtonSaveImage"
        Me.ButtonSaveImage.Size = New System.Drawing.Size(136, 26)
        Me.ButtonSaveImage.TabIndex = 9
        Me.ButtonSaveImage.Text = "Enregistrer l'image"
        Me.ButtonSaveImage.UseVisualStyleBackColor = true
        '
        'SaveFileDialogImage
        '
        Me.SaveFileDialogImage.DefaultExt = "jpg"
        Me.SaveFileDialogImage.Filter = "Image GIF|*.GIF|Image JPEG (*.JPG)|*.JPG|Image BMP|*.BMP|Image PNG|*.PNG|Image TI"& _ 
            "FF (*.TIF)|*.TIF|Image ICONE (*.ICO)|*.ICO|Image EXIF (*.XIF)|*.XIF|Image EMF|*.E"& _ 
            "MF|Tous les fichiers (*.*)|*.*"
        Me.SaveFileDialogImage.FilterIndex = 2
        Me.SaveFileDialogImage.Title = "Choisissez le nom du fichier-image de sauvegarde :"
        '
        'ButtonTitreImprime
        '
        Me.ButtonTitreImprime.ContextMenuStrip = Me.ContextMenuStripTitre
        Me.ButtonTitreImprime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonTitreImprime.Location = New System.Drawing.Point(8, 8)
        Me.ButtonTitreImprime.Name = "ButtonTitreImprime"
        Me.ButtonTitreImprime.Size = New System.Drawing.Size(136, 26)
        Me.ButtonTitreImprime.TabIndex = 10
        Me.ButtonTitreImprime.Text = "Titre imprimé"
        Me.ButtonTitreImprime.UseVisualStyleBackColor = true
        '
        'ContextMenuStripTitre
        '
        Me.ContextMenuStripTitre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCouleurTitre, Me.ToolStripMenuItemTailleTitre})
        Me.ContextMenuStripTitre.Name = "ContextMenuStrip1"
        Me.ContextMenuStripTitre.Size = New System.Drawing.Size(236, 48)
        Me.ContextMenuStripTitre.Text = "TITRE :"
        '
        'ToolStripMenuItemCouleurTitre
        '
        Me.ToolStripMenuItemCouleurTitre.Name = "ToolStripMenuItemCouleurTitre"
        Me.ToolStripMenuItemCouleurTitre.Size = New System.Drawing.Size(235, 22)
        Me.ToolStripMenuItemCouleurTitre.Text = "Couleur du TITRE de la planche"
        '
        'ToolStripMenuItemTailleTitre
        '
        Me.ToolStripMenuItemTailleTitre.Name = "ToolStripMenuItemTailleTitre"
        Me.ToolStripMenuItemTailleTitre.Size = New System.Drawing.Size(235, 22)
        Me.ToolStripMenuItemTailleTitre.Text = "Taille du TITRE de la planche"
        '
        'ButtonSauverPlanche
        '
        Me.ButtonSauverPlanche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonSauverPlanche.Location = New System.Drawing.Point(150, 40)
        Me.ButtonSauverPlanche.Name = "ButtonSauverPlanche"
        Me.ButtonSauverPlanche.Size = New System.Drawing.Size(136, 26)
        Me.ButtonSauverPlanche.TabIndex = 11
        Me.ButtonSauverPlanche.Text = "Sauver Planche"
        Me.ButtonSauverPlanche.UseVisualStyleBackColor = true
        '
        'ButtonChargerPlanche
        '
        Me.ButtonChargerPlanche.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonChargerPlanche.Location = New System.Drawing.Point(150, 8)
        Me.ButtonChargerPlanche.Name = "ButtonChargerPlanche"
        Me.ButtonChargerPlanche.Size = New System.Drawing.Size(136, 26)
        Me.ButtonChargerPlanche.TabIndex = 12
        Me.ButtonChargerPlanche.Text = "Charger Planche"
        Me.ButtonChargerPlanche.UseVisualStyleBackColor = true
        '
        'SaveFileDialogTexte
        '
        Me.SaveFileDialogTexte.DefaultExt = "txt"
        Me.SaveFileDialogTexte.Filter = "Fichiers Texte (*.txt)|*.txt"
        Me.SaveFileDialogTexte.Title = "Choisissez le nom du fichier-texte de sauvegarde :"
        '
        'OpenFileDialogTexte
        '
        Me.OpenFileDialogTexte.Filter = "Fichiers Texte (*.txt)|*.txt"
        Me.OpenFileDialogTexte.InitialDirectory = "Mes Documents"
        Me.OpenFileDialogTexte.Title = "     Choisissez le nom de la planche à charger  :"
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = false
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = true
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Pour . . ."
        '
        'ButtonMemoire
        '
        Me.ButtonMemoire.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ButtonMemoire.Location = New System.Drawing.Point(696, 52)
        Me.ButtonMemoire.Name = "ButtonMemoire"
        Me.ButtonMemoire.Size = New System.Drawing.Size(137, 26)
        Me.ButtonMemoire.TabIndex = 21
        Me.ButtonMemoire.Text = "Mém : "
        Me.ToolTip1.SetToolTip(Me.ButtonMemoire, "Afficher la mémoire physique disponible")
        Me.ButtonMemoire.UseVisualStyleBackColor = true
        '
        'ButtonIntitules
        '
        Me.ButtonIntitules.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonIntitules.Location = New System.Drawing.Point(150, 72)
        Me.ButtonIntitules.Name = "ButtonIntitules"
        Me.ButtonIntitules.Size = New System.Drawing.Size(136, 26)
        Me.ButtonIntitules.TabIndex = 14
        Me.ButtonIntitules.Text = "Générer Intitulés"
        Me.ButtonIntitules.UseVisualStyleBackColor = true
        '
        'ButtonAide
        '
        Me.ButtonAide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonAide.Location = New System.Drawing.Point(423, 8)
        Me.ButtonAide.Name = "ButtonAide"
        Me.ButtonAide.Size = New System.Drawing.Size(136, 26)
        Me.ButtonAide.TabIndex = 15
        Me.ButtonAide.Text = "AIDE"
        Me.ButtonAide.UseVisualStyleBackColor = true
        '
        'ButtonAperçu
        '
        Me.ButtonAperçu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonAperçu.Location = New System.Drawing.Point(8, 40)
        Me.ButtonAperçu.Name = "ButtonAperçu"
        Me.ButtonAperçu.Size = New System.Drawing.Size(136, 26)
        Me.ButtonAperçu.TabIndex = 16
        Me.ButtonAperçu.Text = "Aperçu"
        Me.ButtonAperçu.UseVisualStyleBackColor = true
        '
        'ButtonPref
        '
        Me.ButtonPref.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer))
        Me.ButtonPref.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPref.Location = New System.Drawing.Point(423, 72)
        Me.ButtonPref.Name = "ButtonPref"
        Me.ButtonPref.Size = New System.Drawing.Size(136, 26)
        Me.ButtonPref.TabIndex = 17
        Me.ButtonPref.Text = "Préférences"
        Me.ButtonPref.UseVisualStyleBackColor = false
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = true
        Me.ColorDialog1.FullOpen = true
        Me.ColorDialog1.ShowHelp = true
        Me.ColorDialog1.SolidColorOnly = true
        '
        'ToolStripMenuItemCouleurTexte
        '
        Me.ToolStripMenuItemCouleurTexte.Name = "ToolStripMenuItemCouleurTexte"
        Me.ToolStripMenuItemCouleurTexte.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemCouleurTexte.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemCouleurTexte.Text = "Couleur du Texte dans cette part"
        '
        'ToolStripMenuItemCouleurPart
        '
        Me.ToolStripMenuItemCouleurPart.Name = "ToolStripMenuItemCouleurPart"
        Me.ToolStripMenuItemCouleurPart.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemCouleurPart.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemCouleurPart.Text = "Couleur de la Part"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCouleurDuTITREDeLaPlanche, Me.ToolStripMenuItemTailleDuTITREDeLaPlanche, Me.ToolStripSeparator3, Me.ToolStripMenuItemCouleurTexte, Me.ToolStripMenuItemJustificationTexte, Me.ToolStripMenuItemMargePart, Me.ToolStripMenuItemLigneUnique, Me.ToolStripMenuItemCoeffAngleSeparation, Me.ToolStripMenuItemCouleurPart, Me.ToolStripSeparator1, Me.ToolStripMenuItemInsererImage, Me.ToolStripMenuItemDéplacerLimage, Me.ToolStripMenuItemOrienter, Me.ToolStripMenuItemRedimensionner, Me.ToolStripMenuItemSupprimerLimage, Me.ToolStripMenuItemAncrage, Me.ToolStripSeparator2, Me.ToolStripMenuItemCarteDidentité, Me.ToolStripMenuItemVoirToutesLesCartesDidentité})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(343, 396)
        Me.ContextMenuStrip1.Text = "COULEURS et IMAGES  : "
        '
        'ToolStripMenuItemCouleurDuTITREDeLaPlanche
        '
        Me.ToolStripMenuItemCouleurDuTITREDeLaPlanche.Name = "ToolStripMenuItemCouleurDuTITREDeLaPlanche"
        Me.ToolStripMenuItemCouleurDuTITREDeLaPlanche.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemCouleurDuTITREDeLaPlanche.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemCouleurDuTITREDeLaPlanche.Text = "Couleur du TITRE de la planche"
        '
        'ToolStripMenuItemTailleDuTITREDeLaPlanche
        '
        Me.ToolStripMenuItemTailleDuTITREDeLaPlanche.Name = "ToolStripMenuItemTailleDuTITREDeLaPlanche"
        Me.ToolStripMenuItemTailleDuTITREDeLaPlanche.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemTailleDuTITREDeLaPlanche.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemTailleDuTITREDeLaPlanche.Text = "Taille du TITRE de la planche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripMenuItemJustificationTexte
        '
        Me.ToolStripMenuItemJustificationTexte.Name = "ToolStripMenuItemJustificationTexte"
        Me.ToolStripMenuItemJustificationTexte.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemJustificationTexte.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemJustificationTexte.Text = "Changer la justification du texte de cette part"
        '
        'ToolStripMenuItemMargePart
        '
        Me.ToolStripMenuItemMargePart.Name = "ToolStripMenuItemMargePart"
        Me.ToolStripMenuItemMargePart.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemMargePart.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemMargePart.Text = "Changer la marge du texte de cette part"
        '
        'ToolStripMenuItemLigneUnique
        '
        Me.ToolStripMenuItemLigneUnique.Name = "ToolStripMenuItemLigneUnique"
        Me.ToolStripMenuItemLigneUnique.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemLigneUnique.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemLigneUnique.Text = "1 ligne <-> 2 lignes pour cette part"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripMenuItemInsererImage
        '
        Me.ToolStripMenuItemInsererImage.Name = "ToolStripMenuItemInsererImage"
        Me.ToolStripMenuItemInsererImage.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemInsererImage.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemInsererImage.Text = "Insérer une image dans cette part"
        '
        'ToolStripMenuItemDéplacerLimage
        '
        Me.ToolStripMenuItemDéplacerLimage.Name = "ToolStripMenuItemDéplacerLimage"
        Me.ToolStripMenuItemDéplacerLimage.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemDéplacerLimage.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemDéplacerLimage.Text = "Déplacer l'image de cette part"
        '
        'ToolStripMenuItemOrienter
        '
        Me.ToolStripMenuItemOrienter.Name = "ToolStripMenuItemOrienter"
        Me.ToolStripMenuItemOrienter.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemOrienter.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemOrienter.Text = "Orienter l'image de cette part"
        '
        'ToolStripMenuItemRedimensionner
        '
        Me.ToolStripMenuItemRedimensionner.Name = "ToolStripMenuItemRedimensionner"
        Me.ToolStripMenuItemRedimensionner.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemRedimensionner.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemRedimensionner.Text = "Redimensionner l'image de cette part"
        '
        'ToolStripMenuItemSupprimerLimage
        '
        Me.ToolStripMenuItemSupprimerLimage.Name = "ToolStripMenuItemSupprimerLimage"
        Me.ToolStripMenuItemSupprimerLimage.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemSupprimerLimage.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemSupprimerLimage.Text = "Supprimer l'image de cette part"
        '
        'ToolStripMenuItemAncrage
        '
        Me.ToolStripMenuItemAncrage.Name = "ToolStripMenuItemAncrage"
        Me.ToolStripMenuItemAncrage.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemAncrage.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemAncrage.Text = "Ancrer/libérer l'image de cette part"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripMenuItemCarteDidentité
        '
        Me.ToolStripMenuItemCarteDidentité.Name = "ToolStripMenuItemCarteDidentité"
        Me.ToolStripMenuItemCarteDidentité.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemCarteDidentité.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemCarteDidentité.Text = "Carte d'identité de cette part"
        '
        'ToolStripMenuItemVoirToutesLesCartesDidentité
        '
        Me.ToolStripMenuItemVoirToutesLesCartesDidentité.Name = "ToolStripMenuItemVoirToutesLesCartesDidentité"
        Me.ToolStripMenuItemVoirToutesLesCartesDidentité.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemVoirToutesLesCartesDidentité.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemVoirToutesLesCartesDidentité.Text = "Voir toutes les cartes d'identité"
        '
        'ButtonQuitter
        '
        Me.ButtonQuitter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonQuitter.Location = New System.Drawing.Point(696, 77)
        Me.ButtonQuitter.Name = "ButtonQuitter"
        Me.ButtonQuitter.Size = New System.Drawing.Size(137, 26)
        Me.ButtonQuitter.TabIndex = 18
        Me.ButtonQuitter.Text = "QUITTER"
        Me.ButtonQuitter.UseVisualStyleBackColor = true
        '
        'PBox
        '
        Me.PBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PBox.Location = New System.Drawing.Point(21, 118)
        Me.PBox.Name = "PBox"
        Me.PBox.Size = New System.Drawing.Size(15, 13)
        Me.PBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBox.TabIndex = 19
        Me.PBox.TabStop = false
        '
        'OpenFileDialogImage
        '
        Me.OpenFileDialogImage.Filter = "Image GIF|*.GIF|Image JPEG (*.JPG)|*.JPG|Image BMP|*.BMP|Image PNG|*.PNG|Image TI"& _ 
            "FF (*.TIF)|*.TIF|Image ICONE (*.ICO)|*.ICO|Image EXIF (*.XIF)|*.XIF|Image EMF|*.E"& _ 
            "MF|Tous les fichiers (*.*)|*.*"
        Me.OpenFileDialogImage.FilterIndex = 2
        Me.OpenFileDialogImage.InitialDirectory = "Mes Documents"
        Me.OpenFileDialogImage.Title = "     Choisissez l'image à charger pour cette part  :"
        '
        'ToolStripMenuItemCoeffAngleSeparation
        '
        Me.ToolStripMenuItemCoeffAngleSeparation.Name = "ToolStripMenuItemCoeffAngleSeparation"
        Me.ToolStripMenuItemCoeffAngleSeparation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E),System.Windows.Forms.Keys)
        Me.ToolStripMenuItemCoeffAngleSeparation.Size = New System.Drawing.Size(342, 22)
        Me.ToolStripMenuItemCoeffAngleSeparation.Text = "Changer l'eloignement entre les 2 textes"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = true
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1016, 684)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.ButtonMemoire)
        Me.Controls.Add(Me.PBox)
        Me.Controls.Add(Me.ButtonPref)
        Me.Controls.Add(Me.ButtonAperçu)
        Me.Controls.Add(Me.ButtonQuitter)
        Me.Controls.Add(Me.ButtonAide)
        Me.Controls.Add(Me.ButtonIntitules)
        Me.Controls.Add(Me.ButtonChargerPlanche)
        Me.Controls.Add(Me.ButtonSauverPlanche)
        Me.Controls.Add(Me.ButtonTitreImprime)
        Me.Controls.Add(Me.ButtonSaveImage)
        Me.Controls.Add(Me.GroupBoxTailleLettre)
        Me.Controls.Add(Me.ButtonPrint)
        Me.Controls.Add(Me.GroupBoxRINF)
        Me.Controls.Add(Me.GroupBoxNombre)
        Me.DoubleBuffered = true
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "                                                                              Génération d'une planche de choix"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBoxNombre.ResumeLayout(false)
        Me.GroupBoxNombre.PerformLayout
        Me.GroupBoxRINF.ResumeLayout(false)
        Me.GroupBoxRINF.PerformLayout
        Me.GroupBoxTailleLettre.ResumeLayout(false)
        Me.GroupBoxTailleLettre.PerformLayout
        Me.ContextMenuStripTitre.ResumeLayout(false)
        Me.ContextMenuStrip1.ResumeLayout(false)
        CType(Me.PBox,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub


End Class
