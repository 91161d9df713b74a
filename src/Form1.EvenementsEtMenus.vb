Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Exception
Imports System.Security.Principal

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------

#Region "   1  --- Gestion des événements"


    ''' <summary>
    ''' Every slot up to Max_Choix is checked, not only the n_choix in use, because parts beyond the
    ''' current count can still hold images.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ATTENTION à bien disposer de toutes les ressources (méthode DISPOSE)...
        For i As Integer = 1 To Max_Choix
            If Vignettes(i).ImageGrosse IsNot Nothing Then
                'ici on fait directement référence à la mémoire allouée aux images Grosse 
                'et Petite  dans la structure --> pas de problème malgré le type STRUCTURE:
                Vignettes(i).ImageGrosse.Dispose()
            End If
            If Vignettes(i).ImagePetite IsNot Nothing Then
                Vignettes(i).ImagePetite.Dispose()
            End If
        Next

        ' The handler is detached before the print document is disposed.
        RemoveHandler pd.PrintPage, AddressOf Me.pd_PrintPage
        pd.Dispose()
        ppd.Dispose()

        MyPen1.Dispose()
        MyPen2.Dispose()

    End Sub

    '-------------------------------------------------------------------------
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ButtonMemoire.Text = GetMemoireDispo()


        ' Nothing is drawn until a printed title exists.
        If Titre_Imprime IsNot Nothing Then

            ' The checkbox picks the full-circle or half-circle layout. Both are drawn at scale
            ' 1.0 on screen.
            If Form2.CheckBox360.Checked Then
                Dessin360(e.Graphics, 1.0F, ECRAN)
            Else
                Dessin180(e.Graphics, 1.0F, ECRAN)
            End If

        End If

    End Sub


    Private Sub Form1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

        Dim n_part As Integer = PointeurDansPart(e.X, e.Y)
        Dim n_part_BON As Integer
        ' PointeurDansPart returns 0 outside every part. Leaving here stops section 0 from being
        ' edited.
        If n_part = 0 Then Exit Sub

        If Form2.CheckBoxSens.Checked Then
            ' The reverse order mirrors the numbering. With n_choix = 8, the pointed part 3 edits
            ' section 6, and part 8 edits section 1.
            n_part_BON = n_choix + 1 - n_part
        Else
            n_part_BON = n_part
        End If

        Dim chaine As String
        Dim resultat As String

        chaine = "Quel est le texte de la ligne 1 ? "
        resultat = InputBox(chaine, "Entrée du texte pour la part " & n_part_BON, Portions(n_part_BON).Choix1)
        If resultat <> "" Then
            Portions(n_part_BON).Choix1 = resultat
            chaine = "Quel est le texte de la ligne 2 ? "
            resultat = InputBox(chaine, "Entrée du texte pour la part " & n_part_BON, Portions(n_part_BON).Choix2)
            If resultat <> "" Then Portions(n_part_BON).Choix2 = resultat
            modif = True
            PicName = ""
            ActualiseTitre()
        End If

    End Sub


    '--------------------------------------------------------------------------------
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim ptr As Integer = PointeurDansPart(e.Location.X, e.Location.Y)
            ' IIf evaluates both branches, and with the reverse order on, a pointer outside every
            ' part (ptr = 0) maps to n_choix + 1. The range test below is what rejects that case.
            Dim n_part_BON As Integer = CInt(IIf(Form2.CheckBoxSens.Checked, n_choix + 1 - ptr, ptr))
            If (n_part_BON > 0) And (n_part_BON <= n_choix) Then
                'on est bien dans une des part
                PartCliquéeDroit = n_part_BON  '--> sert dans les sous-menus
            Else
                AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
            End If
        End If
    End Sub

    Private Sub Form1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' Any click on the form itself sets Escape, which ends both waiting loops of an image
        ' move. The image is then left where PBox currently sits.
        Escape = True
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        'le mainform n'est modifiable que si on n'est pas en mode INSERTION_IMAGE 
        'dans ce mode seul le labelImagePetite doit etre actif
        If PBox.Visible = False Then
            ' This only runs while PBox is hidden. During a move PartCliquéeDroit therefore stays
            ' on the part being moved, and PBox_MouseDown copies that same number into isDragging.
            Dim ptr As Integer = PointeurDansPart(e.Location.X, e.Location.Y)
            Dim n_part_BON As Integer = CInt(IIf(Form2.CheckBoxSens.Checked, n_choix + 1 - ptr, ptr))
            If (n_part_BON > 0) And (n_part_BON <= n_choix) Then
                'on est bien dans une des part
                PartCliquéeDroit = n_part_BON  '--> sert dans les sous-menus
            Else
                PartCliquéeDroit = 0
            End If
        End If  'test sur le PBox.Visible
    End Sub

    Private Sub PBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBox.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' isDragging holds the part number, not a flag. It is non-zero only when a part was
            ' selected, so a left click with PartCliquéeDroit = 0 starts no drag.
            isDragging = PartCliquéeDroit ' on note le n° de la part 
            clicx = e.X               ' on note la position du clic
            clicy = e.Y
        Else
            isDragging = 0            ' on raz le n° de part à 0
        End If

    End Sub

    Private Sub PBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBox.MouseMove


        If isDragging <> 0 Then ' si on est bien dans une des part alors on peut dessiner...
            Dim x As Integer = e.X - clicx '  calcul du déplacement
            Dim y As Integer = e.Y - clicy

            ' e.X and e.Y are relative to PBox, so moving the control by the offset from the grab
            ' point keeps that point under the cursor. For example, grabbed at (10,5) and moved to
            ' (14,2), the box shifts by +4 and -3.
            PBox.Top += y           ' déplacement du controle
            PBox.Left += x

            Me.Refresh()
            Application.DoEvents()

        End If

    End Sub

    Private Sub PBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBox.MouseUp
        ' Ending the drag here is what lets the second waiting loop of the move finish.
        isDragging = 0
        Me.Refresh()
        Application.DoEvents()
    End Sub


#End Region

    '--------------------------------------------------------------------------
#Region " 2  --- Menus contextuels ONGLET VIGNETTES"


    Private Sub ToolStripMenuItemCouleurDuTITREDeLaPlanche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCouleurDuTITREDeLaPlanche.Click

        ColorDialog1.Color = Couleur_Titre
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Couleur_Titre <> ColorDialog1.Color Then
                Couleur_Titre = ColorDialog1.Color
                modif = True
                PicName = "" 'pour redessiner le titre imprimé
                ActualiseTitre()
            End If
        End If

    End Sub


    Private Sub ToolStripMenuItemTailleDuTITREDeLaPlanche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTailleDuTITREDeLaPlanche.Click

        Dim resultat As String
        Dim chaine As String

        chaine = "Choisissez la taille des lettres pour le TITRE de la planche :"

        resultat = InputBox(chaine, "Taille du titre à imprimer :", CStr(Taille_Titre))
        If resultat <> "" Then
            Taille_Titre = CInt(Val(resultat))
            modif = True
            PicName = "" 'pour redessiner le titre imprimé
            ' PlancheName is cleared as well as PicName, so the whole board is redrawn and not
            ' only the printed title.
            PlancheName = "" 'pour redessiner (la marge du texte peut avoir changé)
            ActualiseTitre()
        End If

    End Sub


    Private Sub ToolStripMenuItemCouleurPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCouleurPart.Click

        If PartCliquéeDroit <> 0 Then

            ColorDialog1.Color = Portions(PartCliquéeDroit).Fond
            If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Portions(PartCliquéeDroit).Fond <> ColorDialog1.Color Then
                    Portions(PartCliquéeDroit).Fond = ColorDialog1.Color
                    modif = True
                    PicName = "" 'pour redessiner le titre imprimé
                    ActualiseTitre()
                End If
            End If

        Else
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If

        ' Cleared after use, so the next menu action cannot reuse this part without a new pointer
        ' position inside one.
        PartCliquéeDroit = 0

    End Sub

    Private Sub ToolStripMenuItemCouleurTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCouleurTexte.Click

        If PartCliquéeDroit <> 0 Then

            ColorDialog1.Color = Portions(PartCliquéeDroit).Couleur
            If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Portions(PartCliquéeDroit).Couleur <> ColorDialog1.Color Then
                    Portions(PartCliquéeDroit).Couleur = ColorDialog1.Color
                    modif = True
                    PicName = "" 'pour redessiner le titre imprimé
                    ActualiseTitre()
                End If
            End If

        Else
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If

        PartCliquéeDroit = 0

    End Sub

    Private Sub ToolStripMenuItemJustificationTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemJustificationTexte.Click

        Dim n_part As Integer = PartCliquéeDroit

        If n_part <> 0 Then
            ' Cycle MAX → MOY → MIN → MAX. Any other value is left as it is, although the board is
            ' still marked modified.
            Select Case Portions(n_part).Centrage
                Case "MAX"
                    Portions(n_part).Centrage = "MOY"
                Case "MOY"
                    Portions(n_part).Centrage = "MIN"
                Case "MIN"
                    Portions(n_part).Centrage = "MAX"
            End Select
            modif = True
            PicName = "" 'pour redessiner le titre imprimé
            ActualiseTitre()
        Else
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If


    End Sub


    Private Sub ToolStripMenuItemMargePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemMargePart.Click
        Dim n_part As Integer = PartCliquéeDroit

        If n_part <> 0 Then

            Dim resultat As String
            Dim chaine As String

            chaine = "Choisissez la marge pour le TEXTE de la planche :" & vbCrLf &
            "           (nombre entier)"

            resultat = InputBox(chaine, "Marge entre le texte et le bord le plus proche :", CStr(Portions(n_part).Marge))
            If resultat <> "" Then
                Portions(n_part).Marge = CInt(Val(resultat))
                modif = True
                PicName = "" 'pour redessiner le titre imprimé
                ' A new margin moves the text inside the part, so the board itself must be
                ' redrawn, not only the title.
                PlancheName = "" 'pour redessiner (la marge du texte peut avoir changé)
                ActualiseTitre()
            End If

        Else
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If
    End Sub

    Private Sub ToolStripMenuItemLigneUnique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemLigneUnique.Click
        Dim n_part As Integer = PartCliquéeDroit

        If n_part <> 0 Then
            ' The board is marked as changed, then repainted. PicName is left as it is.
            Portions(n_part).LigneUnique = Not Portions(n_part).LigneUnique
            modif = True
            ActualiseTitre()
            Me.Refresh()   '--> vient du MainForm
            Application.DoEvents()
        Else
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If

    End Sub

    '--------------------------------------------------------------------------------
    Private Sub ToolStripMenuItemCoeffAngleSeparation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCoeffAngleSeparation.Click
        Dim n_part As Integer = PartCliquéeDroit

        If n_part <> 0 Then

            Dim resultat As String
            Dim chaine As String
            Dim morceaux() As String
            chaine = "Choisissez le pourcentage :" & vbCrLf &
            "(nombre décimal de 0 à 100%)"

            resultat = InputBox(chaine, "Eloignement entre les 2 lignes de texte :", CStr(100.0F * Portions(n_part).CoeffAngleSéparation))
            If resultat <> "" Then
                ' A single dot is turned into a comma, so "12.5" becomes "12,5" before CSng, which
                ' follows the current culture. Input with several dots is passed on unchanged.
                morceaux = Split(resultat, ".", , CompareMethod.Binary)
                If morceaux.Length = 2 Then resultat = morceaux(0) & "," & morceaux(1)

                Dim val1 As Single
                Try : val1 = CSng(resultat) : Catch ex As InvalidCastException : Exit Sub : End Try
                ' The prompt works in percent and the field is stored as a fraction: 35 becomes
                ' 0.35.
                Portions(n_part).CoeffAngleSéparation = val1 / 100.0F
                modif = True
                PicName = "" 'pour redessiner le titre imprimé
                PlancheName = "" 'pour redessiner (la marge du texte peut avoir changé)
                ActualiseTitre()
            End If

        Else
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If
    End Sub


#End Region

    '----------------------------------------------------------------------------------
#Region " 3  --- Menus contextuels ONGLET IMAGES / MENU CONTEXTUEL"

    Private Sub ToolStripMenuItemInsererImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemInsererImage.Click
        Dim tmpImage As Image = Nothing ' -->ne le charger que si l'insertion est possible---
        Dim n_part As Integer

        'On prépare une structure vierge pour RAZ: 
        Dim ThumbBlanc As Thumb = New Thumb(0, 0, Nothing, Nothing, 0.0F, 0.0R, "", True, False, False)

        If PartCliquéeDroit <> 0 Then

            n_part = PartCliquéeDroit
            'l'image est directement chargée mais ATTENTION elle devra être libérée.

            If OpenFileDialogImage.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The old large and small images are disposed before the slot is overwritten.
                ' Otherwise replacing the structure would drop the only references while they
                ' still hold GDI+ memory.
                If Vignettes(n_part).ImageGrosse IsNot Nothing Then
                    'On supprime l'image pré-existante et on RAZ la structure:
                    Vignettes(n_part).ImageGrosse.Dispose() '--> libération indispensable
                    Vignettes(n_part).ImageGrosse = Nothing
                    If Vignettes(n_part).ImagePetite IsNot Nothing Then
                        Vignettes(n_part).ImagePetite.Dispose()
                        Vignettes(n_part).ImagePetite = Nothing
                    End If
                    'RAZ complète: on met une structure vierge:
                    Vignettes(n_part) = ThumbBlanc  'on RAZ la structure (car celle qui engendre n'est pas la bonne...)
                    Me.Refresh()
                    Application.DoEvents()
                End If

                ' Image.FromFile keeps the file open until the image is disposed. The Dispose
                ' calls on replace, delete and close are what release it.
                Try : tmpImage = Drawing.Image.FromFile(OpenFileDialogImage.FileName) : Catch ex As OutOfMemoryException : End Try 'nécessite la GDI+ --> ne pas oublier
                If tmpImage IsNot Nothing Then
                    'l'image a pu être chargée:
                    Vignettes(n_part).ImageName = OpenFileDialogImage.FileName
                    ' Placement on the bisector uses the size of the new image, and it runs before
                    ' the small image is built from Coeff just below.
                    ImageSurBissectrice(n_part, tmpImage.Width, tmpImage.Height)
                    Vignettes(n_part).ImageGrosse = tmpImage
                    ' Both the large image and its reduced copy are owned by the slot. Each must
                    ' be disposed when the image is removed or replaced.
                    Vignettes(n_part).ImagePetite = SimilitudeImageIMP(tmpImage, Vignettes(n_part).Coeff, 0.0R, False)
                    'Un objet ImagePetite est créée; elle peut être rapetissée et pivoter 
                    'avant d'être dessinée

                    modif = True
                    PicName = "" 'pour redessiner le titre imprimé
                    ActualiseTitre()
                Else
                    MessageBox.Show("Impossible de charger l'image " & vbCrLf & vbCrLf & OpenFileDialogImage.FileName)
                End If
            End If


        Else
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If

        PartCliquéeDroit = 0
        Application.DoEvents()
    End Sub


    Private Sub ToolStripMenuItemDéplacerLimage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDéplacerLimage.Click

        Dim n_part As Integer
        n_part = PartCliquéeDroit

        ' Moving requires a part and an image. The two failure cases below give separate messages.
        If (n_part <> 0) And (Not Vignettes(n_part).ImageGrosse Is Nothing) Then
            'On est bien dans une part avec une image à déplacer

            PBox.BackColor = Color.Transparent
            PBox.Left = Vignettes(n_part).Pos.X
            PBox.Top = Vignettes(n_part).Pos.Y

            PBox.Image = Vignettes(n_part).ImagePetite ' l'affichette de l'image est positionnée
            PBox.Height = Vignettes(n_part).ImagePetite.Height
            PBox.Width = Vignettes(n_part).ImagePetite.Width
            PBox.Enabled = True
            PBox.Visible = True

            ' The drawn copy is hidden so only the moving PBox shows. It is made visible again
            ' once the new position is stored.
            Vignettes(n_part).Visible = False 'on masque l'image dans la planche

            PBox.Refresh()
            Application.DoEvents()


            'On y est ...
            Escape = False
            ' Reset before waiting, so a leftover value from an earlier drag cannot skip the wait
            ' for the first click.
            isDragging = 0
            'Attente d'un clic sur le PBox
            Do While isDragging = 0 And Not Escape
                Application.DoEvents()
            Loop

            'L'utilisateur a cliqué, le déplacement peut se faire
            'Tant que le bouton de la souris est enfoncé on redéplace le PBox:
            Do While isDragging <> 0 And Not Escape
                Application.DoEvents()
            Loop

            'On masque le Pbox utilisé pour le déplacement
            PBox.Enabled = False
            PBox.Visible = False
            'on redéfinit la nouvelle position:
            Vignettes(n_part).Pos.X = PBox.Left
            Vignettes(n_part).Pos.Y = PBox.Top
            Vignettes(n_part).Visible = True

            'Tout est OK:
            modif = True
            PicName = "" 'pour redessiner le titre imprimé
            ActualiseTitre()
            Application.DoEvents()

        ElseIf n_part = 0 Then
            'on n'est pas dans une part connue:
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")

        Else
            'on n'est dans une part mais il n'y a pas d'image à déplacer:
            AccèsRefusé("Cette part n'a pas d'image à déplacer...")
        End If

    End Sub


    Private Sub ToolStripMenuItemOrienter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOrienter.Click
        Dim resultat As String
        Dim chaine As String
        Dim n_part As Integer = PartCliquéeDroit
        'calcul de la valeur de l'angle à afficher:
        Dim val0 As Single = CSng(Math.Round(90.0R - 180.0F * CalculeBissectrice(PartCliquéeDroit) / Math.PI, 1))
        Dim morceaux() As String

        chaine = "Saisissez l'angle (en degrés) à appliquer à l'image insérée : " & vbCrLf &
                "Cet angle est mesuré par rapport à l'horizontale vers la droite de l'écran (axe Ox)" & vbCrLf &
                "Il est positif pour tourner dans le sens des aiguilles" & vbCrLf &
                " Angle tangentiel de la part : " & val0

        If (n_part <> 0) And (Not Vignettes(n_part).ImageGrosse Is Nothing) Then
            'On est bien dans une part avec une image à orienter

            resultat = InputBox(chaine, "Entrée de l'angle (décimal, en °) :", CStr(Vignettes(n_part).AngleRot))

            If resultat <> "" Then
                morceaux = Split(resultat, ".", , CompareMethod.Binary)
                If morceaux.Length = 2 Then resultat = morceaux(0) & "," & morceaux(1)

                Dim val1 As Single
                ' val1 stays a Single of its own so it can be compared with val0 within 0.001 to
                ' decide the Axial flag.
                Try : val1 = CSng(resultat) : Catch ex As InvalidCastException : Exit Sub : End Try
                'On modifie l'angle de l'image à imprimer
                Vignettes(n_part).AngleRot = val1
                'Redéfinition de la petite image qui pourra être rapetissée puis tournée pour les angles >90°
                ActualiseImagePetite(n_part)
                'Si l'angle saisi est égal à l'angle "tangentiel" de la part alors on définit automatiquement
                'la propriété AXIAL à TRUE
                Vignettes(n_part).Axial = (Math.Abs(val1 - val0) < 0.001)

                modif = True
                PicName = "" 'pour redessiner le titre imprimé
                ActualiseTitre()
                Application.DoEvents()
            End If

        ElseIf n_part <> 0 Then
            'on est dans une part mais il n'y a pas d'image à redimensionner:
            AccèsRefusé("Cette part n'a pas d'image à redimensionner...")
        Else
            'on n'est pas dans une part connue:
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If

    End Sub

    Private Sub ToolStripMenuItemRedimensionner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRedimensionner.Click
        Dim resultat As String
        Dim chaine As String
        Dim n_part As Integer = PartCliquéeDroit
        Dim morceaux() As String

        chaine = "Saisissez le pourcentage à appliquer à l'image insérée : "

        If (n_part <> 0) And (Not Vignettes(n_part).ImageGrosse Is Nothing) Then
            'On est bien dans une part avec une image à redimensionner

            resultat = InputBox(chaine, "Entrée du coefficient (décimal, de 0 à 100%) :", CStr(Vignettes(n_part).Coeff * 100.0F))

            If resultat <> "" Then
                morceaux = Split(resultat, ".", , CompareMethod.Binary)
                If morceaux.Length = 2 Then resultat = morceaux(0) & "," & morceaux(1)

                Dim val1 As Single
                Try : val1 = CSng(resultat) : Catch ex As InvalidCastException : End Try
                'On empêche == 0, le min admissible n'est pas nul...
                If val1 <> 0 Then
                    'On modifie l'échelle de l'image à imprimer
                    Vignettes(n_part).Coeff = val1 / 100.0F
                    'Redéfinition de la petite image qui pourra être rapetissée puis tournée pour les angles >90°
                    ActualiseImagePetite(n_part)
                    modif = True
                    PicName = "" 'pour redessiner le titre imprimé
                    ActualiseTitre()
                    Application.DoEvents()
                Else
                    MessageBox.Show("Désolé, 0% n'est pas une valeur admise, entrez 100% si vous ne voulez pas réduire l'image...")
                End If

            End If

        ElseIf n_part <> 0 Then
            'on est dans une part mais il n'y a pas d'image à redimensionner:
            AccèsRefusé("Cette part n'a pas d'image à redimensionner...")
        Else
            'on n'est pas dans une part connue:
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If

    End Sub


    Private Sub ToolStripMenuItemSupprimerLimage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSupprimerLimage.Click
        Dim n_part As Integer
        Dim resultat As DialogResult

        'On prépare une structure vierge pour RAZ: 
        Dim ThumbBlanc As Thumb = New Thumb(0, 0, Nothing, Nothing, 0.0F, 0.0R, "", True, False, False)

        n_part = PartCliquéeDroit

        If (n_part <> 0) And (Not Vignettes(n_part).ImageGrosse Is Nothing) Then

            resultat = MessageBox.Show("Vous êtes sur le point de supprimer l'image de la part N ° " & n_part & vbCrLf &
                                       vbCrLf & "Confirmez-vous ?", "ATTENTION :", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            If resultat = Windows.Forms.DialogResult.OK Then
                'on supprime l'image:
                Vignettes(n_part).ImageGrosse.Dispose()
                ' ImagePetite may be Nothing. It is disposed before the slot is reset, because the
                ' blank Thumb keeps no reference to it.
                If Vignettes(n_part).ImagePetite IsNot Nothing Then Vignettes(n_part).ImagePetite.Dispose()
                'RAZ complète: on met une structure vierge:
                Vignettes(n_part) = ThumbBlanc  'on RAZ la structure (car celle qui engendre n'est pas la bonne...)
                PartCliquéeDroit = 0
                modif = True
                PicName = "" 'pour redessiner le titre imprimé
                ActualiseTitre()
                Application.DoEvents()
            End If
        ElseIf n_part <> 0 Then
            'on n'est pas dans une part avec une image à supprimer:
            AccèsRefusé("Cette part n'a pas d'image à supprimer...")
        Else
            'on n'est pas dans une part connue:
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If

    End Sub


    Private Sub ToolStripMenuItemAncrage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAncrage.Click
        Dim n_part As Integer

        n_part = PartCliquéeDroit

        If (n_part <> 0) And (Not Vignettes(n_part).ImageGrosse Is Nothing) Then
            'on est dans une part avec image:
            Vignettes(n_part).Ancrage = Not Vignettes(n_part).Ancrage
        ElseIf n_part <> 0 Then
            'on n'est pas dans une part avec une image à ancrer:
            AccèsRefusé("Cette part n'a pas d'image à ancrer...")
        Else
            'on n'est pas dans une part connue:
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If


    End Sub

#End Region

    '----------------------------------------------------
#Region " 4  --- Menus contextuels -- CARTE D'IDENTITE"

    Private Sub ToolStripMenuItemCarteDidentité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCarteDidentité.Click
        Dim n_part As Integer
        Dim texte, titre As String

        texte = ""

        n_part = PartCliquéeDroit
        If n_part <> 0 Then
            'on est dans une part 
            titre = "           PART N ° " & n_part & " : " & Portions(n_part).Choix1
            texte = CarteDidentitePart(n_part)
            texte &= (vbCrLf)
            texte &= CarteDidentiteVignette(n_part)
            MessageBox.Show(texte, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)

        ElseIf n_part = 0 Then
            'on n'est pas dans une part connue:
            AccèsRefusé("Raté : essaye encore !    :-))))" & vbCrLf & vbCrLf & "Le pointeur doit être dans une part ou sur le bouton 'Titre imprimé'")
        End If


    End Sub

    Private Sub ToolStripMenuItemVoirToutesLesCartesDidentité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemVoirToutesLesCartesDidentité.Click
        Dim texte, titre As String
        Dim compteur As Integer

        texte = ""
        titre = ""
        compteur = 0

        'On affiche d'abord les données relatives au TITRE de la planche
        titre = "        TITRE DE LA PLANCHE : " & Titre_Imprime
        ' The title card always comes first, before the per-part cards.
        texte = "Couleur du titre : " & CouleurToRGB(Couleur_Titre) & vbCrLf
        texte &= "Taille du titre : " & Taille_Titre
        MessageBox.Show(texte, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)

        For ips As Integer = 1 To n_choix
            texte = ""
            titre = ""

            If Not Vignettes(ips).ImageGrosse Is Nothing Then compteur += 1

            titre = "           PART N ° " & ips & " : " & Portions(ips).Choix1
            texte = CarteDidentitePart(ips)
            texte &= (vbCrLf)
            texte &= CarteDidentiteVignette(ips)
            MessageBox.Show(texte, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Next
        '------------------------------------------------------------------------
        'Gestion des parts HS : non tournante et non affichées auparavent
        For ips As Integer = n_choix + 1 To Max_Choix
            texte = ""
            titre = ""

            ' Only parts that hold an image and are anchored get a card here.
            If Not Vignettes(ips).ImageGrosse Is Nothing And Vignettes(ips).Ancrage Then
                compteur += 1

                titre = "           PART N ° " & ips & " : " & Portions(ips).Choix1
                texte = CarteDidentiteVignette(ips)


                MessageBox.Show(texte, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Next

    End Sub

#End Region

    '---------------------------------------------------------------
#Region " 5  --- Redéfinition de la couleur "
    Private Sub ToolStripMenuItemCouleurTitre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCouleurTitre.Click

        ColorDialog1.Color = Couleur_Titre
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Couleur_Titre <> ColorDialog1.Color Then
                Couleur_Titre = ColorDialog1.Color
                modif = True
                PicName = "" 'pour redessiner le titre imprimé
                ActualiseTitre()
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItemTailleTitre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTailleTitre.Click

        Dim resultat As String
        Dim chaine As String

        chaine = "Choisissez la taille des lettres pour le TITRE de la planche :"

        resultat = InputBox(chaine, "Taille du titre à imprimer :", CStr(Taille_Titre))
        If resultat <> "" Then
            Taille_Titre = CInt(Val(resultat))
            modif = True
            PicName = "" 'pour redessiner le titre imprimé
            PlancheName = "" 'pour redessiner (la marge du texte peut avoir changé)
            ActualiseTitre()
        End If
    End Sub

    Private Sub ColorDialog1_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorDialog1.HelpRequest
        MessageBox.Show("Choisissez une couleur en cliquant dessus.Vous pouvez aussi définir vous-même votre couleur et la choisir ensuite")
    End Sub

#End Region

    '-----------------------------------------------------------------
#Region " 6   --- BoxNombre.TextChanged"
    Private Sub BoxNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoxNombre.TextChanged

        ' The count is clamped so it never exceeds the size of the Portions and Vignettes arrays.
        If Val(BoxNombre.Text) > Max_Choix Then BoxNombre.Text = (Max_Choix).ToString
        ' angle180 spreads the parts over a half turn and angle360 over a full turn. With 6 parts,
        ' angle180 = π/6 (30°) and angle360 = π/3 (60°).
        angle180 = CSng(Math.PI / Val(BoxNombre.Text))
        angle360 = 2.0F * angle180
        n_choix = CInt(Val(BoxNombre.Text))
        modif = True
        PicName = "" ' pour dire de redessiner le titre...
        ' Thumbnails are recalculated after n_choix changes, and before the title refresh that
        ' redraws the board.
        RecalculeVignettes()
        ActualiseTitre() ' --> la gestion du changement de nombre est gérée ici
    End Sub
#End Region


End Class ' --> de la classe FORM 1
