''' <summary>
''' Preferences window that acts on the default Form1 instance directly, so every change takes
''' effect at once and there is no apply or cancel step. Check boxes switch tooltips, the print
''' button caption, preference saving and the drawing's layout. The plus and minus buttons step
''' numeric text boxes. Most drawing-related handlers set Form1.modif to True and clear
''' Form1.PicName, and the two layout check boxes also call Form1.RecalculeVignettes. The version
''' button shows four modal message boxes in a fixed order.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    

    End Sub
    'modif de l'état de CheckBoxTooltip
    Private Sub CheckBoxTooltip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxTooltip.CheckedChanged
        ' Form1 here is Visual Basic's default form instance, so one check box turns tooltips on
        ' or off in both windows at the same time.
        Form1.ToolTip1.Active = CheckBoxTooltip.Checked 'bulles-info de la Form1
        ToolTip2.Active = CheckBoxTooltip.Checked       'bulles-info de la Form2: "ToolTip2" est une référence du ToolTip par défaut
        ' Refresh repaints this form right away, and DoEvents lets any pending window messages run
        ' before the handler returns.
        Me.Refresh()
        Application.DoEvents()

    End Sub
    'impressin personnalisee
    Private Sub CheckBoxPrintPerso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxPrintPerso.CheckedChanged
        ' IIf evaluates both strings and returns an Object that is converted to String. This
        ' handler changes only the caption of Form1's button.
        Form1.ButtonPrint.Text = IIf(CheckBoxPrintPerso.Checked, "Impression PERSO", "Impression STANDARD")
    End Sub

    'modifs auto des préférences
    Private Sub CheckBoxSauvegardePrefs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSauvegardePrefs.CheckedChanged
        ' SauvePref is called only when the box becomes unchecked. Checking it calls nothing here,
        ' so unchecking then rechecking triggers exactly one call.
        If CheckBoxSauvegardePrefs.Checked = False Then Form1.SauvePref()              'on sauvegarde si pas déjà fait
    End Sub
    'part 360°
    Private Sub CheckBox360_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox360.CheckedChanged
        ' The caption of CheckBoxpart90 is swapped between two descriptions, so the same check box
        ' reads differently depending on CheckBox360.
        CheckBoxpart90.Text = IIf(CheckBox360.Checked = True, "Texte centrifuge dans chaque part", "Texte de la part centrale vers le haut")
        Form1.modif = True                          'on marque le changement/modif
        ' Here modif is set before the recalculation, while the direction handler below sets it
        ' afterwards. Both clear PicName last.
        Form1.RecalculeVignettes()                  'on recalcule les coordonnées sans en recréer les images
        Form1.PicName = ""                          'on n'a plus de planche sauvegardée
    End Sub
    'sens horaire ou antihoraire
    Private Sub CheckBoxSens_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSens.CheckedChanged
        ' Only the coordinates are recalculated, the same as when the full or half disk mode is
        ' toggled.
        Form1.RecalculeVignettes()                  'on recalcule les coordonnées sans en recréer les images
        Form1.modif = True                          'on marque le changement/modif
        Form1.PicName = ""                          'on n'a plus de planche sauvegardée
    End Sub

    'retour au programme principal
    Private Sub ButtonRetour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRetour.Click
        ' Closing needs no saving step because every handler has already written its change into
        ' Form1.
        Me.Close()
    End Sub

    'espace horizontal couleur intérieure
    Private Sub ButtonPlusEspHoriz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlusEspHoriz.Click
        ' Val reads the leading number of the text and returns a Double, and empty or non-numeric
        ' text counts as 0. For example, "" becomes "1" and "12px" becomes "13". There is no upper
        ' bound.
        BoxEspHoriz.Text = Val(BoxEspHoriz.Text) + 1
        ' Each plus click marks the board as modified, even if the text held no number before.
        Form1.modif = True                          'on marque le changement/modif
        Form1.PicName = ""                          'on n'a plus de planche sauvegardée
    End Sub
    Private Sub ButtonMoinsEspHoriz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMoinsEspHoriz.Click
        ' The decrement runs only while the value is above 0. At "0" the click does nothing, and
        ' modif and PicName are left untouched.
        If Val(BoxEspHoriz.Text) > 0 Then
            BoxEspHoriz.Text = Val(BoxEspHoriz.Text) - 1            'on descend la valeur
            Form1.modif = True                          'on marque le changement/modif
            Form1.PicName = ""                          'on n'a plus de planche sauvegardée
        End If
    End Sub

    'espace vertical couleur intérieure
    Private Sub ButtonPlusEspVert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlusEspVert.Click
        ' The same step-up pattern is applied to the vertical inner spacing box.
        BoxEspVert.Text = Val(BoxEspVert.Text) + 1
        Form1.modif = True                          'on marque le changement/modif
        Form1.PicName = ""                          'on n'a plus de planche sauvegardée
    End Sub
    Private Sub ButtonMoinsEspVert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMoinsEspVert.Click
        ' The same guard keeps BoxEspVert from being stepped below 0 by this button.
        If Val(BoxEspVert.Text) > 0 Then
            BoxEspVert.Text = Val(BoxEspVert.Text) - 1            'on descend la valeur
            Form1.modif = True                          'on marque le changement/modif
            Form1.PicName = ""                          'on n'a plus de planche sauvegardée
        End If
    End Sub

    'position du titre vertical
    Private Sub ButtonPlusTitreVert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlusTitreVert.Click
        ' The title's vertical position goes up by one per click from whatever Val reads.
        BoxTitreVert.Text = Val(BoxTitreVert.Text) + 1
        Form1.modif = True                          'on marque le changement/modif
        Form1.PicName = ""                          'on n'a plus de planche sauvegardée
    End Sub
    Private Sub ButtonMoinsTitreVert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMoinsTitreVert.Click
        ' At 0 the vertical title position is not lowered and the board is not marked as modified.
        If Val(BoxTitreVert.Text) > 0 Then
            BoxTitreVert.Text = Val(BoxTitreVert.Text) - 1            'on descend la valeur
            Form1.modif = True                          'on marque le changement/modif
            Form1.PicName = ""                          'on n'a plus de planche sauvegardée
        End If
    End Sub

    'position du titre horizontal
    Private Sub ButtonPlusTitreHoriz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPlusTitreHoriz.Click
        ' The horizontal title position uses the same Val-based increment as the other spin
        ' buttons.
        BoxTitreHoriz.Text = Val(BoxTitreHoriz.Text) + 1
        Form1.modif = True                          'on marque le changement/modif
        Form1.PicName = ""                          'on n'a plus de planche sauvegardée
    End Sub
    Private Sub ButtonMoinsTitreHoriz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMoinsTitreHoriz.Click
        ' Only positive values are decremented, so a click at 0 leaves the board state unchanged.
        If Val(BoxTitreHoriz.Text) > 0 Then
            BoxTitreHoriz.Text = Val(BoxTitreHoriz.Text) - 1            'on descend la valeur
            Form1.modif = True                          'on marque le changement/modif
            Form1.PicName = ""                          'on n'a plus de planche sauvegardée
        End If
    End Sub

    'Historique des versions et des modifications
    Private Sub ButtonVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVersion.Click
        ' S is the bullet prefix and C is reused as the text of each message box, being reset at
        ' the start of every section.
        Dim S As String
        Dim C As String

        ' S starts a new line with an indented asterisk, so "Version 1 :" & S & "Impression"
        ' displays "Version 1 :" and then "   * Impression" on the next line.
        S = vbCrLf & "   * "
        C = "Version 1 :"                                                                                                   'v1 : le dessin simple
        C &= S & "Création d'un dessin en demi-disque avec les parts en blanc et les textes en noir"
        C &= S & "Modification de la taille des lettres et du rayon du petit cercle"
        C &= S & "Sauvegarde et chargement de la planche au format TXT"
        C &= S & "Sauvegarde sous forme d'une image JPG"
        C &= S & "Création automatique des intitulés"
        C &= S & "bulles-info en option"
        C &= S & "Impression"

        C &= vbCrLf & vbCrLf & "Version 2 :"                                                                                   'v2 : le style, le design, l'ergonomie
        C &= S & "Aperçu avant impression"
        C &= S & "Personnalisation de l'impression"
        C &= S & "Préférences possibles grâce à une 2ième page :"
        ' Sub-items are joined with vbCrLf and a deeper indent but no asterisk, so they read as
        ' continuations of the bullet above.
        C &= vbCrLf & "           Dessin d'un cadre autour de la planche (paramétrable horizontalement et verticalement)"
        C &= vbCrLf & "           Placement du titre (horizontalement et verticalement)"
        C &= vbCrLf & "           Accès aux paramètres de l'imprimante (format, orientation et marges)"
        C &= vbCrLf & "           Possibilité d'orienter le texte de la part centrale vers le haut ou vers le bas"
        C &= vbCrLf & "           Cercle inférieur complet ou non"
        C &= vbCrLf & "           Centre du dessin indiqué ou non"
        C &= S & "Sauvegarde des préférences comme valeurs par défaut"
        C &= vbCrLf

        ' MessageBox.Show is modal, so the next section is built only after this box (versions 1
        ' and 2) is dismissed.
        MessageBox.Show(C, "Planche RAD V 5.0 : Historique des versions")

        ' Assigning C instead of appending to it drops the previous section's text, and this box
        ' covers versions 3 and 4.
        C = "Version 3 :"                                                                                                   'v3 : le grand bon en avant !!!
        C &= S & "Sens trigonométrique (=anti-horaire !) pour l'affichage (gauchers)"
        C &= S & "Planche dans un disque complet (ou dans un demi-disque au choix)"
        C &= S & "Titre et textes des parts en couleurs personnalisables et individualisées"
        C &= S & "Couleur de chaque part personnalisable et individualisée"
        C &= S & "Confirmation des sauvegardes/chargements en option dans les préférences"
        C &= S & "Possibilité de mettre vraiment à 0 le rayon inférieur (le cercle ne disparaissait pas totalement avant)"
        C &= S & "Bouton 'Quitter' (V 3.1) pour quitter avec un rappel si la planche n'est pas sauvegardée"

        C &= vbCrLf & vbCrLf & "Version 4 :"                                                                                   'v4 : le bon en avant pour sauter les 4 ombres !!!
        C &= S & "Bouton 'Quitter' pour vérifier la sauvegarde de la planche en quittant"
        C &= S & "Un petit TextBox affiche la mémoire physique disponible (juste au-dessus du bouton 'Quitter')"
        C &= S & "Insertion (et suppression) d'une image de taille quelconque dans chaque part (voir les formats plus bas)"
        C &= S & "Rotation de l'image insérée et déplacement par translation pour la positionner"
        C &= S & "Changement de la taille de l'image insérée"
        C &= S & "Ancrage possible d'une image (elle ne sera pas déplacée si le nombre de choix varie)"
        C &= S & "Synhèse des informations sur chaque image (menu contextuel: carte d'identité)"
        C &= S & "Bouton 'Version' dans les préférences"
        C &= S & "Accès au menu contextuel par raccourci clavier (CTRL + ...)"
        C &= S & "Sauvegarde de la planche sous la forme d'une image avec un coefficient réglable (en %)"
        C &= vbCrLf & "      --> Formats d'image supportés : GIF, JPEG, BMP, PNG, TIFF, ICONE, EXIF, EMF"
        C &= S & "Résolution améliorée pour la sauvegarde en image (en utilisant l'imprimante configurée)"
        C &= S & "Amélioration de l'Impression de la planche :"
        C &= vbCrLf & "           Choix  d'un coefficient réglable (en %) pour les dimensions de la planche"
        C &= vbCrLf & "           Personnalisation des marges gauche et haut (les seules réellement prises en compte)"
        C &= vbCrLf & "           (Prendre 20mm de marge gauche pour centrer le dessin au format A4)"

        MessageBox.Show(C, "Planche RAD V 5.0 : Historique des versions")

        ' The third box holds version 5 alone.
        C = "Version 5 :"                                                                                                   'v5 : des possibilités étendues pour le texte
        C &= S & "Possibilité d'aligner le texte d'une part à volonté (il est centré par défaut)"
        C &= S & "Choix de la marge pour le texte de chaque part"
        C &= S & "Choix de la taille des lettres pour le titre du dessin"
        C &= S & "Possibilité d'écrire 2 lignes de texte dans une part"
        C &= S & "Possibilité de choisir l'angle qui sépare ces 2 lignes de texte"
        C &= S & "Carte d'identité de chaque part plus complète :"
        C &= vbCrLf & "           Rappel des paramètres du titre"
        C &= vbCrLf & "           Composantes Rouge, Vert, Bleu des couleurs utilisées (texte et fond)"
        C &= vbCrLf & "           Alignement et marge du texte + coefficient d'éloignement si 2 lignes"
       
        C &= S & "BUGS mineurs corrigés : "
        C &= vbCrLf & "           L'image au lancement ne tenait plus compte des préférences sauvegardées"
        C &= vbCrLf & "           La saisie des nombres décimaux est possible sous la forme 22.5 ou 22,5"
        
        MessageBox.Show(C, "Planche RAD V 5.0 : Historique des versions")
        ' DoEvents handles pending messages between the third and fourth boxes.
        Application.DoEvents()


        ' C is emptied and the first item starts with S, so the known-issues box opens with a line
        ' break.
        C = ""
        C &= S & "Impossible de finir le texte d'une part par des espaces"
        C &= vbCrLf & "    --> Solution :  changer l'alignement et la marge du texte dans cette part"
        ' Later items begin with vbCrLf & S, which leaves a blank line between entries, and each
        ' "Solution" line sits under its entry.
        C &= vbCrLf & S & "Impossible de supprimer un texte quand il a déjà été défini"
        C &= vbCrLf & "    --> Solution :  mettre un espace à la place de ce texte"
        C &= vbCrLf & S & "La qualité des images insérée est parfois décevante"
        C &= vbCrLf & "    --> Solution :  utiliser des images de bonne résolution et de taille déjà adaptée"
        C &= vbCrLf & "(ne nécessitant pas de réduction), voir la carte d'identité de l'image insérée"
        C &= vbCrLf & S & "L'image insérée semble contenue dans un rectangle blanc qui coupe certaines lignes du dessin "
        ' vbNewLine is the same carriage-return and line-feed pair as vbCrLf, so this long entry
        ' breaks into several displayed lines.
        C &= vbCrLf & "    --> Solution :  prendre le format PNG. Pour cela il faut, avec un logiciel de dessin, " & vbNewLine & "convertir l'image à insérer au fromat PNG, définir la couleur autour de l'image comme 'transparente'" & vbNewLine & "et bien sûr insérer l'image sauvegardée au format PNG" & vbNewLine & vbNewLine & "REMARQUE : le logiciel gratuit GIMP fait cela très bien..."

        ' The last box uses a different caption so the known issues stand apart from the version
        ' history.
        MessageBox.Show(C, "Planche RAD V 5.0 : BUGS CONNUS (généralement dûs à windows !)")

    End Sub
End Class
