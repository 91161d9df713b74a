Imports System.IO
Imports Planche_Rad
Imports Xunit

''' <summary>Start, the three boxes, the printed title, the parts' texts and styles, labels, cards,
''' help, preferences and quitting, then the rules they rest on.</summary>
Public Class BoardTests

    ''' <summary>
    ''' Polls with DoEvents for up to five seconds until the form reaches the screen's working
    ''' width, then checks the default board: five parts over a half disc and the caption of an
    ''' unsaved board.
    ''' </summary>
    <Fact>
    Public Sub Start_shows_the_half_disc_of_five_parts()
        Ui.Run(Sub()
                   Dim f = Demarre()
                   Dim fin = Date.Now.AddSeconds(5)
                   ' DoEvents lets pending layout and resize messages run. The deadline stops the
                   ' loop if the form never widens, so the assert after it fails instead of the
                   ' test hanging.
                   While f.Width < Screen.PrimaryScreen.WorkingArea.Width AndAlso Date.Now < fin
                       Application.DoEvents()
                   End While
                   Assert.True(f.Width >= Screen.PrimaryScreen.WorkingArea.Width)
                   Assert.Equal(5, Champ(Of Integer)("n_choix"))
                   Assert.Contains(" MO ", f.ButtonMemoire.Text)
                   Assert.Equal(" ??? :  (Planche non enregistrée)", f.Text)
                   Dim b = Dessine()
                   Dim c = Champ(Of Point)("Centre_Dessin180")
                   Dim r = Champ(Of Single)("rSUP180")
                   ' The default inner radius is a fifth of the outer one. The third argument of
                   ' Assert.Equal is a decimal precision, so the two singles must agree to two
                   ' places.
                   Assert.Equal(0.2F * r, Champ(Of Single)("rINF180"), 2)
                   ' outer arc and inner circle at the top, inside the screen, nothing between them
                   Assert.True(Compte(b, New Point(c.X, CInt(c.Y - r)), 2, Color.Black) > 0)
                   Assert.True(Compte(b, New Point(c.X, CInt(c.Y - 0.2 * r)), 2, Color.Black) > 0)
                   ' With five parts over 180 degrees each part spans 36 degrees, so the borders
                   ' lie at 36, 72, 108 and 144. Straight up at 90 degrees is inside the middle
                   ' part, and halfway between the circles no black is expected there.
                   Assert.Equal(0, Compte(b, New Point(c.X, CInt(c.Y - 0.6 * r)), 2, Color.Black))
                   ' a border between two of the five parts
                   Dim a = Math.PI / 5
                   ' Pi/5 is 36 degrees, the first border. The probe sits 0.6 r along it, and Y is
                   ' subtracted because screen Y grows downward.
                   Assert.True(Compte(b, New Point(CInt(c.X + 0.6 * r * Math.Cos(a)), CInt(c.Y - 0.6 * r * Math.Sin(a))), 1, Color.Black) > 0)
               End Sub)
    End Sub

    ''' <summary>
    ''' Typing 8 and pressing plus gives 9; two minus clicks give 7. With seven parts the first
    ''' border moves to pi/7, about 25.7 degrees.
    ''' </summary>
    <Fact>
    Public Sub Part_count_follows_the_box_and_its_buttons()
        Ui.Run(Sub()
                   Dim f = Demarre()
                   f.BoxNombre.Text = "8"
                   f.ButtonPlusNombre.PerformClick()
                   Assert.Equal(9, Champ(Of Integer)("n_choix"))
                   f.ButtonMoinsNombre.PerformClick()
                   f.ButtonMoinsNombre.PerformClick()
                   Assert.Equal(7, Champ(Of Integer)("n_choix"))
                   Dim b = Dessine()
                   Dim c = Champ(Of Point)("Centre_Dessin180")
                   ' This r is the probe distance, 0.6 of the outer radius, which lies between the
                   ' default inner circle at 0.2 and the arc.
                   Dim r = Champ(Of Single)("rSUP180") * 0.6
                   Dim a = Math.PI / 7
                   Assert.True(Compte(b, New Point(CInt(c.X + r * Math.Cos(a)), CInt(c.Y - r * Math.Sin(a))), 1, Color.Black) > 0)
               End Sub)
    End Sub

    ''' <summary>
    ''' Typing 39 and pressing plus makes 40 percent. The inner circle moves to 0.4 r and nothing
    ''' stays at the old 0.2 r.
    ''' </summary>
    <Fact>
    Public Sub Inner_radius_follows_the_box_and_its_buttons()
        Ui.Run(Sub()
                   Dim f = Demarre()
                   f.BoxRINF.Text = "39"
                   f.ButtonPlusRayon.PerformClick()
                   Dim b = Dessine()
                   Dim c = Champ(Of Point)("Centre_Dessin180")
                   Dim r = Champ(Of Single)("rSUP180")
                   Assert.Equal(0.4F * r, Champ(Of Single)("rINF180"), 2)
                   Assert.True(Compte(b, New Point(c.X, CInt(c.Y - 0.4 * r)), 2, Color.Black) > 0)
                   Assert.Equal(0, Compte(b, New Point(c.X, CInt(c.Y - 0.2 * r)), 2, Color.Black))
                   ' an emptied box: no inner circle
                   f.BoxRINF.Text = ""
                   Dessine()
                   Assert.Equal(0.0F, Champ(Of Single)("rINF180"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Letter_size_redraws_the_texts()
        Dim f As Form1 = Nothing
        Ui.Run(Sub()
                   f = Demarre()
                   Souris("MouseDoubleClick", MouseButtons.Left, Milieu(3))
               End Sub, Saisie("MMMM"), Saisie("x"))
        Ui.Run(Sub()
                   Dim petit = Compte(Dessine(), Milieu(3), 60, Color.Black)
                   f.BoxTailleLettres.Text = "40"
                   Assert.Equal(40, Champ(Of Integer)("Taille_Lettres"))
                   Assert.True(Compte(Dessine(), Milieu(3), 60, Color.Black) > 2 * petit)
                   ' Unlike the inner-radius box, the letter-size box does not stay empty: both
                   ' the box and Taille_Lettres go back to 1.
                   f.BoxTailleLettres.Text = ""
                   Assert.Equal("1", f.BoxTailleLettres.Text.Trim)
                   Assert.Equal(1, Champ(Of Integer)("Taille_Lettres"))
               End Sub)
    End Sub

    ''' <summary>
    ''' The first click on the title button takes Mon titre. The second is cancelled, and the test
    ''' expects the title kept. The colour and size menu items then take red and 40.
    ''' </summary>
    <Fact>
    Public Sub Printed_title_its_colour_and_size()
        Dim f As Form1 = Nothing
        Ui.Run(Sub()
                   f = Demarre()
                   f.ButtonTitreImprime.PerformClick()
                   f.ButtonTitreImprime.PerformClick()
                   f.ToolStripMenuItemCouleurTitre.PerformClick()
                   f.ToolStripMenuItemTailleTitre.PerformClick()
               End Sub, Saisie("Mon titre"), Clic("Cancel"), Couleur(Color.Red), Saisie("40"))
        Ui.Run(Sub()
                   Assert.Equal("Mon titre", Champ(Of String)("Titre_Imprime"))
                   Assert.Contains("Titre = Mon titre", f.Text)
                   Assert.Equal(40, Champ(Of Integer)("Taille_Titre"))
                   ' The probe point is 60 pixels right and 20 down from the title's stored
                   ' origin, where size-40 letters should give more than 100 pixels of the title
                   ' colour.
                   Dim titre = New Point(Champ(Of Integer)("TitreX") + 60, Champ(Of Integer)("TitreY") + 20)
                   Assert.True(Compte(Dessine(), titre, 40, Color.Red) > 100)
                   ' the board menu's Alt+T and Alt+A items
                   f.ToolStripMenuItemCouleurDuTITREDeLaPlanche.PerformClick()
                   f.ToolStripMenuItemTailleDuTITREDeLaPlanche.PerformClick()
                   Assert.Equal(Color.Blue.ToArgb(), Champ(Of Color)("Couleur_Titre").ToArgb())
                   Assert.Equal(30, Champ(Of Integer)("Taille_Titre"))
                   Assert.True(Compte(Dessine(), titre, 40, Color.Blue) > 100)
               End Sub, Couleur(Color.Blue), Saisie("30"))
    End Sub

    <Fact>
    Public Sub Double_click_writes_the_two_lines_of_the_part_under_the_pointer()
        Ui.Run(Sub()
                   Demarre()
                   ' Before any input, part 2 has no black text near its middle.
                   Assert.Equal(0, Compte(Dessine(), Milieu(2), 20, Color.Black))
                   Souris("MouseDoubleClick", MouseButtons.Left, Milieu(2))
                   ' Vus holds the texts of the dialogs shown, in order; the first is the prompt
                   ' naming part 2.
                   Assert.StartsWith("Entrée du texte pour la part 2", Vus(0))
                   Assert.Equal("Oui", Part(2).Choix1)
                   Assert.Equal("Deux", Part(2).Choix2)
                   Assert.True(Compte(Dessine(), Milieu(2), 20, Color.Black) > 0)
                   ' counter-clockwise: the slot that held part 2 now holds part 4
                   Prefs.CheckBoxSens.Checked = False
                   Souris("MouseDoubleClick", MouseButtons.Left, Milieu(4))
                   Assert.Equal("Quatre", Part(4).Choix1)
                   ' Cancelling the prompt for the second line leaves that line empty, not null.
                   Assert.Equal("", Part(4).Choix2)
               End Sub, Saisie("Oui"), Saisie("Deux"), Saisie("Quatre"), Clic("Cancel"))
    End Sub

    <Fact>
    Public Sub Part_style_from_the_board_menu()
        Dim f As Form1 = Nothing
        Ui.Run(Sub()
                   f = Demarre()
                   ' The board menu opened over part 2 takes yellow for the fill and blue for the
                   ' text colour, so more than 300 yellow pixels are expected near the part's
                   ' middle.
                   Menu(Milieu(2), f.ToolStripMenuItemCouleurPart)
                   Menu(Milieu(2), f.ToolStripMenuItemCouleurTexte)
                   Assert.True(Compte(Dessine(), Milieu(2), 10, Color.Yellow) > 300)
                   Assert.Equal(Color.Blue.ToArgb(), Part(2).Couleur.ToArgb())
                   Dim centrages = ""
                   ' Starting from the default centred alignment, three clicks cycle MIN, MAX,
                   ' then back to MOY.
                   For i = 1 To 3
                       Menu(Milieu(2), f.ToolStripMenuItemJustificationTexte)
                       centrages &= Part(2).Centrage
                   Next
                   Assert.Equal("MINMAXMOY", centrages)
                   ' Ctrl+J on the part under the pointer
                   Souris("MouseMove", MouseButtons.None, Milieu(3))
                   f.ToolStripMenuItemJustificationTexte.PerformClick()
                   Assert.Equal("MIN", Part(3).Centrage)
                   Menu(Milieu(2), f.ToolStripMenuItemMargePart)
                   Assert.Equal(12, Part(2).Marge)
                   Menu(Milieu(2), f.ToolStripMenuItemLigneUnique)
                   Assert.False(Part(2).LigneUnique)
                   ' The coefficient is entered as a percentage: 12.5 gives 0.125 and 30 gives
                   ' 0.3. The non-numeric trente leaves 0.3 in place.
                   Menu(Milieu(2), f.ToolStripMenuItemCoeffAngleSeparation)
                   Assert.Equal(0.125F, Part(2).CoeffAngleSéparation)
                   Menu(Milieu(2), f.ToolStripMenuItemCoeffAngleSeparation)
                   Assert.Equal(0.3F, Part(2).CoeffAngleSéparation)
                   Menu(Milieu(2), f.ToolStripMenuItemCoeffAngleSeparation)
                   Assert.Equal(0.3F, Part(2).CoeffAngleSéparation)
                   ' outside every part
                   Souris("MouseDown", MouseButtons.Right, New Point(5, 500))
                   Assert.Contains("Raté", Vus(Vus.Count - 1))
               End Sub, Couleur(Color.Yellow), Couleur(Color.Blue), Saisie("12"), Saisie("12.5"), Saisie("30"), Saisie("trente"), Clic("OK"))
    End Sub

    ''' <summary>
    ''' A prefix of Choix and a starting part of 2 empty part 1 and label parts 2 to 5 as Choix 2 to
    ''' Choix 5. A blank prefix starting at 1 gives bare numbers.
    ''' </summary>
    <Fact>
    Public Sub Labels_from_the_chosen_part()
        Dim f As Form1 = Nothing
        Ui.Run(Sub()
                   f = Demarre()
                   f.ButtonIntitules.PerformClick()
                   Assert.Equal({"", "Choix 2", "Choix 3", "Choix 4", "Choix 5"}, Enumerable.Range(1, 5).Select(Function(i) Part(i).Choix1))
                   f.ButtonIntitules.PerformClick()
                   Assert.Equal({"1", "2", "3", "4", "5"}, Enumerable.Range(1, 5).Select(Function(i) Part(i).Choix1))
               End Sub, Saisie("Choix"), Saisie("2"), Saisie(" "), Saisie("1"))
    End Sub

    ''' <summary>
    ''' Vus(0) and Vus(1) are the two input prompts, so Vus(2) is part 2's card. Showing all cards
    ''' adds the board's card and then five part cards, nine texts in all, with part 5 last.
    ''' </summary>
    <Fact>
    Public Sub Identity_cards_of_a_part_and_of_the_board()
        Ui.Run(Sub()
                   Dim f = Demarre()
                   Souris("MouseDoubleClick", MouseButtons.Left, Milieu(2))
                   Menu(Milieu(2), f.ToolStripMenuItemCarteDidentité)
                   Assert.Contains("Ligne 1 : Oui", Vus(2))
                   Assert.Contains("Moyen (centré)", Vus(2))
                   Assert.Contains("Aucune image associée à cette part", Vus(2))
                   Assert.StartsWith("           PART N ° 2 : Oui", Vus(2))
                   f.ToolStripMenuItemVoirToutesLesCartesDidentité.PerformClick()
                   Assert.Equal(3 + 6, Vus.Count)
                   Assert.Contains("Couleur du titre : noir", Vus(3))
                   Assert.StartsWith("           PART N ° 5 :", Vus(8))
               End Sub, Saisie("Oui"), Saisie("Deux"), Clic("OK"), Clic("OK"), Clic("OK"), Clic("OK"), Clic("OK"), Clic("OK"), Clic("OK"))
    End Sub

    <Fact>
    Public Sub Help_shows_its_three_messages()
        Ui.Run(Sub()
                   ' Help shows three messages, each closed with OK; the third covers the texts.
                   Demarre().ButtonAide.PerformClick()
                   Assert.Equal(3, Vus.Count)
                   Assert.StartsWith("Planche RAD V 5.0 : Aide pour les textes", Vus(2))
               End Sub, Clic("OK"), Clic("OK"), Clic("OK"))
    End Sub

    <Fact>
    Public Sub Preferences_redraw_the_board_and_come_back_at_the_next_start()
        Dim f As Form1 = Nothing
        Ui.Run(Sub()
                   f = Demarre()
                   f.ButtonPref.PerformClick()
                   ' The second Sub works inside the preferences dialog: frame on, horizontal
                   ' spacing up by one, full disc, custom printing and tooltips. It then presses
                   ' Version, whose messages the four OK clicks close, and Return.
                   Assert.StartsWith("Planche RAD V 5.0 : BUGS CONNUS", Vus(4))
               End Sub,
               Sub(d)
                   Prefs.CheckBoxCadre.Checked = True
                   Prefs.ButtonPlusEspHoriz.PerformClick()
                   Prefs.CheckBox360.Checked = True
                   Prefs.CheckBoxPrintPerso.Checked = True
                   Prefs.CheckBoxTooltip.Checked = True
                   Prefs.ButtonVersion.PerformClick()
                   Prefs.ButtonRetour.PerformClick()
               End Sub, Clic("OK"), Clic("OK"), Clic("OK"), Clic("OK"))
        Ui.Run(Sub()
                   ' Raising the horizontal spacing once gives 11, stored in CadreX.
                   Assert.Equal(11, Champ(Of Integer)("CadreX"))
                   Assert.Equal("Impression PERSO", f.ButtonPrint.Text)
                   Assert.True(f.ToolTip1.Active)
                   Dim b = Dessine()
                   Dim c = Champ(Of Point)("Centre_Dessin360")
                   Dim r = Champ(Of Single)("rSUP360")
                   ' In full-disc layout the outer circle reaches below the centre. The frame sits
                   ' 11 pixels left of the outer radius.
                   Assert.True(Compte(b, New Point(c.X, CInt(c.Y + r)), 2, Color.Black) > 0)
                   Assert.True(Compte(b, New Point(CInt(c.X - r - 11), c.Y), 2, Color.Black) > 0)
                   ' The preferences are written to the .prf file as text lines.
                   Assert.Contains("Disque Complet:OUI", File.ReadAllLines(Pref))
                   ' next start
                   f = Demarre(gardePref:=True)
                   Assert.True(Prefs.CheckBox360.Checked)
                   Assert.Equal("11", Prefs.BoxEspHoriz.Text.Trim)
                   Assert.Equal(11, Champ(Of Integer)("CadreX"))
                   Assert.Equal("Impression PERSO", f.ButtonPrint.Text)
                   Assert.True(f.ToolTip1.Active)
                   ' full disc, text not centrifugal: the line is centred in its part's ring
                   Prefs.CheckBoxpart90.Checked = False
                   Souris("MouseDoubleClick", MouseButtons.Left, Milieu(2))
                   ' The line is typed as MMMM, and the prompt for its second line is cancelled.
                   Assert.True(Compte(Dessine(), Milieu(2), 8, Color.Black) > 0)
                   ' a .prf that does not save the preferences is read back whole, start after start
                   File.WriteAllLines(Pref, File.ReadAllLines(Pref).Select(Function(l) l.Replace("SauvegardePrefs:OUI", "SauvegardePrefs:NON")))
                   Demarre(gardePref:=True)
                   Demarre(gardePref:=True)
                   Assert.True(Prefs.CheckBox360.Checked)
               End Sub, Saisie("MMMM"), Clic("Cancel"))
    End Sub

    <Fact>
    Public Sub Quit_asks_only_for_an_unsaved_board()
        Dim f As Form1 = Nothing
        Ui.Run(Sub()
                   f = Demarre()
                   f.ButtonQuitter.PerformClick()
                   ' The first quit is answered No, so the form stays open.
                   Assert.False(f.IsDisposed)
                   f.ButtonQuitter.PerformClick()
                   Assert.True(f.IsDisposed)
                   ' After Yes the form is disposed, and the test expects reading MyPen2's width
                   ' to throw, so the pen goes with the form.
                   Assert.Throws(Of ArgumentException)(Function() Champ(Of Pen)("MyPen2").Width)
               End Sub, Clic("No"), Clic("Yes"))
        Ui.Run(Sub()
                   f = Demarre()
                   ' With modif cleared, quitting asks nothing: no dialog text is recorded.
                   f.modif = False
                   f.ButtonQuitter.PerformClick()
                   Assert.True(f.IsDisposed)
                   Assert.Empty(Vus)
               End Sub)
    End Sub

    <Fact>
    Public Sub Pointer_finds_the_part_in_both_layouts_and_all_quarters()
        Ui.Run(Sub()
                   Dim f = Demarre()
                   Dessine()
                   For s = 1 To 5
                       ' Milieu with slot set gives the screen middle of the s-th slot, and
                       ' PointeurDansPart must return that slot's number.
                       Assert.Equal(s, Appelle("PointeurDansPart", Milieu(s, slot:=True).X, Milieu(s, slot:=True).Y))
                   Next
                   Dim c = Champ(Of Point)("Centre_Dessin180")
                   Dim r = Champ(Of Single)("rSUP180")
                   ' Zero means no part. This covers a point inside the inner circle at 0.1 r, one
                   ' beyond the arc at 1.1 r, and one 5 pixels below the centre, under the half
                   ' disc.
                   Assert.Equal(0, Appelle("PointeurDansPart", c.X, CInt(c.Y - 0.1 * r)))
                   Assert.Equal(0, Appelle("PointeurDansPart", c.X, CInt(c.Y - 1.1 * r)))
                   Assert.Equal(0, Appelle("PointeurDansPart", CInt(c.X + 0.5 * r), c.Y + 5))
                   Prefs.CheckBox360.Checked = True
                   f.BoxNombre.Text = "8"
                   Dessine()
                   For s = 1 To 8
                       Assert.Equal(s, Appelle("PointeurDansPart", Milieu(s, slot:=True).X, Milieu(s, slot:=True).Y))
                   Next
                   c = Champ(Of Point)("Centre_Dessin360")
                   ' In the full disc with eight parts, a point 3 pixels from the centre lies
                   ' inside the inner circle and gives 0.
                   Assert.Equal(0, Appelle("PointeurDansPart", c.X + 3, c.Y + 3))
               End Sub)
    End Sub

    <Fact>
    Public Sub Colour_codes_go_both_ways()
        Ui.Run(Sub()
                   Demarre()
                   ' Standard colours map to numeric codes, such as 21 for pure red and 68 for
                   ' white. Any other colour becomes Personnalisée followed by its red, green and
                   ' blue values.
                   Assert.Equal("21", Appelle("CouleurVersCode", Color.FromArgb(255, 0, 0)))
                   Assert.Equal("68", Appelle("CouleurVersCode", Color.White))
                   Assert.Equal("Personnalisée:10:20:30", Appelle("CouleurVersCode", Color.FromArgb(10, 20, 30)))
                   ' The colour argument is passed by reference, so it goes in an array that
                   ' reflection writes back into, and args(1) is read after the call.
                   Dim args As Object() = {35, Color.Empty}
                   Assert.True(CBool(Appelle("CodeVersCouleurStandard", args)))
                   Assert.Equal(Color.FromArgb(0, 64, 128).ToArgb(), CType(args(1), Color).ToArgb())
                   args = {99, Color.Red}
                   ' An unknown code returns False and still overwrites the colour with black.
                   Assert.False(CBool(Appelle("CodeVersCouleurStandard", args)))
                   Assert.Equal(Color.Black.ToArgb(), CType(args(1), Color).ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub Boxes_stay_within_their_bounds()
        Ui.Run(Sub()
                   Dim f = Demarre()
                   ' Typing above the range clamps the box to 150, and plus at 150 stays there. At
                   ' 0, minus stays at 0.
                   f.BoxNombre.Text = "999"
                   Assert.Equal("150", f.BoxNombre.Text.Trim)
                   f.ButtonPlusNombre.PerformClick()
                   Assert.Equal(150, Champ(Of Integer)("n_choix"))
                   f.BoxNombre.Text = "0"
                   f.ButtonMoinsNombre.PerformClick()
                   Assert.Equal(0, Champ(Of Integer)("n_choix"))
                   ' The inner-radius percentage clamps to 100 both when typed and on plus, and
                   ' stays at 0 on minus.
                   f.BoxRINF.Text = "150"
                   Assert.Equal("100", f.BoxRINF.Text.Trim)
                   f.ButtonPlusRayon.PerformClick()
                   Assert.Equal("100", f.BoxRINF.Text.Trim)
                   f.BoxRINF.Text = "0"
                   f.ButtonMoinsRayon.PerformClick()
                   Assert.Equal("0", f.BoxRINF.Text.Trim)
                   ' the full inner circle at 0 % still paints
                   Prefs.CheckBoxCercleinf.Checked = True
                   ' This draw must complete without error when the full inner circle has radius
                   ' zero.
                   Dessine()
                   ' The letter size stays between 1 and 99 at both buttons.
                   f.BoxTailleLettres.Text = "99"
                   f.ButtonPlusTailleLettres.PerformClick()
                   Assert.Equal(99, Champ(Of Integer)("Taille_Lettres"))
                   f.BoxTailleLettres.Text = "1"
                   f.ButtonMoinsTailleLettres.PerformClick()
                   Assert.Equal(1, Champ(Of Integer)("Taille_Lettres"))
               End Sub)
    End Sub

End Class
