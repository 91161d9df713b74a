' Handles the main window's buttons for a divided-disc drawing: spin buttons and their text boxes
' for the part count, the inner-circle radius and the letter size, then printing, preview, saving
' as an image, saving and reloading the whole board as a text file, batch labelling of parts,
' help, preferences and quitting. Most edits set the shared modif flag, clear PicName and call
' ActualiseTitre, so the window title shows unsaved work. Saving the board clears modif, and Quit
' checks it. The save and load handlers must agree line by line on the file layout, because the
' loader reads by position and not by key. Several handlers read option check boxes from Form2.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Text
Imports System.Drawing.Font

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raises the part count by one, never above Max_Choix. Writing the new number into
    ''' BoxNombre.Text is what drives any redraw hooked to that box; this handler only marks the
    ''' board as changed.
    ''' </summary>
    Private Sub ButtonPlusNombre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPlusNombre.Click

        ' Val returns 0 for empty or non-numeric text, so a blank box steps from 0 to 1.
        If Val(Me.BoxNombre.Text) < Max_Choix Then
            Me.BoxNombre.Text = Val(Me.BoxNombre.Text) + 1
            modif = True
            ' A new part count makes any earlier image file name stale, so PicName is cleared
            ' before the title is rebuilt.
            PicName = ""
            ActualiseTitre()
        End If
        ' DoEvents lets the paint and TextChanged work queued by the new text run before the click
        ' returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ButtonMoinsNombre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMoinsNombre.Click

        ' Lower bound is 0 parts, matching the upper bound Max_Choix in the plus button.
        If Val(Me.BoxNombre.Text) > 0 Then
            Me.BoxNombre.Text = Val(Me.BoxNombre.Text) - 1
            modif = True
            PicName = ""
            ActualiseTitre()
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Steps the inner-circle radius up by one percent. The 100 cap matches the clamp in
    ''' BoxRINF_TextChanged, so the button can never produce a value that the box then rewrites.
    ''' </summary>
    Private Sub ButtonPlusRayon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPlusRayon.Click

        If Val(Me.BoxRINF.Text) < 100 Then
            Me.BoxRINF.Text = Val(Me.BoxRINF.Text) + 1
            modif = True
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Steps the inner radius down by one, stopping at 0. The redraw work is done by
    ''' BoxRINF_TextChanged, which fires on the new text.
    ''' </summary>
    Private Sub ButtonMoinsRayon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMoinsRayon.Click

        If Val(Me.BoxRINF.Text) > 0 Then
            Me.BoxRINF.Text = Val(Me.BoxRINF.Text) - 1
            modif = True
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Runs for button steps, typing and loading a board. It clamps the radius to 0..100 and
    ''' recomputes the thumbnails, because their placement depends on the radius. Assigning Text
    ''' inside this handler fires it again, but the second pass finds the value in range and changes
    ''' nothing, so the recursion stops after one level.
    ''' </summary>
    Private Sub BoxRINF_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoxRINF.TextChanged
        ' An empty box is left empty while the user is typing, instead of being forced to 0; Val
        ' then treats it as 0 wherever it is read.
        If Me.BoxRINF.Text.Trim <> "" Then
            ' Example: typing 150 becomes "100"; a negative value such as -5 becomes "0".
            If Val(Me.BoxRINF.Text) > 100 Then Me.BoxRINF.Text = "100"
            If Val(Me.BoxRINF.Text) < 0 Then Me.BoxRINF.Text = "0"
        End If
        modif = True
        PicName = ""
        ' Must run on every radius change, including the load path, which is why the loader
        ' restores images only after setting this box.
        RecalculeVignettes()
        ActualiseTitre()
    End Sub

    ''' <summary>
    ''' Raises the letter size by one, up to 99; BoxTailleLettres_TextChanged copies the value into
    ''' Taille_Lettres.
    ''' </summary>
    Private Sub ButtonPlusTailleLettres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPlusTailleLettres.Click

        If Val(Me.BoxTailleLettres.Text) < 99 Then
            Me.BoxTailleLettres.Text = Val(Me.BoxTailleLettres.Text) + 1
            modif = True
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub ButtonMoinsTailleLettres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMoinsTailleLettres.Click

        ' Lower bound is 1, so the buttons never produce a zero font size.
        If Val(Me.BoxTailleLettres.Text) > 1 Then
            Me.BoxTailleLettres.Text = Val(Me.BoxTailleLettres.Text) - 1
            modif = True
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Keeps Taille_Lettres in step with the box. It replaces empty text with "1" and anything
    ''' above 100 with "99". A typed 100 passes unchanged, while 101 becomes 99.
    ''' </summary>
    Private Sub BoxTailleLettres_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoxTailleLettres.TextChanged
        If Me.BoxTailleLettres.Text.Trim.Length = 0 Then Me.BoxTailleLettres.Text = "1"
        If Val(Me.BoxTailleLettres.Text) > 100 Then Me.BoxTailleLettres.Text = "99"

        ' Taille_Lettres is the value the drawing code reads; the text box itself is only the
        ' editor for it.
        Taille_Lettres = Val(Me.BoxTailleLettres.Text)
        modif = True
        PicName = ""

        ActualiseTitre()

    End Sub

    ''' <summary>
    ''' Asks for the printed title, offering the current one as the default.
    ''' </summary>
    Private Sub ButtonTitreImprime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonTitreImprime.Click
        Dim monTitre As String

        monTitre = InputBox("Quel est le titre à imprimer ?", "Entrée du titre à imprimer :", Titre_Imprime)
        ' InputBox returns an empty string on Cancel, so an empty answer leaves the title
        ' unchanged; a title cannot be cleared this way.
        If monTitre <> "" Then
            Titre_Imprime = monTitre
            modif = True
            PicName = ""
            ' Both saved-file names are cleared because the title is part of the saved image and
            ' of the board file, so neither file matches any more.
            PlancheName = ""
            ActualiseTitre()
        End If

    End Sub

    ''' <summary>
    ''' Two print paths, chosen by the custom-print preference. With it, the user goes through the
    ''' printer dialog and the page-setup dialog in that order, and printing is started from the
    ''' preview window ppd. Without it, the standard page settings are applied and the document
    ''' prints at once with no dialog.
    ''' </summary>
    Private Sub ButtonPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click

        Dim ps As New PageSetupDialog
        Dim pDialog As New PrintDialog

        pDialog.Document = pd
        ps.Document = pd
        ' EnableMetric makes the page-setup dialog show margins in millimetres rather than
        ' hundredths of an inch.
        ps.EnableMetric = True

        ' Zero minimum margins let the user push the drawing to the paper edge.
        ps.MinMargins = New Margins(0, 0, 0, 0)
        If Form2.CheckBoxPrintPerso.Checked Then
            ' The page-setup dialog edits PS_perso directly, so the user's choices persist between
            ' prints.
            ps.PageSettings = PS_perso

            If pDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If ps.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Re-applied after the dialogs so the document uses whatever the page-setup
                    ' dialog left in PS_perso.
                    pd.DefaultPageSettings = PS_perso
                    ppd.ShowDialog()
                End If
            End If
        Else
            pd.DefaultPageSettings = PS_standard
            pd.Print()
        End If
        ' Both dialogs are created on every click, so they are disposed here on both paths.
        ps.Dispose()
        pDialog.Dispose()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Shows the print preview. APERCU and COEFFDEMANDE are shared flags set around ppd.ShowDialog
    ''' so the drawing code can tell a preview from a real print while the preview renders.
    ''' </summary>
    Private Sub ButtonAperçu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAperçu.Click

        APERCU = True
        COEFFDEMANDE = True
        If Form2.CheckBoxPrintPerso.Checked Then
            pd.DefaultPageSettings = PS_perso
        Else
            pd.DefaultPageSettings = PS_standard
            ' The standard layout is forced to landscape for preview, in line with the help text's
            ' advice to print in landscape.
            pd.DefaultPageSettings.Landscape = True
        End If
        ' The printer name is compared with this literal message text; when it matches, no printer
        ' is set up and the preview would have nothing to render against.
        If pd.PrinterSettings.PrinterName <> "L'imprimante par défaut n'est pas définie." Then
            ppd.ShowDialog()
        Else
            System.Windows.Forms.MessageBox.Show("L'aperçu n'est possible que si une imprimante est définie")
        End If
        ' APERCU is reset after the modal preview closes, so later direct prints render as real
        ' output.
        APERCU = False
        COEFFDEMANDE = True

    End Sub

    ''' <summary>
    ''' Saves the drawing as a bitmap at a user-chosen scale. ChoixNomSauvegarde supplies the path
    ''' and sets format from it, DessinSaveImage renders at the scale, and the result is written and
    ''' disposed.
    ''' </summary>
    Private Sub ButtonSaveImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveImage.Click
        Dim MyCoeff As Single
        Dim docPercent As String
        Dim format As System.Drawing.Imaging.ImageFormat = Nothing
        Dim Mondessin As Bitmap
        Dim cheminExtension As String = ChoixNomSauvegarde(IMAGE, format)
        If cheminExtension <> "" Then
            PicName = cheminExtension
            ' The default answer is 100, meaning no scaling.
            docPercent = InputBox("Saisissez le pourcentage à appliquer avant de sauvegarder l'image à l'écran : ", "Entrée du coefficient (en %) :", 100)
            If docPercent <> "" Then
                ' CSng follows the current culture, so in a French locale the decimal separator is
                ' a comma.
                Try : MyCoeff = CSng(docPercent) : Catch ex As InvalidCastException : End Try ' text that is not a number stays 0
                If MyCoeff <> 0 Then
                    ' Example: an answer of 50 gives MyCoeff 0.5, a half-size image; 200 gives 2.
                    MyCoeff = MyCoeff / 100

                    ' format stays Nothing when the chosen extension is not one the save dialog
                    ' maps to an image format; the file is then not written and PicName is
                    ' cleared.
                    If format IsNot Nothing Then
                        Mondessin = DessinSaveImage(MyCoeff, True)

                        Mondessin.Save(PicName, format)
                        Mondessin.Dispose()
                    Else
                        System.Windows.Forms.MessageBox.Show("Fichier " & Path.GetFileName(cheminExtension) & " : " & vbCrLf & vbCrLf & "Désolé, ce format d'image m'est inconnu !")
                        PicName = ""
                    End If
                    Dim MessImage As String
                    MessImage = "Le fichier a été crée : " & PicName & "  (fichier IMAGE au format JPG)  "
                    ' The confirmation appears only when the option is on and the file was
                    ' actually written.
                    If Form2.CheckBoxConfirmation.Checked And format IsNot Nothing Then
                        System.Windows.Forms.MessageBox.Show(MessImage)
                    End If
                    ' From here on PicName holds only the file name, which is what ActualiseTitre
                    ' shows in the title bar.
                    PicName = Path.GetFileName(PicName)
                    ActualiseTitre()
                Else
                    System.Windows.Forms.MessageBox.Show("Désolé, 0% n'est pas une valeur admise, entrez 100% si vous ne voulez pas réduire l'image...")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the whole board as a text file, one value per line, at fixed positions that
    ''' ButtonChargerPlanche_Click reads back. Order: count, title, radius, letter size, n part
    ''' names, 15 preference lines, title colour, then eight blocks of n lines each, then title
    ''' size.
    ''' </summary>
    Private Sub ButtonSauverPlanche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSauverPlanche.Click
        Dim i As Integer
        Dim format As System.Drawing.Imaging.ImageFormat = Nothing
        Dim N_sens As Integer
        Dim Sauver(0 To 9 * n_choix + 21) As String  ' dimensionne le tableau de CHAINES...

        Dim nom As String = ChoixNomSauvegarde(TEXTE, format)
        If nom <> "" Then
            PlancheName = nom
            Sauver(0) = n_choix
            Sauver(1) = Titre_Imprime
            Sauver(2) = Me.BoxRINF.Text     'rayon cercle inférieur
            Sauver(3) = Taille_Lettres      'taille des caractères
            For i = 1 To n_choix
                Sauver(3 + i) = Portions(i).Choix1   ' les noms choisis pour les parts
            Next
            ' These 15 preference lines are the block the loader copies into Pref and passes to
            ' ChargePref, so their order must match that routine.
            Sauver(4 + n_choix + 0) = IIf(Form2.CheckBoxTooltip.Checked, "Bulles:OUI", "Bulles:NON")
            Sauver(4 + n_choix + 1) = IIf(Form2.CheckBoxpart90.Checked, "Part90:HAUT", "Part90:BAS")
            Sauver(4 + n_choix + 2) = IIf(Form2.CheckBoxPrintPerso.Checked, "Impression:PERSO", "Impression:STANDARD")
            Sauver(4 + n_choix + 3) = IIf(Form2.CheckBoxCadre.Checked, "Cadre:OUI", "Cadre:NON")
            Sauver(4 + n_choix + 4) = "Cadre Horiz:" & Form2.BoxEspHoriz.Text
            Sauver(4 + n_choix + 5) = "Cadre Vert:" & Form2.BoxEspVert.Text
            Sauver(4 + n_choix + 6) = IIf(Form2.CheckBoxTitre.Checked, "Titre:OUI", "Titre:NON")
            Sauver(4 + n_choix + 7) = "Titre Horiz:" & Form2.BoxTitreHoriz.Text
            Sauver(4 + n_choix + 8) = "Titre Vert:" & Form2.BoxTitreVert.Text
            Sauver(4 + n_choix + 9) = IIf(Form2.CheckBoxCercleinf.Checked, "Cercle Inf complet:OUI", "Cercle Inf complet:NON")
            Sauver(4 + n_choix + 10) = IIf(Form2.CheckBoxCentre.Checked, "Centre:OUI", "Centre:NON")
            Sauver(4 + n_choix + 11) = IIf(Form2.CheckBoxSauvegardePrefs.Checked, "SauvegardePrefs:OUI", "SauvegardePrefs:NON")
            Sauver(4 + n_choix + 12) = IIf(Form2.CheckBoxSens.Checked, "Sens Horaire:OUI", "Sens Horaire:NON")
            Sauver(4 + n_choix + 13) = IIf(Form2.CheckBox360.Checked, "Disque Complet:OUI", "Disque Complet:NON")
            Sauver(4 + n_choix + 14) = IIf(Form2.CheckBoxConfirmation.Checked, "Confirmation:OUI", "Confirmation:NON")
            Sauver(4 + n_choix + 15) = "COULEUR TITRE:" & CouleurVersCode(Couleur_Titre)
            For i = 1 To n_choix
                ' With clockwise order on, the blocks are written last part first. Example:
                ' n_choix=4 writes parts 4,3,2,1. Each line also records its own part number, so
                ' the loader does not depend on this order.
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                Sauver(4 + n_choix + 15 + i) = "COULEUR TEXTE:" & N_sens & ":" & CouleurVersCode(Portions(N_sens).Couleur)
            Next
            For i = 1 To n_choix
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                Sauver(4 + n_choix + 15 + n_choix + i) = "COULEUR PART:" & N_sens & ":" & CouleurVersCode(Portions(N_sens).Fond)
            Next
            For i = 1 To n_choix
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                Sauver(4 + n_choix + 15 + 2 * n_choix + i) = "CENTRAGE PART:" & N_sens & ":" & Portions(N_sens).Centrage
            Next
            For i = 1 To n_choix
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                Sauver(4 + n_choix + 15 + 3 * n_choix + i) = "MARGE PART:" & N_sens & ":" & Portions(N_sens).Marge
            Next
            For i = 1 To n_choix
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                Sauver(4 + n_choix + 15 + 4 * n_choix + i) = "TEXTE2 PART:" & N_sens & ":" & Portions(N_sens).Choix2
            Next
            For i = 1 To n_choix
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                Sauver(4 + n_choix + 15 + 5 * n_choix + i) = "LigneUnique PART:" & N_sens & ":" & IIf(Portions(N_sens).LigneUnique, "OUI", "NON")
            Next
            For i = 1 To n_choix
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                Sauver(4 + n_choix + 15 + 6 * n_choix + i) = "CoeffSeparation PART:" & N_sens & ":" & Portions(N_sens).CoeffAngleSéparation
            Next
            For i = 1 To n_choix
                N_sens = IIf(Form2.CheckBoxSens.Checked, n_choix - i + 1, i)
                ' Parts without an image leave their slot unset; it is written as an empty line,
                ' and the loader takes an empty line to mean no image.
                If Vignettes(N_sens).ImageGrosse IsNot Nothing Then  ' On vérifie qu'il en existe au moins une pour les parts traitées.
                    ' Layout IMAGE:part:X:Y:Coeff:AngleRot:path:TRUE|FALSE. Only the path is
                    ' saved, not the pixels, so the image file must still exist at that path when
                    ' the board is loaded.
                    Sauver(4 + n_choix + 15 + 7 * n_choix + i) = "IMAGE:" & N_sens & ":" & Vignettes(N_sens).Pos.X & ":" & Vignettes(N_sens).Pos.Y & ":" & Vignettes(N_sens).Coeff & ":" & Vignettes(N_sens).AngleRot & ":" & Vignettes(N_sens).ImageName & ":" & IIf(Vignettes(N_sens).Ancrage, "TRUE", "FALSE")
                End If
            Next

            ' Placed one line after the last image slot, at index 8*n_choix+n_choix+20.
            Sauver(4 + n_choix + 16 + 8 * n_choix) = "TAILLE TITRE:" & Taille_Titre

            ' WriteAllLines replaces any existing file at that path.
            System.IO.File.WriteAllLines(PlancheName, Sauver) ' le sauvegarde les données

            ' Only a board save clears the unsaved flag; saving an image does not, so Quit still
            ' warns after an image-only save.
            modif = False

            Dim MessTexte As String
            MessTexte = "Le fichier a été crée : " & PlancheName & "  (fichier TEXTE au format TXT)  "
            If Form2.CheckBoxConfirmation.Checked Then
                System.Windows.Forms.MessageBox.Show(MessTexte)
            End If

            ' The full path was needed for writing; from here on only the file name is kept for
            ' the title bar.
            PlancheName = Path.GetFileName(PlancheName)

            ActualiseTitre()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the board from a file written by ButtonSauverPlanche_Click. It frees the current
    ''' images, restores preferences, then the boxes and texts, then the per-part settings and title
    ''' size, and restores images last. Values are converted with CInt, CSng and CDbl and not
    ''' checked, so a hand-edited or truncated file raises an exception at the first bad line.
    ''' </summary>
    Private Sub ButtonChargerPlanche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonChargerPlanche.Click
        Dim i, n, p As Integer
        Dim Charger() As String
        Dim sPart() As String
        Dim Pref(14) As String
        'On prépare une structure vierge pour RAZ: 
        Dim ThumbBlanc As Thumb = New Thumb(0, 0, Nothing, Nothing, 0.0F, 0.0R, "", True, False, False)

        If OpenFileDialogTexte.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Le fichier est lu par position, comme ButtonSauverPlanche_Click l'a écrit
            Charger = File.ReadAllLines(OpenFileDialogTexte.FileName)
            n = CInt(Charger(0))

            'les images de la planche actuelle sont libérées
            For i = 1 To Max_Choix
                ' All Max_Choix slots are cleared, not just the first n, so images from parts
                ' beyond the new count do not survive the load.
                If Vignettes(i).ImageGrosse IsNot Nothing Then Vignettes(i).ImageGrosse.Dispose()
                If Vignettes(i).ImagePetite IsNot Nothing Then Vignettes(i).ImagePetite.Dispose()
                Vignettes(i) = ThumbBlanc
            Next

            'les préférences (mêmes lignes que le fichier .prf)
            Array.Copy(Charger, 4 + n, Pref, 0, 15)
            ' Preferences are applied before the boxes are set, so the redraws fired by the box
            ' assignments use the loaded options.
            ChargePref(Pref)

            ' Assigning the boxes fires their TextChanged handlers; BoxRINF_TextChanged recomputes
            ' thumbnails and BoxTailleLettres_TextChanged sets Taille_Lettres.
            Me.BoxNombre.Text = Charger(0)
            Titre_Imprime = Charger(1)
            Me.BoxRINF.Text = Charger(2)     'rayon cercle inférieur
            Me.BoxTailleLettres.Text = Charger(3)      'taille des caractères
            For i = 1 To n
                Portions(i).Choix1 = Charger(3 + i)   ' les noms choisis pour les parts
            Next
            ' The title colour line is "COULEUR TITRE:code", so its code sits at index 1.
            Couleur_Titre = LitCouleur(Charger(4 + n + 15).Split(":"c), 1)

            ' Chaque ligne porte le numéro de sa part (ordre inverse dans le sens horaire)
            For i = 1 To n
                ' Every per-part line is "LABEL:part:value", so sPart(1) chooses the part and
                ' values start at index 2. This works whichever direction the file was written in.
                sPart = Charger(4 + n + 15 + i).Split(":"c)
                Portions(CInt(sPart(1))).Couleur = LitCouleur(sPart, 2)
                sPart = Charger(4 + n + 15 + n + i).Split(":"c)
                Portions(CInt(sPart(1))).Fond = LitCouleur(sPart, 2)
                sPart = Charger(4 + n + 15 + 2 * n + i).Split(":"c)
                Portions(CInt(sPart(1))).Centrage = sPart(2)
                sPart = Charger(4 + n + 15 + 3 * n + i).Split(":"c)
                Portions(CInt(sPart(1))).Marge = CInt(sPart(2))
                ' Split is limited to 3 fields here so that a second text line containing ":"
                ' stays whole in sPart(2).
                sPart = Charger(4 + n + 15 + 4 * n + i).Split(New Char() {":"c}, 3)
                Portions(CInt(sPart(1))).Choix2 = sPart(2)
                sPart = Charger(4 + n + 15 + 5 * n + i).Split(":"c)
                Portions(CInt(sPart(1))).LigneUnique = (sPart(2) = "OUI")
                sPart = Charger(4 + n + 15 + 6 * n + i).Split(":"c)
                Portions(CInt(sPart(1))).CoeffAngleSéparation = CSng(sPart(2))
            Next
            ' Read from index 8n+n+20, the same position the save handler writes to.
            sPart = Charger(4 + n + 16 + 8 * n).Split(":"c)
            Taille_Titre = CInt(sPart(1))

            ' Les images en dernier, pour que les boîtes ne les replacent pas : une ligne vide = pas d'image
            For i = 1 To n
                If Charger(4 + n + 15 + 7 * n + i) <> "" Then
                    ' IMAGE:p:X:Y:Coeff:AngleRot:chemin:TRUE|FALSE, le chemin peut contenir des ":"
                    sPart = Charger(4 + n + 15 + 7 * n + i).Split(":"c)
                    ' The image line is split on every ":" so that X, Y, Coeff and AngleRot fall
                    ' at fixed indexes 2 to 5.
                    p = CInt(sPart(1))
                    Vignettes(p).Pos = New Point(CInt(sPart(2)), CInt(sPart(3)))
                    Vignettes(p).Coeff = CSng(sPart(4))
                    Vignettes(p).AngleRot = CDbl(sPart(5))
                    ' Rejoins every field between index 6 and the last. Example:
                    ' "IMAGE:3:10:20:0.5:0:D:\pics\a.png:TRUE" splits into 9 fields, and joining 2
                    ' fields from index 6 restores "D:\pics\a.png".
                    Vignettes(p).ImageName = String.Join(":", sPart, 6, sPart.Length - 7)
                    ' The anchor flag is always the last field, whatever the path contained.
                    Vignettes(p).Ancrage = (sPart(sPart.Length - 1) = "TRUE")
                    ' CalculeImageVignette affiche lui-même le message d'erreur
                    If Not CalculeImageVignette(p) Then Vignettes(p) = ThumbBlanc
                End If
            Next

            ' The board is freshly loaded, so it matches its file: modif is cleared and no image
            ' name applies.
            PlancheName = Path.GetFileName(OpenFileDialogTexte.FileName)
            PicName = ""
            modif = False

            If Form2.CheckBoxConfirmation.Checked Then
                System.Windows.Forms.MessageBox.Show("Le fichier a été chargé : " & OpenFileDialogTexte.FileName & "  (fichier TEXTE au format TXT)  ")
            End If

            ActualiseTitre()
        End If
    End Sub

    ''' <summary>
    ''' Turns a split colour line back into a Color. If field k is "Personnalisée", the three fields
    ''' after it are R, G and B, with alpha forced to 255. Otherwise field k is a numeric code
    ''' passed to CodeVersCouleurStandard with c, and c is returned as that call leaves it.
    ''' </summary>
    Private Function LitCouleur(ByVal sPart() As String, ByVal k As Integer) As Color
        ' sPart(k) est le numéro d'une couleur standard ou "Personnalisée", suivi alors de R, G et B
        Dim c As Color
        If sPart(k) = "Personnalisée" Then
            c = Color.FromArgb(255, CInt(sPart(k + 1)), CInt(sPart(k + 2)), CInt(sPart(k + 3)))
        Else
            CodeVersCouleurStandard(CInt(sPart(k)), c)
        End If
        Return c
    End Function

    ''' <summary>
    ''' Labels parts in sequence from a common stem. It asks for the stem, then for the first part,
    ''' and writes "stem number" into Choix1 of every part from there up to n_choix. Example: stem
    ''' "Choix", start 3, n_choix 5 gives "Choix 3", "Choix 4", "Choix 5".
    ''' </summary>
    Private Sub ButtonIntitules_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonIntitules.Click
        Dim monTronc As String
        Dim elemP As Integer
        Dim parti As Integer

        monTronc = InputBox("Entrée de l'intitulé" & vbCrLf & "(le numéro sera augmenté pour chaque part)", "Intitulé commun à chaque part :", Tronc)
        If monTronc <> "" Then
            Tronc = monTronc
            elemP = 1
            monTronc = InputBox("Commencer à quelle part ?", "Numéro de la première part à marquer :", elemP)
            If monTronc <> "" Then
                elemP = Val(monTronc)
                ' A start of 0, one above n_choix, or a non-numeric answer (Val gives 0) labels
                ' nothing, but the board is still marked as changed below.
                If elemP > 0 And elemP <= n_choix Then
                    For parti = elemP To n_choix
                        ' A stem of exactly one space means numbers only, as the tooltip explains;
                        ' InputBox cannot return an empty stem here, because Cancel is caught
                        ' above.
                        If Tronc <> " " Then
                            Portions(parti).Choix1 = Tronc & " " & parti
                        Else
                            Portions(parti).Choix1 = parti
                        End If
                    Next
                End If
            End If
            modif = True
            PicName = ""
            ActualiseTitre()
        End If


    End Sub

    ''' <summary>
    ''' Shows three help boxes in turn: general use, images and texts.
    ''' </summary>
    Private Sub ButtonAide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAide.Click

        Dim MonMess As String

        MonMess = "Ce programme permet de créer une planche radiesthésique pour choisir parmi plusieurs possibilités :" & vbCrLf & vbCrLf _
        & " - Double-cliquez sur une part pour changer son contenu." & vbCrLf _
        & " - Clic DROIT sur une part pour changer la couleur du texte, la couleur de la part, l'alignement du texte, la marge du texte (positive ou négative !) ou gérer les images.   Faites plusieurs fois CTRL-J pour voir les 3 alignements possibles." & vbCrLf & vbCrLf _
        & " - Cliquez sur le bouton TITRE IMPRIME pour déterminer le titre qui sera imprimé en haut à gauche du dessin si l'option 'Titre Imprimé' est cochée dans les préférences" & vbCrLf _
        & " - Clic DROIT sur ce même bouton pour changer la couleur du titre ou sa taille." & vbCrLf _
        & "     (Imprimez avec l'option 'PAYSAGE')" & vbCrLf & vbCrLf _
        & "Cliquez sur l'option Bulles-info (dans les préférences) pour visualiser le rôle de chaque bouton en passant le curseur de la souris dessus (fenêtre principale ou fenêtre préférences)." & vbCrLf & vbCrLf _
        & "Les sauvegardes effectuées ainsi que le titre choisi apparaissent dans la barre de titre de la fenêtre." & vbCrLf & vbCrLf _
        & "Les préférences sont sauvegardées automatiquement (si l'option 'Sauvegarde des préférences' est cochée) dans le fichier 'PLANCHE RAD.PRF' situé dans le même dossier que le programme."

        MessageBox.Show(MonMess, "Planche RAD V 5.0 : Aide générale")

        MonMess = "GESTION des IMAGES :" & vbCrLf & vbCrLf & "Il est nécessaire que le pointeur soit dans une part pour indiquer sur quelle image vous souhaitez agir avec le menu contextuel." & vbCrLf & vbCrLf & "Pour déplacer une image, choisir 'Déplacer' dans le menu contextuel, cliquer (gauche) sur l'image et déplacer la souris sans relâcher le bouton, jusqu'à la position voulue, relâcher à ce moment." & vbCrLf & vbCrLf & "Par défaut, l'image insérée n'est pas ancrée : si le nombre de parts varie, l'image est replacée sur l'axe de la part (à la même distance du centre du dessin) et déplacée avec la part." & vbCrLf & vbCrLf & "Vous pouvez ancrer une image (menu contextuel ou CTRL+A) quand le pointeur est dans la part qui contient cette image." & vbCrLf & "L'ancrage a pour effet de fixer l'image quand le nombre de parts varie." & vbCrLf & "Cela permet de placer autour du dessin des images supplémentaires, même si les parts qui les contiennent ne sont pas visibles (ex: part N°100,101,102, etc...)" & vbCrLf & vbCrLf & "Une image (ancrée ou non) peut à tout moment être déplacée, orientée, dimensionnée, supprimée si sa part est visible." & vbCrLf & vbCrLf & "Le nombre maximum de parts (et donc d'images) est limité à 150." & vbCrLf & vbCrLf & "La sauvegarde ne comporte pas les images, mais seulement les chemins des images. Les images nécessaires à la planche doivent donc être accessibles (au même endroit) lors du chargement."

        MessageBox.Show(MonMess, "Planche RAD V 5.0 : Aide pour les images")

        MonMess = "GESTION des TEXTES :" & vbCrLf & vbCrLf & "On peut maintenant écrire 2 lignes de texte sur une part (double-cliquer sur cette part pour saisir les 2 lignes, même si une seule ligne est utilisée)." & vbCrLf & vbCrLf & "Pour faire apparaitre/disparaitre les 2 lignes d'une part, faites CTRL-U quand le pointeur est sur cette part." & vbCrLf & vbCrLf & "L'alignement et la marge choisis pour cette part s'appliquent aux 2 lignes de texte." & vbCrLf & vbCrLf & "On peut régler l'éloignement des 2 lignes d'une part en fixant un pourcentage de séparation avec CTRL-E " & vbCrLf & "(0%<->superposées et 100%<->éloignées au maximum, faites des essais !)." & vbCrLf & vbCrLf & vbCrLf & "REM : aucun test n'est fait sur les valeurs entrées afin de permettre quelques 'effets spéciaux' (éloignement de 120 % par exemple ou marge négative), des valeurs trop délirantes peuvent occasionner des plantages ! (sauvegardez la planche avant les essais aventureux !)"

        MessageBox.Show(MonMess, "Planche RAD V 5.0 : Aide pour les textes")

    End Sub

    ''' <summary>
    ''' Opens the preferences modally, then copies the frame and title offsets into shared numeric
    ''' fields. Val turns empty or non-numeric boxes into 0. Preferences are written to disk only
    ''' when the auto-save option is on.
    ''' </summary>
    Private Sub ButtonPref_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPref.Click
        Form2.ShowDialog()
        CadreX = Val(Form2.BoxEspHoriz.Text)
        CadreY = Val(Form2.BoxEspVert.Text)
        TitreX = Val(Form2.BoxTitreHoriz.Text)
        TitreY = Val(Form2.BoxTitreVert.Text)
        If Form2.CheckBoxSauvegardePrefs.Checked Then SauvePref()

        ActualiseTitre()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Closes at once when the board has no unsaved changes; otherwise it asks, and closes only on
    ''' Yes.
    ''' </summary>
    Private Sub ButtonQuitter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonQuitter.Click
        Dim myResult As Integer

        If modif Then
            myResult = MessageBox.Show("La planche actuelle n'a pas été sauvegardée..." & vbCrLf & vbCrLf & "Arrêter quand même ?", "ARRET du PROGRAMME :", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If myResult = DialogResult.Yes Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sets the hover texts for the main window controls. Each group box and the text box inside it
    ''' share the same text, so the hint shows over either.
    ''' </summary>
    Private Sub SetTooltipForm1()
        ToolTip1.SetToolTip(Me.GroupBoxNombre, "Changer le nombre de parts du dessin")
        ToolTip1.SetToolTip(Me.BoxNombre, "Changer le nombre de parts du dessin")
        ToolTip1.SetToolTip(Me.GroupBoxRINF, "Changer le rayon du cercle inférieur (% du grand cercle)")
        ToolTip1.SetToolTip(Me.BoxRINF, "Changer le rayon du cercle inférieur (% du grand cercle)")
        ToolTip1.SetToolTip(Me.GroupBoxTailleLettre, "Changer la taille des lettres utilisées")
        ToolTip1.SetToolTip(Me.BoxTailleLettres, "Changer la taille des lettres utilisées")
        ToolTip1.SetToolTip(Me.ButtonTitreImprime, "Changer le titre à imprimer, le clic droit donne un menu contextuel pour la couleur")
        ToolTip1.SetToolTip(Me.ButtonPrint, "Imprimer le dessin, sans passer par l'aperçu, en choisissant certaines valeurs si l'option 'Impression personnalisée' a été cochée dans les préférences")
        ToolTip1.SetToolTip(Me.ButtonSaveImage, "Sauver le dessin en image (format JPG)")
        ToolTip1.SetToolTip(Me.ButtonSauverPlanche, "Sauver le dessin sous forme de texte (format TXT), avec les noms des parts, le titre et tous les paramètres (y compris les préférences et les couleurs)" & vbCrLf & "Il est cependant déconseillé de modifier soi-même le contenu de ce fichier texte, maison peut le lire avec Notepad, Word, OpenOffice, etc...")
        ToolTip1.SetToolTip(Me.ButtonChargerPlanche, "Charger un dessin déjà réalisé (format TXT) et récupérer ses paramètres")
        ToolTip1.SetToolTip(Me.ButtonIntitules, "Marquer une étiquette dans chaque part visible en augmentant le numéro à chaque part. Entrer un espace pour n'avoir que les numéros." & vbCrLf & "On peut choisir la première part marquée.")
        ToolTip1.SetToolTip(Me.ButtonAperçu, "Obtenir un aperçu de ce qui sera imprimé, et imprimer ensuite si on veut.")
        ToolTip1.SetToolTip(Me.ButtonAide, "Obtenir de l'aide sur ce programme.")
        ToolTip1.SetToolTip(Me.ButtonPref, "Modifier les préférences de ce programme.")
        ToolTip1.SetToolTip(Me.ButtonQuitter, "Quitter en toute sécurité en vérifiant si la planche a été sauvegardée.")
    End Sub

End Class
