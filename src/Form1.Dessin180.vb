' Draws a half-disc chart of n_choix sectors on any Graphics, either for display with no offset or
' for printing with the page margins added, and finds which sector lies under the mouse in both
' the half and full disc. Dessin180 draws the title, derives the inner radius from the percentage
' typed in BoxRINF, and stores the arc corners in CoinArcSup and CoinArcInf. It then runs the
' fill, outline, text and picture passes in that order, so each layer paints over the previous
' one. All geometry is computed in unscaled drawing units, then multiplied by k and shifted by XX
' and YY. Check boxes on Form2 steer sector order, text direction and extra outlines, and
' SetTooltipForm2 gives those controls their help text.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Déclarations "

    'Taille du titre (en mm)


    'Variables de dessin
    'Disque 180°
    'Disque complet

    'Impression

#End Region

#Region " DebutProg "

    ''' <summary>
    ''' Attaches help text to each option control of Form2 through its ToolTip2 component;
    ''' SetToolTip replaces any earlier text for a control, so running this again only rewrites the
    ''' same texts.
    ''' </summary>
    Private Sub SetTooltipForm2()
        'Définition des info-bulles pour les boutons de Form2
        Form2.ToolTip2.SetToolTip(Form2.ButtonRetour, "Revenir au programme de dessin")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxTooltip, "Obtenir les info-bulles pour les boutons")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxpart90, _
            "Ecrire le texte de la part centrale (située à 90°) orienté vers le haut dans " & _
            "le cas du demi-disque, ou bien écrire les noms de toutes les parts en partant " & _
            "du centre dans le cas du disque complet")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxPrintPerso, _
            "Choisir les paramètres d'impression (format, orientation et marges)")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxCadre, "Imprimer un cadre autour du dessin")
        Form2.ToolTip2.SetToolTip(Form2.GroupBoxEspaceHoriz, _
            "Changer la distance horizontale entre le cadre et le dessin")
        Form2.ToolTip2.SetToolTip(Form2.BoxEspHoriz, _
            "Changer la distance horizontale entre le cadre et le dessin")
        Form2.ToolTip2.SetToolTip(Form2.GroupBoxEspaceVert, _
            "Changer la distance verticale entre le cadre et le dessin")
        Form2.ToolTip2.SetToolTip(Form2.BoxEspVert, _
            "Changer la distance verticale entre le cadre et le dessin")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxTitre, "Imprimer le titre au-dessus du dessin")
        Form2.ToolTip2.SetToolTip(Form2.GroupBoxTitreHoriz, _
            "Changer la position horizontale du titre depuis le bord gauche")
        Form2.ToolTip2.SetToolTip(Form2.BoxTitreHoriz, _
            "Changer la position horizontale du titre depuis le bord gauche")
        Form2.ToolTip2.SetToolTip(Form2.GroupBoxTitreVert, _
            "Changer la position verticale du titre depuis le bord supérieur")
        Form2.ToolTip2.SetToolTip(Form2.BoxTitreVert, _
            "Changer la position verticale du titre depuis le bord supérieur")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxCercleinf, _
            "Dessiner le cercle inférieur en entier")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxCentre, "Marquer par un point le centre du dessin")
        ' The vbCrLf pairs split this long tooltip into separate paragraphs.
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxSauvegardePrefs, _
            "Sauvegarder, en quittant cette fenêtre, les valeurs des préférences " & _
            "(qui deviendront les valeurs par défaut au prochain lancement)" & vbCrLf & vbCrLf & _
            "Si cette option est décochée, une sauvegarde des préférences sera faite immédiatement avec " & _
            "les valeurs actuelles" & vbCrLf & _
            "et ne sera plus faite ensuite en quittant la fenêtre." & vbCrLf & vbCrLf & _
            "Il convient donc de régler les préférences comme on les veut au lancement avant de décocher " & _
            "cette option !" & vbCrLf & vbCrLf & _
            "ASTUCE : pour sauver (une seule fois) les préférences telles qu'elles sont Cocher, puis " & _
            "décocher cette option.")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxSens, _
            "Ecrire le texte des parts dans le sens des aiguilles (version droitier)")
        Form2.ToolTip2.SetToolTip(Form2.CheckBox360, _
            "Dessiner les parts dans un disque complet (360° au lieu de 180°)")
        Form2.ToolTip2.SetToolTip(Form2.CheckBoxConfirmation, _
            "Faire apparaître une fenêtre précisant que le chargement ou la sauvegarde " & _
            "sont réussis et le nom du ou des fichiers")
        Form2.ToolTip2.SetToolTip(Form2.ButtonVersion, _
            "Avoir l'historique du programme et les bugs connus")
    End Sub

#End Region

#Region "Fonctions utilisées dans d'autres modules"

    ''' <summary>
    ''' Measures the ink bounds of s with the same font family, style 1 (bold), em size and
    ''' StringFormat that DrawRotatedString uses, laid out at an arbitrary point. Only Width and
    ''' Height are meaningful to callers, because X and Y include the (50, 50) origin.
    ''' DessinTextes180 relies on them to place text along a radius.
    ''' </summary>
    Public Function GetStringWidth(ByVal s As String, ByVal hauteur As Integer) As RectangleF
        'Renvoie la taille (dimensions) de la chaine de caractère s pour la hauteur donnée en mm
        Dim mygs As New StringFormat(0)
        Dim path As New GraphicsPath()
        'Quelconque (utilisée pour mesurer largeur et hauteur)
        Dim positn As New PointF(50, 50)
        Dim myRect As RectangleF
        path.AddString(s, Me.Font.FontFamily, 1, hauteur, positn, mygs)
        ' GetBounds returns the box of the glyph outlines, so blank space with no outline, such as
        ' leading or trailing spaces, adds no width.
        myRect = path.GetBounds
        path.Dispose()
        mygs.Dispose()
        Return myRect
    End Function

    ''' <summary>
    ''' Builds s as a filled outline with its layout origin at (x1, y1), rotates the whole path by
    ''' ang radians about (a, b), then fills it with brush. Because the path is built before it is
    ''' rotated, the pivot need not lie on the text; DessinTextes180 puts the pivot on the sector
    ''' radius and the origin slightly off it. The caller keeps ownership of brush and disposes of
    ''' it.
    ''' </summary>
    Public Sub DrawRotatedString(ByVal g As Graphics, ByVal s As String, ByVal hauteur As Integer, _
                    ByVal brush As Brush, ByVal x1 As Double, ByVal y1 As Double, _
                    ByVal a As Double, ByVal b As Double, ByVal ang As Double)
        'Dessine le texte s de couleur brush.color avec le haut de la lettre 'h' exactement
        'Aux coordonnées (x1,y1), puis rotation autour du point (a,b)
        'Les coordonnées sont en mm
        Dim positn As PointF
        Dim location As PointF
        Dim myPath As GraphicsPath
        Dim myMatrix As Matrix
        Dim myStringFormat As StringFormat
        positn = New PointF(x1, y1)
        location = New PointF(a, b)
        myStringFormat = New StringFormat(0)
        myPath = New GraphicsPath()
        myMatrix = New Matrix()
        ' This setting stays on g after the call and also applies to everything drawn later with
        ' the same Graphics.
        g.SmoothingMode = SmoothingMode.HighQuality
        myPath.AddString(s, Me.Font.FontFamily, 1, hauteur, positn, myStringFormat)
        ' RotateAt takes degrees and turns clockwise on a y-down surface for positive values; ang
        ' is converted from radians, so -π/2 becomes -90, a quarter turn counterclockwise on
        ' screen.
        myMatrix.RotateAt(ang * 180 / Math.PI, location)
        myPath.Transform(myMatrix)
        g.FillPath(brush, myPath)
        myPath.Dispose()
        myMatrix.Dispose()
        myStringFormat.Dispose()
    End Sub

    'Recherche de la part pointée par le curseur
    Private Function PointeurDansPart(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim u As Single
        Dim r, j As Integer
        ' Returns the 1-based sector position under (x, y), or 0 outside the ring. In both modes u
        ' becomes the polar angle measured counterclockwise from the rightward horizontal, and the
        ' first j with u below j sector widths is returned. In the half disc this position equals
        ' the portion index only when CheckBoxSens is unchecked, since the drawing passes then put
        ' portion m at position m.
        If Form2.CheckBox360.Checked Then
            ' Squared distance to the centre, compared with squared radii so no square root is
            ' needed; the strict comparisons leave points exactly on either circle outside.
            r = (x - Centre_Dessin360.X) * (x - Centre_Dessin360.X) + (y - Centre_Dessin360.Y) * _
                    (y - Centre_Dessin360.Y)
            If r < rSUP360 * rSUP360 And r > rINF360 * rINF360 Then
                'On pointe sur un disque complet
                If y < Centre_Dessin360.Y Then
                    'On part du bas : u est l'angle par rapport à la verticale (ou l'horizontale ds le 4/4)
                    u = Math.Atan((Centre_Dessin360.Y - y) / (x - Centre_Dessin360.X))
                    ' The division is done in Double, so a point straight above the centre gives
                    ' an infinite ratio and Atan returns π/2 instead of failing. Atan gives
                    ' results in (-π/2, π/2); adding π to a negative one maps the upper-left
                    ' quarter to (π/2, π), so u covers (0, π) above the centre.
                    u = CSng(IIf(u < 0, u + Math.PI, u))
                    ' Setting j to n_choix makes Next end the loop after the first match; when no
                    ' j matches, the function keeps its default result 0.
                    For j = 1 To n_choix
                        If u < j * angle360 Then
                            PointeurDansPart = j
                            j = n_choix
                        End If
                    Next j
                Else
                    'On part du haut
                    u = Math.Atan((Centre_Dessin360.Y - y) / (x - Centre_Dessin360.X))
                    ' Below or on the centre line, Atan is negative to the right of the centre and
                    ' positive to the left; adding 2π or π maps these to (3π/2, 2π) and (π, 3π/2),
                    ' so u keeps counting counterclockwise. Example: a point below and to the left
                    ' with ratio 1 gives π/4 + π = 5π/4.
                    Select Case u
                        Case Is > 0
                            u = CSng(u + Math.PI)
                        Case Is < 0
                            u = CSng(u + 2 * Math.PI)
                    End Select
                    For j = 1 To n_choix
                        If u < j * angle360 Then
                            PointeurDansPart = j
                            j = n_choix
                        End If
                    Next j
                End If
            Else
                PointeurDansPart = 0
            End If
        Else
            'On est dans un disque 180°
            r = (x - Centre_Dessin180.X) * (x - Centre_Dessin180.X) + (y - Centre_Dessin180.Y) * _
                    (y - Centre_Dessin180.Y)
            ' Only points above Ligne_Horiz count, so the lower half of the inner circle, when
            ' drawn, is never a hit.
            If r < rSUP180 * rSUP180 And r > rINF180 * rINF180 And y < Ligne_Horiz Then
                'On pointe sur un disque 180°
                u = Math.Atan((Centre_Dessin180.Y - y) / (x - Centre_Dessin180.X))
                ' Same mapping as the full disc's upper half, giving u in (0, π). Example: with
                ' angle180 = 0.5 and u = 1.2, j = 1 and 2 fail and 3 is returned because 1.2 <
                ' 1.5.
                u = CSng(IIf(u < 0, u + Math.PI, u))
                For j = 1 To n_choix
                    If u < j * angle180 Then
                        PointeurDansPart = j
                        j = n_choix
                    End If
                Next j
            Else
                PointeurDansPart = 0
            End If
        End If
    End Function

    'Enfin le dessin du 180°
    Private Sub Dessin180(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        'k = coefficient de taille
        Dim XX, YY As Integer
        ' XX and YY shift every coordinate by the printer's default left and top margins when
        ' printing, and by nothing otherwise; each drawing pass recomputes them the same way.
        XX = IIf(Impression, pd.DefaultPageSettings.Margins.Left, 0)
        YY = IIf(Impression, pd.DefaultPageSettings.Margins.Top, 0)
        'Le Titre en premier !!
        If Form2.CheckBoxTitre.Checked Then
            Dim brush As New SolidBrush(Couleur_Titre)
            ' The title is drawn first at angle 0, so the pivot (XX + 20k, YY + 20k) has no
            ' effect. CInt rounds the scaled size: k = 0.5 and Taille_Titre = 15 give 7.5, which
            ' rounds to 8.
            DrawRotatedString(g, Titre_Imprime, CInt(k * Taille_Titre), brush, XX + k * TitreX, _
                YY + k * TitreY, XX + k * 20, YY + k * 20, 0)
            brush.Dispose()
        End If
        ' BoxRINF holds the inner radius as a percentage of rSUP180, so 25 with rSUP180 = 80 gives
        ' rINF180 = 20. An empty box gives 0, which turns each part into a full pie slice with no
        ' inner arc; text that CSng cannot convert raises an exception. The result is kept in the
        ' field so PointeurDansPart tests the ring last drawn.
        If BoxRINF.Text.Trim <> "" Then
            rINF180 = CSng(BoxRINF.Text) * rSUP180 / 100
        Else
            rINF180 = 0
        End If
        ' Top-left corners of the squares bounding the outer and inner circles, as AddArc and
        ' DrawArc need; every later pass reads them, so they must be set first. These circles are
        ' centred on (Centre_Dessin180.X, Ligne_Horiz), while the radial edges start from
        ' Centre_Dessin180, so the outlines only meet when Ligne_Horiz equals Centre_Dessin180.Y.
        CoinArcSup.X = CInt(Centre_Dessin180.X - rSUP180)
        CoinArcSup.Y = CInt(Ligne_Horiz - rSUP180)
        'Coins du rectangle dans lequel on inscrit l'arc inférieur
        CoinArcInf.X = CInt(Centre_Dessin180.X - rINF180)
        CoinArcInf.Y = CInt(Ligne_Horiz - rINF180)
        'Dessine les parts semi-circulaires 180°
        DessinParts180(g, k, Impression)
        'Dessine les cercles, la ligne de partage et les lignes
        'qui délimitent les choix, le centre et le cadre éventuel
        DessinLignes180(g, k, Impression)
        'Ecrit les chaînes de caractères dans chaque part
        DessinTextes180(g, k, Impression)
        'Dessine enfin les vignettes !!
        DessinVignettes(g, k, Impression)
    End Sub

    ''' <summary>
    ''' Fills each sector as one closed loop: an edge out at (P - 1)·angle180, the outer arc, an
    ''' edge back in at P·angle180, then the inner arc back. The colour comes from Portions(j) while
    ''' the geometry uses position P, so with CheckBoxSens checked portion j lands at position
    ''' n_choix + 1 - j, the same mapping DessinTextes180 uses for text.
    ''' </summary>
    Private Sub DessinParts180(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        Dim j, P As Integer
        Dim a As Single
        Dim gp As New GraphicsPath
        ' a is the sector width in degrees for AddArc, while the edges use angle180 with Math.Cos
        ' and Math.Sin, which take radians; with n_choix = 4, a = 45.
        a = CSng(180 / n_choix)
        Dim XX As Integer
        Dim YY As Integer
        XX = IIf(Impression, pd.DefaultPageSettings.Margins.Left, 0)
        YY = IIf(Impression, pd.DefaultPageSettings.Margins.Top, 0)
        For j = 1 To n_choix
            ' Reset clears the previous sector, so one path serves every iteration and is disposed
            ' once after the loop.
            gp.Reset()
            ' With n_choix = 4 and CheckBoxSens checked, j = 1 gives P = 4, the leftmost sector
            ' ending at 180°; unchecked, j = 1 is the rightmost sector starting at 0°.
            P = CInt(IIf(Form2.CheckBoxSens.Checked, n_choix + 1 - j, j))
            gp.AddLine(CSng(XX + k * (Centre_Dessin180.X + rINF180 * Math.Cos((P - 1) * angle180))), _
                CSng(YY + k * (Centre_Dessin180.Y - rINF180 * Math.Sin((P - 1) * angle180))), CSng(XX + _
                k * (Centre_Dessin180.X + rSUP180 * Math.Cos((P - 1) * angle180))), CSng(YY + k * _
                (Centre_Dessin180.Y - rSUP180 * Math.Sin((P - 1) * angle180))))
            'Ajoute l'arc supérieur
            gp.AddArc(XX + k * CoinArcSup.X, YY + k * CoinArcSup.Y, k * 2 * rSUP180, k * 2 * _
                rSUP180, (0 - (P - 1)) * a, -a)
            ' This edge starts where the outer arc ends: GDI+ arc angles grow clockwise on a
            ' y-down surface, so negating both start and sweep runs the arc counterclockwise on
            ' screen from (P - 1)·a to P·a.
            gp.AddLine(CSng(XX + k * (Centre_Dessin180.X + rSUP180 * Math.Cos(P * angle180))), CSng(YY + k * _
                (Centre_Dessin180.Y - rSUP180 * Math.Sin(P * angle180))), CSng(XX + k * (Centre_Dessin180.X _
                + rINF180 * Math.Cos(P * angle180))), CSng(YY + k * (Centre_Dessin180.Y - rINF180 * _
                Math.Sin(P * angle180))))
            'Ajoute l'arc inf. s'il existe
            If rINF180 <> 0 Then
                ' The inner arc runs back from P·a to (P - 1)·a with a positive sweep, keeping the
                ' path one continuous loop; with rINF180 = 0 both edges meet at the centre and the
                ' figure is a pie slice.
                gp.AddArc(XX + k * CoinArcInf.X, YY + k * CoinArcInf.Y, k * 2 * rINF180, k * 2 * _
                    rINF180, (0 - P) * a, a)
            End If
            gp.CloseFigure()
            Dim hbrush As New SolidBrush(Portions(j).Fond)
            g.FillPath(hbrush, gp)
            hbrush.Dispose()
        Next j
        gp.Dispose()
    End Sub

    ''' <summary>
    ''' Outlines the drawing over the filled sectors: the upper half of each circle, an optional
    ''' lower half of the inner circle, an optional centre mark, the base line, the inner sector
    ''' boundaries and an optional frame. The thinner or thicker pen is chosen from k, with MyPen1
    ''' below 0.8.
    ''' </summary>
    Private Sub DessinLignes180(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        Dim Pen1 As Pen
        Dim P As Integer
        Dim XX As Integer
        Dim YY As Integer
        XX = IIf(Impression, pd.DefaultPageSettings.Margins.Left, 0)
        YY = IIf(Impression, pd.DefaultPageSettings.Margins.Top, 0)
        If k < 0.8 Then
            Pen1 = MyPen1
        Else
            Pen1 = MyPen2
        End If
        'CoinArcSup.X et .Y = coins du départ de l'arc supérieur partant de la ligne horiz.,
        'et situés à 45° avec la verticale
        g.DrawArc(Pen1, XX + k * CoinArcSup.X, YY + k * CoinArcSup.Y, k * 2 * rSUP180, k * 2 * _
            rSUP180, 0, -180)
        ' As for the outer arc above, start 0 and sweep -180 trace the upper half; skipped when
        ' there is no inner radius.
        If rINF180 <> 0 Then
            g.DrawArc(Pen1, XX + k * CoinArcInf.X, YY + k * CoinArcInf.Y, k * 2 * rINF180, k * 2 * _
                rINF180, 0, -180)
        End If
        ' Sweep +180 adds the lower half below Ligne_Horiz, completing the inner circle;
        ' PointeurDansPart still ignores points there.
        If Form2.CheckBoxCercleinf.Checked And rINF180 <> 0 Then
            g.DrawArc(Pen1, XX + k * CoinArcInf.X, YY + k * CoinArcInf.Y, k * 2 * rINF180, k * 2 * _
                rINF180, 0, 180)
        End If
        If Form2.CheckBoxCentre.Checked Then
            ' The centre mark has a fixed 1 × 1 size not scaled by k, and its top-left corner, not
            ' its middle, sits on the centre point.
            g.DrawEllipse(Pen1, XX + k * Centre_Dessin180.X, YY + k * Centre_Dessin180.Y, 1, 1)
        End If
        'Ligne horizontale
        g.DrawLine(Pen1, XX + k * CoinArcSup.X, YY + k * Ligne_Horiz, XX + k * CoinArcInf.X, YY + k * _
            Ligne_Horiz)
        ' The base is two segments, outer-left to inner-left and inner-right to outer-right, so it
        ' covers only the ring and leaves the inner disc open; with rINF180 = 0 both reach the
        ' centre and form one line.
        g.DrawLine(Pen1, XX + k * (CoinArcSup.X + 2 * rSUP180), YY + k * Ligne_Horiz, XX + k * _
            (CoinArcInf.X + 2 * rINF180), YY + k * Ligne_Horiz)
        'Lignes de délimitation
        For P = 1 To n_choix - 1
            ' Only the n_choix - 1 inner boundaries are drawn, since the boundaries at 0 and 180°
            ' lie on the base line.
            g.DrawLine(Pen1, CSng(XX + k * (Centre_Dessin180.X + rSUP180 * Math.Cos(P * angle180))), CSng(YY + k _
                * (Centre_Dessin180.Y - rSUP180 * Math.Sin(P * angle180))), CSng(XX + k * _
                (Centre_Dessin180.X + rINF180 * Math.Cos(P * angle180))), CSng(YY + k * _
                (Centre_Dessin180.Y - rINF180 * Math.Sin(P * angle180))))
        Next P
        If Form2.CheckBoxCadre.Checked Then
            ' CadreX pads both sides of the outer circle and CadreY pads the span from TitreY to
            ' Ligne_Horiz. Example: TitreY = 10, CadreY = 5, Ligne_Horiz = 100 give a top at 5 and
            ' a height of 100, so the bottom is at 105. The top follows TitreY even when the title
            ' is not printed.
            g.DrawRectangle(Pen1, XX + k * (Centre_Dessin180.X - rSUP180 - CadreX), YY + k * _
                (TitreY - CadreY), k * (2 * rSUP180 + 2 * CadreX), k * (Ligne_Horiz + 2 * _
                CadreY - TitreY))
        End If
    End Sub

    ''' <summary>
    ''' Writes one or two lines of text along radii in each non-empty sector. For each line it picks
    ''' a radial angle, decides whether the text reads outward or must turn by π to stay upright,
    ''' and derives from Centrage and Marge how far from the centre the text starts. It then passes
    ''' the pivot and angle to DrawRotatedString. The font size is rounded with CInt, so scaled text
    ''' can differ slightly from k times the measured width.
    ''' </summary>
    Private Sub DessinTextes180(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        Dim P, j As Integer
        Dim alpha, beta, gamma, delta, x0, y0 As Double
        Dim position As Single
        Dim rc As RectangleF
        Dim brush As SolidBrush = Nothing
        Dim XX As Integer
        Dim YY As Integer
        XX = IIf(Impression, pd.DefaultPageSettings.Margins.Left, 0)
        YY = IIf(Impression, pd.DefaultPageSettings.Margins.Top, 0)
        For j = 1 To n_choix
            ' Portion P's text is written at position j, the same portion-to-position mapping
            ' DessinParts180 uses for the fill colours.
            P = CInt(IIf(Form2.CheckBoxSens.Checked, n_choix + 1 - j, j))
            If Portions(P).Choix1 <> "" Then
                'Dessine le premier choix
                'alpha = angle d'inclinaison du centre du texte au centre de la part
                alpha = j * angle180 - angle180 / 2
                'delta = angle d'inclinaison du texte dans la part
                delta = angle180 * Portions(P).CoeffAngleSéparation
                ' alpha is the middle of position j, (j - 1/2)·angle180; two lines sit delta/2
                ' above and below it, so a CoeffAngleSéparation of 0.5 puts each a quarter sector
                ' from the middle. With LigneUnique, gamma is left unset because the second line
                ' is never drawn.
                If Not (Portions(P).LigneUnique) Then
                    beta = alpha + delta / 2
                    gamma = alpha - delta / 2
                Else
                    beta = alpha
                End If
                'Largeur de la chaîne de caractères rc.width (un point plus une ligne plus un point)
                rc = GetStringWidth(Portions(P).Choix1, Taille_Lettres)
                ' True only for the middle sector when n_choix is odd: with n_choix = 5, j = 3
                ' gives alpha = 2.5·angle180, strictly between 2 and 3 sector widths. For that
                ' sector CheckBoxpart90 picks the reading direction instead of the angle test
                ' below.
                If n_choix Mod 2 = 1 And (n_choix - 1) / 2 * angle180 < alpha And alpha < _
                        (n_choix + 1) / 2 * angle180 Then
                    'On est dans le cas du choix central isolément
                    If Form2.CheckBoxpart90.Checked Then
                        'on écrit le texte sur une seule ligne vers le haut
                        Select Case Portions(P).Centrage
                            ' Reading outward, the text runs from position to position + width.
                            ' MOY centres it in the ring (rINF 20, rSUP 80 and width 30 give 35 to
                            ' 65), MAX ends it Marge short of the outer circle and MIN starts it
                            ' Marge past the inner one; any other Centrage value keeps the
                            ' previous position.
                            Case "MOY"
                                position = (rINF180 + rSUP180 - rc.Width) / 2
                            Case "MAX"
                                position = rSUP180 - Portions(P).Marge - rc.Width
                            Case "MIN"
                                position = rINF180 + Portions(P).Marge
                        End Select
                        x0 = Centre_Dessin180.X + position * Math.Cos(beta)
                        y0 = Centre_Dessin180.Y - position * Math.Sin(beta)
                    Else
                        'on écrit le texte sur une seule ligne vers le bas
                        Select Case Portions(P).Centrage
                            ' Reading inward, the text is turned by π and runs from position
                            ' toward the centre, ending at position - width, which is why width is
                            ' added here. MOY with 20, 80 and 30 starts at 65 and ends at 35, the
                            ' same span as outward.
                            Case "MOY"
                                position = (rINF180 + rSUP180 + rc.Width) / 2
                            Case "MAX"
                                position = rSUP180 - Portions(P).Marge
                            Case "MIN"
                                position = rINF180 + Portions(P).Marge + rc.Width
                        End Select
                        x0 = Centre_Dessin180.X + position * Math.Cos(beta)
                        y0 = Centre_Dessin180.Y - position * Math.Sin(beta)
                        ' Subtracting π turns the baseline toward the centre, so text in this
                        ' orientation is not drawn upside down.
                        beta = beta - Math.PI
                    End If
                Else
                    'Horizontal vers la gauche
                    Select Case beta
                        ' Outside the middle sector, angles up to and including π/2 read outward
                        ' and larger ones read inward, with the same placement rules as above.
                        Case Is <= Math.PI / 2
                            'le texte est tourné vers la gauche
                            Select Case Portions(P).Centrage
                                Case "MOY"
                                    position = (rINF180 + rSUP180 - rc.Width) / 2
                                Case "MAX"
                                    position = rSUP180 - Portions(P).Marge - rc.Width
                                Case "MIN"
                                    position = rINF180 + Portions(P).Marge
                            End Select
                            x0 = Centre_Dessin180.X + position * Math.Cos(beta)
                            y0 = Centre_Dessin180.Y - position * Math.Sin(beta)
                        Case Else
                            'le texte est tourné vers la droite
                            Select Case Portions(P).Centrage
                                Case "MOY"
                                    position = (rINF180 + rSUP180 + rc.Width) / 2
                                Case "MAX"
                                    position = rSUP180 - Portions(P).Marge
                                Case "MIN"
                                    position = rINF180 + Portions(P).Marge + rc.Width
                            End Select
                            x0 = Centre_Dessin180.X + position * Math.Cos(beta)
                            y0 = Centre_Dessin180.Y - position * Math.Sin(beta)
                            beta = beta - Math.PI
                    End Select
                End If
                Dim c, d As Double
                ' The path origin (c, d) is offset from the anchor by amounts proportional to
                ' Taille_Lettres and by half the measured height, while the rotation pivot stays
                ' at (x0, y0) on the radius.
                c = x0 - 0.2035 * Taille_Lettres
                d = y0 - Taille_Lettres * 0.2 - rc.Height / 2
                brush = New SolidBrush(Portions(P).Couleur)
                ' Coordinates are scaled by k and shifted by the margins only here; the angle is
                ' negated because DrawRotatedString turns clockwise on screen while beta counts
                ' counterclockwise.
                DrawRotatedString(g, Portions(P).Choix1, CInt(k * Taille_Lettres), brush, XX + k _
                    * c, YY + k * d, XX + k * x0, YY + k * y0, -beta)
                brush.Dispose()
                ' The second line uses gamma with the same rules and is skipped for LigneUnique
                ' parts or an empty Choix2, even when the first line was drawn.
                If Not (Portions(P).LigneUnique) And Portions(P).Choix2 <> "" Then
                    'Part avec 2 choix : on en est à dessiner le deuxième
                    rc = GetStringWidth(Portions(P).Choix2, Taille_Lettres)
                    If n_choix Mod 2 = 1 And (n_choix - 1) / 2 * angle180 < alpha And alpha < _
                            (n_choix + 1) / 2 * angle180 Then
                        If Form2.CheckBoxpart90.Checked Then
                            Select Case Portions(P).Centrage
                                Case "MOY"
                                    position = (rINF180 + rSUP180 - rc.Width) / 2
                                Case "MAX"
                                    position = rSUP180 - Portions(P).Marge - rc.Width
                                Case "MIN"
                                    position = rINF180 + Portions(P).Marge
                            End Select
                            x0 = Centre_Dessin180.X + position * Math.Cos(gamma)
                            y0 = Centre_Dessin180.Y - position * Math.Sin(gamma)
                        Else
                            Select Case Portions(P).Centrage
                                Case "MOY"
                                    position = (rINF180 + rSUP180 + rc.Width) / 2
                                Case "MAX"
                                    position = rSUP180 - Portions(P).Marge
                                Case "MIN"
                                    position = rINF180 + Portions(P).Marge + rc.Width
                            End Select
                            x0 = Centre_Dessin180.X + position * Math.Cos(gamma)
                            y0 = Centre_Dessin180.Y - position * Math.Sin(gamma)
                            gamma = gamma - Math.PI
                        End If
                    Else
                        ' Same side test as for the first line, now on gamma, so the two lines of
                        ' one sector read in different directions when π/2 falls between gamma and
                        ' beta.
                        Select Case gamma
                            Case Is <= Math.PI / 2
                                Select Case Portions(P).Centrage
                                    Case "MOY"
                                        position = (rINF180 + rSUP180 - rc.Width) / 2
                                    Case "MAX"
                                        position = rSUP180 - Portions(P).Marge - rc.Width
                                    Case "MIN"
                                        position = rINF180 + Portions(P).Marge
                                End Select
                                x0 = Centre_Dessin180.X + position * Math.Cos(gamma)
                                y0 = Centre_Dessin180.Y - position * Math.Sin(gamma)
                            Case Else
                                Select Case Portions(P).Centrage
                                    Case "MOY"
                                        position = (rINF180 + rSUP180 + rc.Width) / 2
                                    Case "MAX"
                                        position = rSUP180 - Portions(P).Marge
                                    Case "MIN"
                                        position = rINF180 + Portions(P).Marge + rc.Width
                                End Select
                                x0 = Centre_Dessin180.X + position * Math.Cos(gamma)
                                y0 = Centre_Dessin180.Y - position * Math.Sin(gamma)
                                gamma = gamma - Math.PI
                        End Select
                    End If
                    c = x0 - 0.2035 * Taille_Lettres
                    d = y0 - Taille_Lettres * 0.2 - rc.Height / 2
                    ' A new brush is made for each line and disposed right after drawing.
                    brush = New SolidBrush(Portions(P).Couleur)
                    DrawRotatedString(g, Portions(P).Choix2, CInt(k * Taille_Lettres), brush, XX + _
                        k * c, YY + k * d, XX + k * x0, YY + k * y0, -gamma)
                    brush.Dispose()
                End If
            End If 'part vide ?
        Next j
    End Sub

    ''' <summary>
    ''' Draws the pictures last, over the text. Pictures 1 to n_choix are drawn when present and
    ''' Visible; those from n_choix + 1 to Max_Choix also need Ancrage. At k = 1 the prepared small
    ''' image is drawn unchanged at Pos. At any other scale SimilitudeImageIMP builds a new image
    ''' from ImageGrosse with scale k·Coeff and AngleRot, which is drawn at k·Pos and then disposed.
    ''' </summary>
    Private Sub DessinVignettes(ByVal g As Graphics, ByVal k As Single, ByVal Impression As Boolean)
        Dim j As Integer
        Dim XX As Integer
        Dim YY As Integer
        XX = IIf(Impression, pd.DefaultPageSettings.Margins.Left, 0)
        YY = IIf(Impression, pd.DefaultPageSettings.Margins.Top, 0)
        ' This mode stays set on g for anything drawn later with it.
        g.InterpolationMode = InterpolationMode.HighQualityBilinear
        Dim img As Image
        For j = 1 To n_choix
            If Vignettes(j).ImagePetite IsNot Nothing And Vignettes(j).Visible Then
                If k = 1 Then
                    g.DrawImage(Vignettes(j).ImagePetite, XX + Vignettes(j).Pos.X, YY + _
                        Vignettes(j).Pos.Y, Vignettes(j).ImagePetite.Width, _
                        Vignettes(j).ImagePetite.Height)
                Else
                    ' The scale passed is k·Coeff, so k = 0.5 and Coeff = 0.4 give 0.2; the
                    ' result's own size is then used because the scaling is already in img.
                    img = SimilitudeImageIMP(Vignettes(j).ImageGrosse, k * _
                        Vignettes(j).Coeff, Vignettes(j).AngleRot, False)
                    g.DrawImage(img, XX + k * Vignettes(j).Pos.X, YY + k * Vignettes(j).Pos.Y, _
                        img.Width, img.Height)
                    img.Dispose()
                End If
            End If
        Next j
        'Autres vignettes
        For j = n_choix + 1 To Max_Choix
            ' Pictures numbered above the current part count are drawn only when also anchored
            ' through Ancrage.
            If Vignettes(j).ImagePetite IsNot Nothing And Vignettes(j).Visible And _
                    Vignettes(j).Ancrage Then
                If k = 1 Then
                    g.DrawImage(Vignettes(j).ImagePetite, XX + Vignettes(j).Pos.X, YY + _
                        Vignettes(j).Pos.Y, Vignettes(j).ImagePetite.Width, _
                        Vignettes(j).ImagePetite.Height)
                Else
                    img = SimilitudeImageIMP(Vignettes(j).ImageGrosse, k * _
                        Vignettes(j).Coeff, Vignettes(j).AngleRot, False)
                    g.DrawImage(img, XX + k * Vignettes(j).Pos.X, YY + k * Vignettes(j).Pos.Y, _
                            img.Width, img.Height)
                    img.Dispose()
                End If
            End If
        Next j
    End Sub

#End Region


End Class
