Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the full board at scale k, on screen or on paper. Impression adds the page margins.
    ''' </summary>
    Private Sub Dessin360(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        ' When printing, the page margins are added after scaling by k, so the board shifts by the
        ' same margin whatever the percentage. Margins are in hundredths of an inch, the unit of
        ' the default printer Graphics. On screen both offsets are 0.
        Dim XX As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Left, 0) 'marges gauche pour A4 imprimé
        Dim YY As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Top, 0) 'marges haut pour A4 imprimé
        '------------------------ décodage du titre et sa couleur----------------------
        If Form2.CheckBoxTitre.Checked = True Then                 'pointillés sur l'écran et pas sur la planche imprimée
            Dim MyBrush As New SolidBrush(Couleur_Titre)
            DrawRotatedString(g, Titre_Imprime, k * Taille_Titre, MyBrush, XX + k * TitreX, YY + k * TitreY, XX + k * 20, YY + k * 20, 0)
            MyBrush.Dispose()
        End If
        '---------------Choix de taille pour le cercle intérieur éventuel---------------------
        If BoxRINF.Text.Trim <> "" Then rINF360 = CSng(BoxRINF.Text) * rSUP360 / 100 Else rINF360 = 0
        ' rINF360 must be set from BoxRINF before these calls, since parts, lines and texts all
        ' read it. An empty box gives 0 and a full disc. Example: 30 with rSUP360 = 200 gives an
        ' inner radius of 60. Lines are drawn after the fills so the fills do not cover them.
        DessinParts360(g, k, Impression)
        DessinLignes360(g, k, Impression)
        DessinTextes360(g, k, Impression)
        DessinVignettes(g, k, Impression)
    End Sub

    Private Sub DessinParts360(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        Dim myPath As New GraphicsPath
        ' Degrees for AddArc, while angle360 is the radian value for Math.Cos and Math.Sin. Both
        ' must describe the same sector.
        Dim angle As Single = 360 / n_choix
        Dim i, j As Integer
        Dim XX As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Left, 0) 'marges gauche pour A4 imprimé
        Dim YY As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Top, 0) 'marges haut pour A4 imprimé

        For i = 1 To n_choix Step 1        '0 doit être calculé en (1) et 180 aussi mais pas en (2)
            myPath.Reset()
            ' When CheckBoxSens is checked the shape goes to position j = n_choix + 1 - i but the
            ' colour stays Portions(i). So position p gets the colour of part n_choix + 1 - p.
            ' DessinTextes360 reaches the same mapping the other way round, so colours and texts
            ' stay together.
            j = IIf(Form2.CheckBoxSens.Checked = True, n_choix + 1 - i, i)                '(1) permet de construire autant de triangles
            myPath.AddLine(CSng(XX + k * (Centre_Dessin360.X + rINF360 * Math.Cos((j - 1) * angle360))), CSng(YY + k * (Centre_Dessin360.Y - rINF360 * Math.Sin((j - 1) * angle360))), CSng(XX + k * (Centre_Dessin360.X + rSUP360 * Math.Cos((j - 1) * angle360))), CSng(YY + k * (Centre_Dessin360.Y - rSUP360 * Math.Sin((j - 1) * angle360))))
            ' GDI+ measures arc angles clockwise with y pointing down, so the start and sweep are
            ' negated to match the counter-clockwise angles used with y - r·sin. The path goes
            ' from the inner edge to the outer edge, along the outer arc, back to the inner
            ' radius, then along the inner arc to its start.
            myPath.AddArc(XX + k * (Centre_Dessin360.X - rSUP360), YY + k * (Centre_Dessin360.Y - rSUP360), k * 2 * rSUP360, k * 2 * rSUP360, -(j - 1) * angle, -angle)
            myPath.AddLine(CSng(XX + k * (Centre_Dessin360.X + rSUP360 * Math.Cos(j * angle360))), CSng(YY + k * (Centre_Dessin360.Y - rSUP360 * Math.Sin(j * angle360))), CSng(XX + k * (Centre_Dessin360.X + rINF360 * Math.Cos(j * angle360))), CSng(YY + k * (Centre_Dessin360.Y - rINF360 * Math.Sin(j * angle360))))
            myPath.AddArc(XX + k * (Centre_Dessin360.X - rINF360), YY + k * (Centre_Dessin360.Y - rINF360), k * 2 * rINF360, k * 2 * rINF360, -j * angle, angle)
            myPath.CloseFigure()
            Dim myBrush As New SolidBrush(Portions(i).Fond)
            g.FillPath(myBrush, myPath)
            myBrush.Dispose()
        Next  'cette boucle remplit les parts
        myPath.Dispose()
    End Sub

    Private Sub DessinLignes360(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        Dim XX As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Left, 0) 'marges gauche pour A4 imprimé
        Dim YY As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Top, 0) 'marges haut pour A4 imprimé
        ' MyPen1 is used below 80 % scale, MyPen2 from 80 % up.
        Dim myPen As Pen = IIf(k < 0.8, MyPen1, MyPen2)
        g.DrawEllipse(myPen, XX + k * (Centre_Dessin360.X - rSUP360), YY + k * (Centre_Dessin360.Y - rSUP360), k * 2 * rSUP360, k * 2 * rSUP360)
        If rINF360 <> 0 Then g.DrawEllipse(myPen, XX + k * (Centre_Dessin360.X - rINF360), YY + k * (Centre_Dessin360.Y - rINF360), k * 2 * rINF360, k * 2 * rINF360)
        ' The centre mark is a 1 by 1 ellipse and is not scaled by k.
        If Form2.CheckBoxCentre.Checked = True Then g.DrawEllipse(myPen, XX + k * Centre_Dessin360.X, YY + k * Centre_Dessin360.Y, 1, 1)
        Dim i As Integer
        ' i runs to n_choix, so the last line, at 2π, falls on the line at angle 0, and all
        ' n_choix borders are drawn.
        For i = 1 To n_choix Step 1
            g.DrawLine(myPen, CSng(XX + k * (Centre_Dessin360.X + rSUP360 * Math.Cos(i * angle360))), CSng(YY + k * (Centre_Dessin360.Y - rSUP360 * Math.Sin(i * angle360))), CSng(XX + k * (Centre_Dessin360.X + rINF360 * Math.Cos(i * angle360))), CSng(YY + k * (Centre_Dessin360.Y - rINF360 * Math.Sin(i * angle360))))
        Next  'cette boucle trace les droites
        If Form2.CheckBoxCadre.Checked = True Then
            ' The width reduces to 2·rSUP360 + 2·CadreX, centred on the disc. The frame runs from
            ' TitreY - CadreY down to Ligne_Horiz + CadreY.
            g.DrawRectangle(myPen, XX + k * (Centre_Dessin360.X - rSUP360 - CadreX), YY + k * (TitreY - CadreY), k * (2 * Centre_Dessin360.X - 2 * (Centre_Dessin360.X - rSUP360) + 2 * CadreX), k * (Ligne_Horiz + 2 * CadreY - TitreY))
        End If
    End Sub

    ''' <summary>
    ''' Draws one or two text lines per sector. A part with an empty Choix1 gets no text at all,
    ''' even if Choix2 is set.
    ''' </summary>
    Private Sub DessinTextes360(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        Dim angle, angle2, angle1 As Double
        Dim rectangle As RectangleF
        Dim coeffd As Double
        Dim x, y, x2, y2 As Double
        Dim i, j As Integer
        Dim R_Lettre As Single    'calcul du rayon de centrage de chaque texte
        Dim MyBrush As SolidBrush
        Dim XX As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Left, 0) 'marges gauche pour A4 imprimé
        Dim YY As Integer = IIf(Impression = True, pd.DefaultPageSettings.Margins.Top, 0) 'marges haut pour A4 imprimé

        '-------------------------------------------------------------------------------------------------------------------------
        's'il y a deux parts rajouter un Pi/2 à l'angle_lettre pour faire centrer la lecture verticale du texte
        '------------------------Construction de cette boucle pour traiter chaque case----------------------------------------------------
        '-------------------------------------------------------------------------------------------------------------------------
        For i = 1 To n_choix Step 1 'cette boucle remplit les textes
            j = IIf(Form2.CheckBoxSens.Checked = True, n_choix + 1 - i, i)
            If Portions(j).Choix1 <> "" Then            'le dessin de textes se produit seulement si on a un texte
                '-------------------------------------Détermination de l'angle1 de départ de lecture d'un texte---------------------------------------------
                angle = i * angle360 - (angle360 / 2)                 'angle d'appui en radians de la case1 (i=1) par rapport axe horizontal
                ' The two lines sit either side of the sector middle, split by this fraction of
                ' the sector. A coefficient of 0.4 with 4 parts gives π/5, so the lines are π/10
                ' either side.
                coeffd = angle360 * Portions(j).CoeffAngleSéparation  'angle de séparation des choix de 1 à 2 (en radians)
                If Portions(j).LigneUnique = False Then      'détermination de l'angle1 et angle 2 de lecture des textes
                    angle2 = angle + coeffd / 2
                    angle1 = angle - coeffd / 2
                Else                                                  'la variable ne sert plus à rien mais doit être positionnée
                    angle2 = angle
                End If                                                'Calcul de la position du texte, qui est la même pour deux lignes de texte éventuelles
                ' The width is measured at Taille_Lettres before scaling, like the radii, which
                ' stay unscaled until multiplied by k.
                rectangle = GetStringWidth(Portions(j).Choix1, Taille_Lettres)
                Select Case Form2.CheckBoxpart90.Checked
                    Case Is = False
                        ' A Centrage other than MOY, MAX or MIN leaves R_Lettre at the previous
                        ' part's value, or 0 for the first part.
                        Select Case Portions(j).Centrage
                            Case Is = "MOY"
                                ' Example: rINF360 = 60, rSUP360 = 200 and a text width of 40 give
                                ' 150 here and 110 in the CheckBoxpart90 branch, half a width
                                ' either side of the mid-radius 130.
                                R_Lettre = (rINF360 + rSUP360 + rectangle.Width) / 2
                            Case Is = "MAX"
                                R_Lettre = rSUP360 - Portions(j).Marge
                            Case Is = "MIN"
                                R_Lettre = rINF360 + Portions(j).Marge + rectangle.Width
                        End Select
                        x2 = Centre_Dessin360.X + R_Lettre * Math.Cos(angle2)           'calcul des coordonnées du point de la seconde ligne éventuelle
                        y2 = Centre_Dessin360.Y - R_Lettre * Math.Sin(angle2)           'donc calcul donc seulement si une seconde ligne existe...
                        angle2 -= Math.PI
                    Case Is = True
                        Select Case Portions(j).Centrage
                            Case Is = "MOY"
                                R_Lettre = (rINF360 + rSUP360 - rectangle.Width) / 2    'rayon centré pour texte
                            Case Is = "MAX"
                                R_Lettre = rSUP360 - Portions(j).Marge - rectangle.Width
                            Case Is = "MIN"
                                R_Lettre = rINF360 + Portions(j).Marge
                        End Select
                        x2 = Centre_Dessin360.X + R_Lettre * Math.Cos(angle2)           'calcul des coordonnées du point de la seconde ligne éventuelle
                        y2 = Centre_Dessin360.Y - R_Lettre * Math.Sin(angle2)           'donc calcul donc seulement si une seconde ligne existe...
                End Select
                ' These offsets are proportional to the letter size and applied before k, so they
                ' scale with the board.
                x = x2 - 0.2035 * Taille_Lettres                                    'position de début de la lecture d'une ligne de texte NORMALE
                y = y2 - Taille_Lettres * 0.2 - rectangle.Height / 2
                MyBrush = New SolidBrush(Portions(j).Couleur)
                DrawRotatedString(g, Portions(j).Choix1, k * Taille_Lettres, MyBrush, XX + k * x, YY + k * y, XX + k * x2, YY + k * y2, -angle2)     'dessine la ligne de texte normal
                MyBrush.Dispose()
                ' The second line reuses the radius rules with Choix2's own width and is placed at
                ' angle1.
                If Portions(j).LigneUnique = False And Portions(j).Choix2 <> "" Then
                    rectangle = GetStringWidth(Portions(j).Choix2, Taille_Lettres)
                    Select Case Form2.CheckBoxpart90.Checked
                        Case Is = False
                            Select Case Portions(j).Centrage
                                Case Is = "MOY"
                                    R_Lettre = (rINF360 + rSUP360 + rectangle.Width) / 2
                                Case Is = "MAX"
                                    R_Lettre = rSUP360 - Portions(j).Marge
                                Case Is = "MIN"
                                    R_Lettre = rINF360 + Portions(j).Marge + rectangle.Width
                            End Select
                            x2 = Centre_Dessin360.X + R_Lettre * Math.Cos(angle1)      'calcul des coordonnées du point de la première ligne
                            y2 = Centre_Dessin360.Y - R_Lettre * Math.Sin(angle1)      'donc calcul donc seulement si une seconde ligne existe...
                            angle1 -= Math.PI
                        Case Is = True
                            Select Case Portions(j).Centrage
                                Case Is = "MOY"
                                    R_Lettre = (rINF360 + rSUP360 - rectangle.Width) / 2
                                Case Is = "MAX"
                                    R_Lettre = rSUP360 - Portions(j).Marge - rectangle.Width
                                Case Is = "MIN"
                                    R_Lettre = rINF360 + Portions(j).Marge
                            End Select
                            x2 = Centre_Dessin360.X + R_Lettre * Math.Cos(angle1)      'calcul des coordonnées du point de la première ligne
                            y2 = Centre_Dessin360.Y - R_Lettre * Math.Sin(angle1)      'donc calcul donc seulement si une seconde ligne existe...
                    End Select
                    x = x2 - 0.2035 * Taille_Lettres
                    y = y2 - Taille_Lettres * 0.2 - rectangle.Height / 2
                    MyBrush = New SolidBrush(Portions(j).Couleur)
                    DrawRotatedString(g, Portions(j).Choix2, k * Taille_Lettres, MyBrush, XX + k * x, YY + k * y, XX + k * x2, YY + k * y2, -angle1)        'dessine l'éventuelle ligne de texte inversé
                    MyBrush.Dispose()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' With APERCU False the percentage is asked each time the page is printed. With APERCU True it
    ''' is asked once, stored in CoeffApercu, and reused while COEFFDEMANDE stays False.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '-------------------------------------------------------------Si mode d'impression écran-planche-----------------------------------------------------------
        Dim coeff_reduc As Single
        Dim texte As String = "" 'définit la proportion d'impression des graphes : 100% par défaut ou une valeur saisie
        If APERCU = False Then 'L'impression d'un fichier image sera la copie conforme (à de petites erreurs près) de l'image à l'écran
            ' Cancel or an empty answer returns "", which ends the handler without drawing. Text
            ' that is not a number leaves coeff_reduc at 0 and takes the 0 % message.
            texte = InputBox("Saisissez le pourcentage à appliquer avant d'imprimer l'image à l'écran : ", "Entrée du coefficient (en %) :", 100, 400, 300)
            Try : coeff_reduc = IIf(texte <> "", texte, 0) : Catch ex As InvalidCastException : End Try
        ElseIf APERCU = True Then
            If COEFFDEMANDE = True Then
                texte = InputBox("Saisissez le pourcentage à appliquer avant d'imprimer l'image à l'écran : ", "Entrée du coefficient (en %) :", 100, 400, 300)
                Try : coeff_reduc = IIf(texte <> "", texte, 0) : Catch ex As InvalidCastException : End Try
                ' A cancelled answer stores 0 and still clears COEFFDEMANDE. Later calls then take
                ' the 0 % message branch instead of asking again.
                CoeffApercu = coeff_reduc
                COEFFDEMANDE = False
            Else
                texte = CoeffApercu.ToString()
                coeff_reduc = CoeffApercu
            End If
        End If
        If texte = "" Then Exit Sub
        '------------------------------------------------------------selon bouton check360 enfoncé ou pas-----------------------------------------------------
        If coeff_reduc <> 0 Then
            ' 75 % gives k = 0.75, which also selects MyPen1 in DessinLignes360.
            Dim k As Single = coeff_reduc / 100                'pour usage ultérieur par les sub
            If Form2.CheckBox360.Checked = True Then
                Dessin360(e.Graphics, k, IMPRIME)
            Else
                Dessin180(e.Graphics, k, IMPRIME)
            End If
        Else
            MessageBox.Show("Désolé, 0% n'est pas une valeur admise, entrez 100% si vous ne voulez pas réduire l'image...")
        End If
    End Sub

    ''' <summary>
    ''' Fixed-size print layout: the title is at size 24 and the half board at fixed coordinates,
    ''' with no scale factor.
    ''' </summary>
    Private Sub DessinPrint180(ByVal g As Graphics)
        If Form2.CheckBoxTitre.Checked = True Then                 'pointillés sur l'écran et pas sur la planche imprimée
            Dim MyBrush As New SolidBrush(Couleur_Titre)
            DrawRotatedString(g, Titre_Imprime, 24, MyBrush, TitreX, TitreY, 20, 20, 0)
            MyBrush.Dispose()
        End If
        DessinPrintParts180(g)
        DessinPrintLignes180(g)
        DessinPrintTextes180(g)
        DessinPrintVignettes(g)
    End Sub

    Private Sub DessinPrintParts180(ByVal g As Graphics)
        Dim coinSuperieur, coinInferieur As Point
        Dim myPath As New GraphicsPath
        Dim angle As Single
        Dim i, j, centreX, centreY, x, y As Integer
        angle = 180 / n_choix
        ' The half board has radius 530, with its diameter on y = 680 from x = 50 to 1110.
        ' (centreX, centreY) = (580, 680) is the centre. The two Point values are the top-left
        ' corners of the outer and inner arc boxes.
        Dim rPetitesuperieur As Single = 530
        Dim rPetiteinferieur As Single
        If BoxRINF.Text <> "" Then rPetiteinferieur = CSng(BoxRINF.Text) * rPetitesuperieur / 100 Else rPetiteinferieur = 0
        x = 50
        y = 680
        centreX = x + rPetitesuperieur
        centreY = y
        coinSuperieur.X = x
        coinSuperieur.Y = y - rPetitesuperieur
        coinInferieur.X = centreX - rPetiteinferieur
        coinInferieur.Y = y - rPetiteinferieur
        For i = 1 To n_choix Step 1        '0 doit être calculé en (1) et 180 aussi mais pas en (2)
            myPath.Reset()
            j = IIf(Form2.CheckBoxSens.Checked = True, n_choix + 1 - i, i)                '(1) permet de construire autant de triangles
            ' In 360 mode no sector is filled here.
            If Form2.CheckBox360.Checked = False Then
                myPath.AddLine(CSng(centreX + rPetiteinferieur * Math.Cos((j - 1) * angle180)), CSng(centreY - rPetiteinferieur * Math.Sin((j - 1) * angle180)), CSng(centreX + rPetitesuperieur * Math.Cos((j - 1) * angle180)), CSng(centreY - rPetitesuperieur * Math.Sin((j - 1) * angle180)))
                myPath.AddArc(coinSuperieur.X, coinSuperieur.Y, 2 * rPetitesuperieur, 2 * rPetitesuperieur, -(j - 1) * angle, -angle)
                myPath.AddLine(CSng(centreX + rPetitesuperieur * Math.Cos(j * angle180)), CSng(centreY - rPetitesuperieur * Math.Sin(j * angle180)), CSng(centreX + rPetiteinferieur * Math.Cos(j * angle180)), CSng(centreY - rPetiteinferieur * Math.Sin(j * angle180)))
                myPath.AddArc(coinInferieur.X, coinInferieur.Y, 2 * rPetiteinferieur, 2 * rPetiteinferieur, -j * angle, angle)
                myPath.CloseFigure()
                Dim myBrush As New SolidBrush(Portions(i).Fond)
                g.FillPath(myBrush, myPath)
                myBrush.Dispose()
            Else
                Continue For
            End If
        Next  'cette boucle remplit les parts
        myPath.Dispose()
    End Sub

    Private Sub DessinPrintLignes180(ByVal g As Graphics)
        Dim coinSuperieur, coinInferieur As Point
        Dim i, x, y, centreX, centreY As Integer
        Dim myPen As Pen = MyPen2
        Dim rPetitesuperieur As Single = 530
        Dim rPetiteinferieur As Single
        If BoxRINF.Text <> "" Then rPetiteinferieur = CSng(BoxRINF.Text) * rPetitesuperieur / 100 Else rPetiteinferieur = 0
        x = 50
        y = 680
        centreX = x + rPetitesuperieur
        centreY = y
        coinSuperieur.X = x
        coinSuperieur.Y = y - rPetitesuperieur
        coinInferieur.X = centreX - rPetiteinferieur
        coinInferieur.Y = y - rPetiteinferieur
        ' Only the upper half is drawn; in GDI+, 0 to -180 degrees goes upward.
        g.DrawArc(myPen, coinSuperieur.X, coinSuperieur.Y, 2 * rPetitesuperieur, 2 * rPetitesuperieur, 0, -180)
        If rPetiteinferieur <> 0 Then g.DrawArc(myPen, coinInferieur.X, coinInferieur.Y, 2 * rPetiteinferieur, 2 * rPetiteinferieur, 0, -180)
        ' Adds the lower half of the inner circle, completing it below the diameter.
        If Form2.CheckBoxCercleinf.Checked = True Then g.DrawArc(myPen, coinInferieur.X, coinInferieur.Y, 2 * rPetiteinferieur, 2 * rPetiteinferieur, 0, 180)
        If Form2.CheckBoxCentre.Checked = True Then g.DrawEllipse(myPen, centreX, centreY, 1, 1)
        ' The diameter is drawn as two segments from the outer edge to the inner edge, leaving the
        ' inner circle open.
        g.DrawLine(myPen, coinSuperieur.X, y, coinInferieur.X, y)
        g.DrawLine(myPen, coinSuperieur.X + 2 * rPetitesuperieur, y, coinInferieur.X + 2 * rPetiteinferieur, y)
        ' Borders at 0 and 180 degrees lie on the diameter, so only the n_choix - 1 inner borders
        ' are drawn.
        For i = 1 To n_choix - 1 Step 1
            g.DrawLine(myPen, CSng(centreX + rPetitesuperieur * Math.Cos(i * angle180)), CSng(centreY - rPetitesuperieur * Math.Sin(i * angle180)), CSng(centreX + rPetiteinferieur * Math.Cos(i * angle180)), CSng(centreY - rPetiteinferieur * Math.Sin(i * angle180)))
        Next  'cette boucle trace les droites
        ' The bottom edge is at 680 + CadreY. The width covers the diameter plus CadreX on each
        ' side.
        If Form2.CheckBoxCadre.Checked = True Then g.DrawRectangle(myPen, x - CadreX, TitreY - CadreY, (2 * rPetitesuperieur + 2 * CadreX), y + 2 * CadreY - TitreY)
    End Sub

    Private Sub DessinPrintTextes180(ByVal g As Graphics)
        Dim coinSuperieur, coinInferieur As Point
        Dim angle As Double
        Dim rectangle As RectangleF
        Dim x, y As Double
        Dim i, j, centreX, centreY As Integer
        Dim R_Lettre As Single    'calcul du rayon de centrage de chaque texte
        Dim rPetitesuperieur, rPetiteinferieur As Single
        Dim MyBrush As SolidBrush
        rPetitesuperieur = 530
        If BoxRINF.Text <> "" Then rPetiteinferieur = CSng(BoxRINF.Text) * rPetitesuperieur / 100 Else rPetiteinferieur = 0
        x = 50
        y = 680
        centreX = x + rPetitesuperieur
        centreY = y
        coinSuperieur.X = x
        coinSuperieur.Y = y - rPetitesuperieur
        coinInferieur.X = centreX - rPetiteinferieur
        coinInferieur.Y = y - rPetiteinferieur
        For i = 1 To n_choix Step 1
            j = IIf(Form2.CheckBoxSens.Checked = True, n_choix + 1 - i, i)
            If Portions(j).Choix1 <> "" Then           'le dessin de textes se produit seulement si on a un texte
                angle = i * angle180 - (angle180 / 2)                             'angle d'appui en radians de la case1 (i=1) par rapport axe horizontal
                rectangle = GetStringWidth(Portions(j).Choix1, Taille_Lettres)    'déclaration requise pour le calcul
                ' Only an odd count has a sector centred on π/2. With 3 parts angle180 = π/3, and
                ' sector 2 is centred at exactly π/2, between π/3 and 2π/3. That sector follows
                ' CheckBoxpart90; the others depend on which side of vertical they lie.
                If n_choix Mod 2 = 1 And ((n_choix - 1) / 2) * angle180 < angle And angle < ((n_choix + 1) / 2) * angle180 Then 'si le nombre de choix est impair et angle central
                    If Form2.CheckBoxpart90.Checked = True Then
                        R_Lettre = (rPetiteinferieur + rPetitesuperieur - rectangle.Width) / 2
                        x = centreX + R_Lettre * Math.Cos(angle)
                        y = centreY - R_Lettre * Math.Sin(angle)
                    Else
                        R_Lettre = (rPetiteinferieur + rPetitesuperieur + rectangle.Width) / 2
                        x = centreX + R_Lettre * Math.Cos(angle)
                        y = centreY - R_Lettre * Math.Sin(angle)
                        angle -= Math.PI
                    End If 'inscripton avec un rayon centré
                Else                                                                                                   'si le nombre de choix est pair ou angle excentré
                    ' Right of vertical, the text reads outward from half a width inside the
                    ' mid-radius. Left of it, the anchor is half a width outside and the angle is
                    ' turned by π, so the text runs back inward, still left to right. Either way
                    ' it is centred on the mid-radius.
                    Select Case angle
                        Case Is <= Math.PI / 2
                            R_Lettre = (rPetiteinferieur + rPetitesuperieur - rectangle.Width) / 2
                            x = centreX + R_Lettre * Math.Cos(angle)
                            y = centreY - R_Lettre * Math.Sin(angle)
                        Case Else
                            R_Lettre = (rPetiteinferieur + rPetitesuperieur + rectangle.Width) / 2
                            x = centreX + R_Lettre * Math.Cos(angle)
                            y = centreY - R_Lettre * Math.Sin(angle)
                            angle -= Math.PI
                    End Select                                                                                                      'rayon excentré
                End If
                Dim Rx = x - 0.2035 * Taille_Lettres 'correction due au fait que la rotation centre le point bas gauche de la première lettre
                Dim Ry As Double = y - (Taille_Lettres * 0.2) - rectangle.Height / 2 'sur le point d'origine de la ligne (mais pas en Y)
                '------------------------------------------------------------------------------------
                MyBrush = New SolidBrush(Portions(j).Couleur)                       'on définit la couleur de dessin
                DrawRotatedString(g, Portions(j).Choix1, Taille_Lettres, MyBrush, Rx, Ry, x, y, -angle) 'dessine la ligne d'impression de Choix1 (normale ou inversée)
                MyBrush.Dispose()                                                                                 'on dérésout l'allocation MyBrush
            End If
        Next
    End Sub
    '-------------------------------------------------------------------
    Private Sub DessinPrintVignettes(ByVal g As Graphics)
        Dim Rx, Ry, x, y, centreX, centreY As Integer
        Dim t As Integer
        x = 50
        y = 680
        centreX = x + 530
        centreY = y
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear 'voir pour 60 ou 65 vignettes...
        For t = 1 To Max_Choix
            If Not Vignettes(t).ImagePetite Is Nothing And Vignettes(t).Visible Then ' Si l'image existe et visible 
                ' Thumbnail offsets are taken from the screen centre Centre_Dessin180 and
                ' reapplied around the print centre (580, 680). Images keep their own pixel size.
                Rx = Vignettes(t).Pos.X - Centre_Dessin180.X 'rapporte les positions des vignettes par rapport à ce point
                Ry = Vignettes(t).Pos.Y - Centre_Dessin180.Y
                g.DrawImage(Vignettes(t).ImagePetite, centreX + Rx, centreY + Ry, Vignettes(t).ImagePetite.Width, Vignettes(t).ImagePetite.Height)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fixed-size full board for printing, with radius 265 and centre (565, 435).
    ''' </summary>
    Private Sub DessinPrint360(ByVal g As Graphics)
        If Form2.CheckBoxTitre.Checked = True Then                 'pointillés sur l'écran et pas sur la planche imprimée
            Dim MyBrush As New SolidBrush(Couleur_Titre)
            DrawRotatedString(g, Titre_Imprime, 24, MyBrush, TitreX, TitreY, 20, 20, 0)
            MyBrush.Dispose()
        End If
        DessinPrintParts360(g)
        DessinPrintLignes360(g)
        DessinPrintTextes360(g)
    End Sub

    Private Sub DessinPrintParts360(ByVal g As Graphics)
        Dim myPath As New GraphicsPath
        Dim angle As Single = 360 / n_choix
        Dim i, j, centreX, centreY, x, y As Integer
        Dim rPetitesuperieur As Single = 265
        Dim rPetiteinferieur As Single
        If BoxRINF.Text <> "" Then rPetiteinferieur = CSng(BoxRINF.Text) * rPetitesuperieur / 100 Else rPetiteinferieur = 0
        x = 50  'position relative des images
        y = 700
        centreX = x + 250 + rPetitesuperieur
        centreY = y - rPetitesuperieur

        For i = 1 To n_choix Step 1        '0 doit être calculé en (1) et 180 aussi mais pas en (2)
            myPath.Reset()
            j = IIf(Form2.CheckBoxSens.Checked = True, n_choix + 1 - i, i)                '(1) permet de construire autant de triangles
            myPath.AddLine(CSng(centreX + rPetiteinferieur * Math.Cos((j - 1) * angle360)), CSng(centreY - rPetiteinferieur * Math.Sin((j - 1) * angle360)), CSng(centreX + rPetitesuperieur * Math.Cos((j - 1) * angle360)), CSng(centreY - rPetitesuperieur * Math.Sin((j - 1) * angle360)))
            myPath.AddArc(centreX - rPetitesuperieur, centreY - rPetitesuperieur, 2 * rPetitesuperieur, 2 * rPetitesuperieur, -(j - 1) * angle, -angle)
            myPath.AddLine(CSng(centreX + rPetitesuperieur * Math.Cos(j * angle360)), CSng(centreY - rPetitesuperieur * Math.Sin(j * angle360)), CSng(centreX + rPetiteinferieur * Math.Cos(j * angle360)), CSng(centreY - rPetiteinferieur * Math.Sin(j * angle360)))
            myPath.AddArc(centreX - rPetiteinferieur, centreY - rPetiteinferieur, 2 * rPetiteinferieur, 2 * rPetiteinferieur, -j * angle, angle)
            myPath.CloseFigure()
            Dim myBrush As New SolidBrush(Portions(i).Fond)
            g.FillPath(myBrush, myPath)
            myBrush.Dispose()
        Next  'cette boucle remplit les parts
        myPath.Dispose()
    End Sub

    Private Sub DessinPrintLignes360(ByVal g As Graphics)
        Dim i, x, y, centreX, centreY As Integer
        Dim myPen As Pen = MyPen2
        Dim rPetitesuperieur As Single = 265
        Dim rPetiteinferieur As Single
        If BoxRINF.Text <> "" Then rPetiteinferieur = CSng(BoxRINF.Text) * rPetitesuperieur / 100 Else rPetiteinferieur = 0
        x = 50  'position relative des figures
        y = 700
        centreX = x + 250 + rPetitesuperieur
        centreY = y - rPetitesuperieur
        g.DrawEllipse(myPen, centreX - rPetitesuperieur, centreY - rPetitesuperieur, 2 * rPetitesuperieur, 2 * rPetitesuperieur)
        If rPetiteinferieur <> 0 Then g.DrawEllipse(myPen, centreX - rPetiteinferieur, centreY - rPetiteinferieur, 2 * rPetiteinferieur, 2 * rPetiteinferieur)
        If Form2.CheckBoxCentre.Checked = True Then g.DrawEllipse(myPen, centreX, centreY, 1, 1)
        For i = 1 To n_choix Step 1
            g.DrawLine(myPen, CSng(centreX + rPetitesuperieur * Math.Cos(i * angle360)), CSng(centreY - rPetitesuperieur * Math.Sin(i * angle360)), CSng(centreX + rPetiteinferieur * Math.Cos(i * angle360)), CSng(centreY - rPetiteinferieur * Math.Sin(i * angle360)))
        Next  'cette boucle trace les droites
        If Form2.CheckBoxCadre.Checked = True Then
            ' The width is 2·(centreX - x) + 2·CadreX = 1030 + 2·CadreX, symmetric about the
            ' centre. The bottom edge is at 700 + CadreY.
            g.DrawRectangle(myPen, x - CadreX, TitreY - CadreY, 2 * centreX - 2 * x + 2 * CadreX, y + 2 * CadreY - TitreY)
        End If
    End Sub

    Private Sub DessinPrintTextes360(ByVal g As Graphics)
        Dim angle As Double
        Dim rectangle As RectangleF
        Dim x, y As Double
        Dim i, j, centreX, centreY As Integer
        Dim R_Lettre As Single    'calcul du rayon de centrage de chaque texte
        Dim rPetitesuperieur, rPetiteinferieur As Single
        Dim MyBrush As SolidBrush
        rPetitesuperieur = 265
        If BoxRINF.Text <> "" Then rPetiteinferieur = CSng(BoxRINF.Text) * rPetitesuperieur / 100 Else rPetiteinferieur = 0
        x = 50  'position relative des figures
        y = 700
        centreX = x + 250 + rPetitesuperieur
        centreY = y - rPetitesuperieur

        For i = 1 To n_choix Step 1
            j = IIf(Form2.CheckBoxSens.Checked = True, n_choix + 1 - i, i)
            If Portions(j).Choix1 <> "" Then           'le dessin de textes se produit seulement si on a un texte
                angle = i * angle360 - (angle360 / 2)                             'angle d'appui en radians de la case1 (i=1) par rapport axe horizontal
                rectangle = GetStringWidth(Portions(j).Choix1, Taille_Lettres)    'déclaration requise pour le calcul
                ' Unchecked anchors the text half a width outside the mid-radius and turns the
                ' angle by π so it runs back inward. Checked anchors it half a width inside and
                ' runs outward. Both centre the text on the mid-radius.
                Select Case Form2.CheckBoxpart90.Checked
                    Case Is = False
                        R_Lettre = (rPetiteinferieur + rPetitesuperieur + rectangle.Width) / 2
                        x = centreX + R_Lettre * Math.Cos(angle)
                        y = centreY - R_Lettre * Math.Sin(angle)
                        angle -= Math.PI
                    Case Is = True
                        R_Lettre = (rPetiteinferieur + rPetitesuperieur - rectangle.Width) / 2
                        x = centreX + R_Lettre * Math.Cos(angle)
                        y = centreY - R_Lettre * Math.Sin(angle)
                End Select
                Dim x2 As Double = x - 0.2035 * Taille_Lettres 'correction due au fait que la rotation centre le point bas gauche de la première lettre
                Dim y2 As Double = y - (Taille_Lettres * 0.2) - rectangle.Height / 2 'sur le point d'origine de la ligne (mais pas en Y)
                MyBrush = New SolidBrush(Portions(j).Couleur)                                                  'on définit la couleur de dessin
                DrawRotatedString(g, Portions(j).Choix1, Taille_Lettres, MyBrush, x2, y2, x, y, -angle) 'dessine la ligne d'impression de Choix1 (normale ou inversée)
                MyBrush.Dispose()                                                                                 'on dérésout l'allocation MyBrush
            End If
        Next
    End Sub
End Class
