Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents BoxNombre As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GroupBoxNombre As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxRINF As System.Windows.Forms.GroupBox
    Friend WithEvents BoxRINF As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ButtonPlusNombre As System.Windows.Forms.Button
    Friend WithEvents ButtonMoinsNombre As System.Windows.Forms.Button
    Friend WithEvents ButtonMoinsRayon As System.Windows.Forms.Button
    Friend WithEvents ButtonPlusRayon As System.Windows.Forms.Button
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTailleLettre As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonMoinsTailleLettres As System.Windows.Forms.Button
    Friend WithEvents ButtonPlusTailleLettres As System.Windows.Forms.Button
    Friend WithEvents BoxTailleLettres As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ButtonSaveImage As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialogImage As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ButtonTitreImprime As System.Windows.Forms.Button
    Friend WithEvents ButtonSauverPlanche As System.Windows.Forms.Button
    Friend WithEvents ButtonChargerPlanche As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialogTexte As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialogTexte As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonIntitules As System.Windows.Forms.Button
    Friend WithEvents ButtonAide As System.Windows.Forms.Button
    Friend WithEvents ButtonAperçu As System.Windows.Forms.Button
    Friend WithEvents ButtonPref As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItemCouleurTexte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCouleurPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStripTitre As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemCouleurTitre As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ButtonQuitter As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItemInsererImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDéplacerLimage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PBox As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialogImage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripMenuItemOrienter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSupprimerLimage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemRedimensionner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCarteDidentité As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCouleurDuTITREDeLaPlanche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemVoirToutesLesCartesDidentité As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAncrage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonMemoire As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItemTailleTitre As System.Windows.Forms.ToolStripMenuItem

End Class
