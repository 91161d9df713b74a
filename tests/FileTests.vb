Imports System.IO
Imports Planche_Rad
Imports Xunit

''' <summary>Sauver Planche and Charger Planche.</summary>
Public Class FileTests

    ''' <summary>A board whose parts differ, with one image in part 3, in clockwise order on a full disc.</summary>
    Private Shared Sub Prepare()
        ' Demarre deletes the preference file and makes fresh default instances, so every setting
        ' below starts from the program's defaults and Prefs is the new Form2.
        Dim f = Demarre()
        Prefs.CheckBox360.Checked = True
        Prefs.CheckBoxCadre.Checked = True
        f.BoxNombre.Text = "4"
        f.BoxRINF.Text = "30"
        f.BoxTailleLettres.Text = "25"
        ' Portions is read by reflection and its slots 1 to 3 are replaced in place, so the form
        ' draws and saves these parts; part 3 keeps an empty Choix2.
        Dim p = Champ(Of Form1.Part())("Portions")
        p(1) = New Form1.Part("Un", "Premier", Color.FromArgb(0, 0, 255), Color.FromArgb(255, 0, 0), "MIN", 0, False, 0.4F)
        p(2) = New Form1.Part("Deux", "Second", Color.FromArgb(1, 2, 3), Color.FromArgb(200, 100, 50), "MAX", 7, True, 0.5F)
        p(3) = New Form1.Part("Trois", "", Color.Black, Color.White, "MOY", 0, True, 0.5F)
        ' Each of these three clicks opens one input or colour dialog, answered in turn by the
        ' first three entries of Reponses.
        f.ButtonTitreImprime.PerformClick()
        f.ToolStripMenuItemCouleurTitre.PerformClick()
        f.ToolStripMenuItemTailleTitre.PerformClick()
        ' Each Menu call right-clicks the middle of part 3 before choosing the item; inserting
        ' takes the PNG path and orienting takes the angle, while anchoring opens no dialog, since
        ' Reponses holds just five answers.
        Menu(Milieu(3), f.ToolStripMenuItemInsererImage)
        Menu(Milieu(3), f.ToolStripMenuItemOrienter)
        Menu(Milieu(3), f.ToolStripMenuItemAncrage)
    End Sub

    ''' <summary>The dialogs that Prepare opens, answered.</summary>
    Private Shared Function Reponses(png As String) As Action(Of Form)()
        ' Ui.Run hands out answers one per dialog as they open, so this list follows Prepare's
        ' clicks; "12,5" comes back as AngleRot 12.5, so the comma is read as the decimal
        ' separator.
        Return {Saisie("Planche d'essai"), Couleur(Color.FromArgb(10, 20, 30)), Saisie("33"), Fichier(png), Saisie("12,5")}
    End Function

    <Fact>
    Public Sub A_saved_board_comes_back_whole()
        Dim png = OutputTests.ImageDeTest("planche-j12.png")
        Dim txt = Path.Combine(Path.GetTempPath(), "planche-j12.txt")
        File.Delete(txt)
        Dim f As Form1 = Nothing
        Dim avant As Form1.Thumb
        Ui.Run(Sub()
                   Prepare()
                   f = Courant
                   ' Part 3's thumb is kept so its position and scale can be compared after the
                   ' reload.
                   avant = Vignette(3)
                   ' Saving takes the text path from the next answer; the window title then shows
                   ' the file's name without its extension.
                   f.ButtonSauverPlanche.PerformClick()
                   Assert.Equal("planche-j12 :  Titre = Planche d'essai  (Planche enregistrée)", f.Text)
                   ' changes, then Cancel in the dialog changes nothing
                   Prefs.CheckBox360.Checked = False
                   Prefs.CheckBoxCadre.Checked = False
                   Prefs.BoxEspHoriz.Text = "40"
                   f.BoxNombre.Text = "6"
                   Menu(Milieu(3), f.ToolStripMenuItemSupprimerLimage)
                   ' The load answers OK to a first dialog and then Cancel, so nothing is read and
                   ' n_choix keeps the 6 typed above.
                   f.ButtonChargerPlanche.PerformClick()
                   Assert.Equal(6, Champ(Of Integer)("n_choix"))
               End Sub, Reponses(png).Concat({Fichier(txt), Clic("OK"), Clic("Cancel")}).ToArray())
        Ui.Run(Sub()
                   ' The file holds nine lines per part plus 22 others: with 4 parts, 9 × 4 + 22 =
                   ' 58 lines.
                   Assert.Equal(9 * 4 + 22, File.ReadAllLines(txt).Length)
                   ' Only the file dialog is answered here, so this load must open no other dialog
                   ' for the run to pass.
                   f.ButtonChargerPlanche.PerformClick()
                   Assert.Equal(4, Champ(Of Integer)("n_choix"))
                   Assert.Equal("30", f.BoxRINF.Text.Trim)
                   Assert.Equal(25, Champ(Of Integer)("Taille_Lettres"))
                   Assert.Equal("Planche d'essai", Champ(Of String)("Titre_Imprime"))
                   Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), Champ(Of Color)("Couleur_Titre").ToArgb())
                   Assert.Equal(33, Champ(Of Integer)("Taille_Titre"))
                   Assert.True(Prefs.CheckBox360.Checked)
                   Assert.True(Prefs.CheckBoxCadre.Checked)
                   Assert.True(Prefs.CheckBoxSens.Checked)
                   ' BoxEspHoriz goes back from the 40 typed after saving to 10, and CadreX reads
                   ' 10 as well.
                   Assert.Equal("10", Prefs.BoxEspHoriz.Text.Trim)
                   Assert.Equal(10, Champ(Of Integer)("CadreX"))
                   Dim un = Part(1), deux = Part(2)
                   Assert.Equal({"Un", "Premier", "MIN", "Deux", "Second", "MAX"}, {un.Choix1, un.Choix2, un.Centrage, deux.Choix1, deux.Choix2, deux.Centrage})
                   Assert.Equal({Color.Blue.ToArgb(), Color.Red.ToArgb(), Color.FromArgb(1, 2, 3).ToArgb(), Color.FromArgb(200, 100, 50).ToArgb()},
                                {un.Couleur.ToArgb(), un.Fond.ToArgb(), deux.Couleur.ToArgb(), deux.Fond.ToArgb()})
                   Assert.Equal(7, deux.Marge)
                   Assert.False(un.LigneUnique)
                   Assert.True(deux.LigneUnique)
                   Assert.Equal(0.4F, un.CoeffAngleSéparation)
                   Dim v = Vignette(3)
                   Assert.Equal(png, v.ImageName)
                   Assert.NotNull(v.ImageGrosse)
                   Assert.Equal(avant.Pos, v.Pos)
                   Assert.Equal(CDbl(avant.Coeff), CDbl(v.Coeff), 5)
                   Assert.Equal(12.5, v.AngleRot)
                   Assert.True(v.Ancrage)
                   Assert.Equal("planche-j12 :  Titre = Planche d'essai  (Planche enregistrée)", f.Text)
                   ' After loading, modif is False and the title matches the one set when saving.
                   Assert.False(f.modif)
               End Sub, Fichier(txt))
    End Sub

    <Fact>
    Public Sub A_missing_image_is_reported_and_the_parts_still_load()
        Dim png = OutputTests.ImageDeTest("planche-absente.png")
        Dim txt = Path.Combine(Path.GetTempPath(), "planche-absente.txt")
        File.Delete(txt)
        Ui.Run(Sub()
                   Prepare()
                   ' Courant is the form Prepare started; its save dialog gets the first
                   ' Fichier(txt).
                   Courant.ButtonSauverPlanche.PerformClick()
                   ' The picture is removed only after saving, so the text file names a path that
                   ' no longer exists.
                   File.Delete(png)
                   ' A fresh form loads the file: the second Fichier(txt) picks it, and OK closes
                   ' the message about the missing image.
                   Demarre().ButtonChargerPlanche.PerformClick()
                   Assert.Contains("n'existe pas", Vus(Vus.Count - 1))
                   Assert.Equal("Trois", Part(3).Choix1)
                   Assert.Null(Vignette(3).ImageGrosse)
                   ' The missing picture leaves part 3 with no image and an empty name, while its
                   ' text and part 2's colours still load.
                   Assert.Equal("", Vignette(3).ImageName)
                   Assert.Equal(Color.FromArgb(200, 100, 50).ToArgb(), Part(2).Fond.ToArgb())
                   ' a file that is no picture
                   File.WriteAllText(png, "texte")
                   ' The same load with a text file in the picture's place, answered by the last
                   ' Fichier(txt) and OK.
                   Demarre().ButtonChargerPlanche.PerformClick()
                   Assert.Contains("Impossible de charger l'image", Vus(Vus.Count - 1))
                   Assert.Null(Vignette(3).ImageGrosse)
               End Sub, Reponses(png).Concat({Fichier(txt), Fichier(txt), Clic("OK"), Fichier(txt), Clic("OK")}).ToArray())
    End Sub

End Class
