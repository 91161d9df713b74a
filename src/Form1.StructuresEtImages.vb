Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Thumb is a value type, so a copy shares the same Image references. Disposing an image
    ''' through one copy affects the other.
    ''' </summary>
    Public Structure Thumb
        Dim Pos As Point
        '   Coordonnées du point d'ancrage de l'image par rapport au centre de la Part

        Dim ImageGrosse As Image  ' L'image gardée en mémoire avec les caractéristiques d'origine
        Dim ImagePetite As Image ' L'image résultante après réduction
        Dim Coeff As Single
        '   Coefficient de réduction de l'image par rapport au fichier d'origine
        Dim AngleRot As Double
        Dim ImageName As String
        Dim Visible As Boolean
        Dim Axial As Boolean
        '   Indique que l'image est affichée le long de l'axe de la Part

        Dim Ancrage As Boolean
        '   Si vrai alors l'image est ancrée sur son point d'ancrage
        '   Si faux alors elle est libre de sa position

        Public Sub New(ByVal xpos As Integer, ByVal ypos As Integer, ByVal ImageGrosse As Image, ByVal ImagePetite As Image, ByVal coeff As Single, ByVal anglerot As Double, ByVal imagename As String, ByVal visible As Boolean, ByVal axial As Boolean, ByVal ancrage As Boolean)
            Me.Pos = New Point(xpos, ypos)
            Me.ImageGrosse = ImageGrosse
            Me.ImagePetite = ImagePetite
            Me.Coeff = coeff
            Me.AngleRot = anglerot
            Me.ImageName = imagename
            Me.Visible = visible
            Me.Axial = axial
            Me.Ancrage = ancrage
        End Sub

    End Structure

    Public Structure Part
        Dim Choix1 As String
        Dim Choix2 As String
        Dim Couleur As Color
        Dim Fond As Color
        Dim Centrage As String
        Dim Marge As Integer
        Dim LigneUnique As Boolean
        Dim CoeffAngleSéparation As Single
        Public Sub New(ByVal c1 As String, ByVal c2 As String, ByVal couleur As Color, ByVal fond As Color, ByVal centrage As String, ByVal marge As Integer, ByVal ligneunique As Boolean, ByVal coeff As Single)
            Me.Choix1 = c1
            Me.Choix2 = c2
            Me.Couleur = couleur
            Me.Fond = fond
            Me.Centrage = centrage
            Me.Marge = marge
            Me.LigneUnique = ligneunique
            Me.CoeffAngleSéparation = coeff
        End Sub
    End Structure

    Public Structure CouleurPerso
        Dim B As Integer
        Dim R As Integer
        Dim G As Integer
        Dim Num As Integer
        ''' <summary>
        ''' Parameters map in B, R, G order, not R, G, B.
        ''' </summary>
        Public Sub New(ByVal b As Integer, ByVal r As Integer, ByVal g As Integer, ByVal num As Integer)
            Me.B = b
            Me.R = r
            Me.G = g
            Me.Num = num
        End Sub
    End Structure

    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    ' ================= IMAGES ==========================================================================================

    Public Sub RecalculeVignettes()
        Dim n As Integer
        ' Vignettes is used from index 1 to n_choix. Index 0 is never visited here.
        For n = 1 To n_choix
            ' Anchored thumbnails and slots without a picture are left untouched.
            If (Not (Vignettes(n).ImageGrosse Is Nothing)) And (Not (Vignettes(n).Ancrage)) Then
                ImageSurBissectrice(n, Vignettes(n).ImageGrosse.Width, Vignettes(n).ImageGrosse.Height) ' élément sélectionne par defaut lors d'une modif
                If (Not (Vignettes(n).ImagePetite Is Nothing)) And (Vignettes(n).Axial = True) Then
                    ' The angle is rounded to 0.1 degree, the same rounding used by the Axial test
                    ' in CalculeImageVignette, so a recomputed axial image still compares equal.
                    Dim ang As Single = Math.Round(90 - 180 * CalculeBissectrice(n) / Math.PI, 1)
                    Vignettes(n).AngleRot = ang
                    ActualiseImagePetite(n)
                End If
            End If
        Next n
    End Sub

    Private Function SimilitudeImage(ByVal IM As Image, ByVal reduc As Single, ByVal ang As Double, ByVal dispose As Boolean) As Image
        ' Cette fonction permet de réaliser la rotation d 'une image dans le but
        ' de l'afficher sur le bissectrice d'un angle de la camembert 
        Dim imagex, imagey, CoteBmp, X0, Y0, NewX0bmp, NewY0bmp, NewX0, NewY0 As Integer
        Dim x0bmp, y0bmp As Single
        Dim angrad As Single
        Dim Im_rot, Im_ret As Bitmap
        Dim Gr_ro, Gr_re As Graphics
        imagex = IM.Width
        imagey = IM.Height
        angrad = ang / 180 * Math.PI
        ' The square side is the picture's diagonal plus one, so the picture fits at any angle:
        ' 300 x 400 gives 500 + 1 = 501.
        CoteBmp = CInt(Math.Sqrt(imagex * imagex + imagey * imagey)) + 1 'Côté du bitmap de sortie
        ' This corner centres the unrotated picture in the square. Assigning to an Integer rounds
        ' the half-pixel values.
        X0 = CoteBmp / 2 - imagex / 2 'Coordonnées du point pivot avec ressérer par rapport à la courronne circulaire
        Y0 = CoteBmp / 2 - imagey / 2
        x0bmp = CoteBmp / 2 'Coordonnées du milieu de l'image de sortie
        y0bmp = CoteBmp / 2
        ' The top-left corner X0,Y0 is turned by ang about the centre of the square, then turned
        ' back by -ang. RotateTransform(ang) turns the drawing coordinates, so drawing at the
        ' turned-back point lands the corner where the rotated corner belongs. The picture then
        ' spins about the centre of the square. Each step is rounded to Integer.
        NewX0bmp = x0bmp + (X0 - x0bmp) * Math.Cos(angrad) - (Y0 - y0bmp) * Math.Sin(angrad)
        NewY0bmp = y0bmp + (X0 - x0bmp) * Math.Sin(angrad) + (Y0 - y0bmp) * Math.Cos(angrad)
        NewX0 = NewX0bmp * Math.Cos(angrad) + NewY0bmp * Math.Sin(angrad)
        NewY0 = -NewX0bmp * Math.Sin(angrad) + NewY0bmp * Math.Cos(angrad)
        Im_rot = New Bitmap(CoteBmp, CoteBmp) 'Creation du bitmap de travail de sortie
        Gr_ro = Graphics.FromImage(Im_rot) 'Creation de l'objet graphique destination
        Gr_ro.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
        Gr_ro.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Gr_ro.Clear(Color.Transparent)
        Gr_ro.RotateTransform(ang)
        Gr_ro.DrawImage(IM, NewX0, NewY0, imagex, imagey)
        Gr_ro.Dispose()
        ' This second pass scales the rotated square by reduc. A reduc that makes the side round
        ' to 0 leads New Bitmap to throw ArgumentException.
        Im_ret = New Bitmap(CInt(reduc * CoteBmp), CInt(reduc * CoteBmp))
        Gr_re = Graphics.FromImage(Im_ret)
        Gr_re.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
        Gr_re.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Gr_re.DrawImage(Im_rot, 0, 0, reduc * CoteBmp, reduc * CoteBmp)
        Gr_re.Dispose()
        Im_rot.Dispose()
        ' The source is disposed only on request. Callers that keep ImageGrosse must pass False.
        If dispose = True Then
            IM.Dispose()
        End If
        Return Im_ret
    End Function

    Private Function SimilitudeImageIMP(ByVal IM As Image, ByVal reduc As Single, ByVal ang As Double, ByVal dispose As Boolean) As Image
        ' Cette fonction permet de réaliser la rotation d 'une image dans le but
        ' de l'afficher sur le bissectrice d'un angle de la camembert 
        Dim imagex, imagey, CoteBmp, X0, Y0, NewX0bmp, NewY0bmp, NewX0, NewY0 As Integer
        Dim x0bmp, y0bmp As Single
        Dim angrad As Single
        Dim Im_rot, Im_ret As Bitmap
        Dim Gr_ro, Gr_ro2, Gr_re As Graphics
        Gr_ro2 = Nothing
        imagex = IM.Width
        imagey = IM.Height
        angrad = ang / 180 * Math.PI
        CoteBmp = CInt(Math.Sqrt(imagex * imagex + imagey * imagey)) + 1 'Côté du bitmap de sortie
        X0 = CoteBmp / 2 - imagex / 2 'Coordonnées du point pivot avec ressérer par rapport à la courronne circulaire
        Y0 = CoteBmp / 2 - imagey / 2
        x0bmp = CoteBmp / 2 'Coordonnées du milieu de l'image de sortie
        y0bmp = CoteBmp / 2
        NewX0bmp = x0bmp + (X0 - x0bmp) * Math.Cos(angrad) - (Y0 - y0bmp) * Math.Sin(angrad)
        NewY0bmp = y0bmp + (X0 - x0bmp) * Math.Sin(angrad) + (Y0 - y0bmp) * Math.Cos(angrad)
        NewX0 = NewX0bmp * Math.Cos(angrad) + NewY0bmp * Math.Sin(angrad)
        NewY0 = -NewX0bmp * Math.Sin(angrad) + NewY0bmp * Math.Cos(angrad)
        If pd.PrinterSettings.PrinterName <> "L'imprimante par défaut n'est pas définie." Then ' l'imprimante par défaut existe
            Try : Gr_ro2 = pd.PrinterSettings.CreateMeasurementGraphics(True) : Catch ex As NotImplementedException : End Try ' initialise a l'échelle unitaire réel
        End If
        If Gr_ro2 IsNot Nothing Then
            ' A bitmap built from a Graphics takes that device's resolution. The result thus
            ' carries the printer's DPI, or the screen's when no default printer gives one.
            Im_rot = New Bitmap(CoteBmp, CoteBmp, Gr_ro2)
        Else
            Gr_ro2 = Me.CreateGraphics ' si erreur d'imprimante...
            Im_rot = New Bitmap(CoteBmp, CoteBmp, Gr_ro2)
        End If
        Gr_ro = Graphics.FromImage(Im_rot) 'Creation de l'objet graphique destination
        Gr_ro.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
        Gr_ro.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Gr_ro.Clear(Color.Transparent)
        ' Coordinates are pixels, so the unit of the device leaves the geometry of SimilitudeImage
        ' unchanged.
        Gr_ro.PageUnit = GraphicsUnit.Pixel
        Gr_ro.RotateTransform(ang)
        Gr_ro.DrawImage(IM, NewX0, NewY0, imagex, imagey)
        Gr_ro.Dispose()
        Im_ret = New Bitmap(reduc * CoteBmp, reduc * CoteBmp, Gr_ro2)
        Gr_re = Graphics.FromImage(Im_ret)
        Gr_re.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
        Gr_re.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Gr_re.PageUnit = GraphicsUnit.Pixel
        Gr_re.DrawImage(Im_rot, 0, 0, reduc * CoteBmp, reduc * CoteBmp)
        Gr_re.Dispose()
        Gr_ro2.Dispose()
        Im_rot.Dispose()
        If dispose = True Then
            IM.Dispose()
        End If
        Return Im_ret
    End Function
    Private Function CalculeBissectrice(ByVal n As Integer) As Single
        ' Cette fonction renvoie l'angle exact de la bissectrice d'une part de camembert
        ' Le compte des parts se faisant selon l'angle trigonométrique négatif
        Dim bis As Single
        Dim nn As Integer
        ' With CheckBoxSens the slices are numbered the other way, so slice n takes position
        ' n_choix + 1 - n.
        nn = IIf(Form2.CheckBoxSens.Checked, n_choix + 1 - n, n)
        If Form2.CheckBox360.Checked Then
            ' This is the middle of slice nn, in radians. If angle360 is π/4, slice 3 gives 3π/4 -
            ' π/8 = 5π/8, and that becomes 90 - 112.5 = -22.5 degrees in RecalculeVignettes.
            bis = nn * angle360 - angle360 / 2
        Else
            bis = nn * angle180 - angle180 / 2
        End If
        Return bis
    End Function

    Private Sub ActualiseImagePetite(ByVal n As Integer)
        '   Cette procedure met à jour l'image triturée et adaptee que l'on affiche à l'écran
        '   Elle se fonde principalement sur l'Image GROSSE stockée à l'intérieur de chaque composante Vignettes(n)

        If Not (Vignettes(n).ImagePetite Is Nothing) Then Vignettes(n).ImagePetite.Dispose() : Vignettes(n).ImagePetite = Nothing

        Vignettes(n).ImagePetite = SimilitudeImageIMP(Vignettes(n).ImageGrosse, Vignettes(n).Coeff, Vignettes(n).AngleRot, False)
    End Sub

    Private Function CalculeImageVignette(ByVal n As Integer) As Boolean
        ' Cette fonction complète de façon approximative une part de camembert courante
        ' en déterminant les différents caractéristiques de l'image
        ' Cette fonction traite également le placement de l'angle exact de la bissectrice de la part
        Dim bmp As Image
        Dim ctrl As Boolean = True
        bmp = Nothing

        If My.Computer.FileSystem.FileExists(Vignettes(n).ImageName) = True Then
            ' Image.FromFile keeps the file open until the image is disposed. A file it cannot
            ' decode leaves bmp empty, and the message below is shown.
            Try : bmp = Drawing.Image.FromFile(Vignettes(n).ImageName) : Catch ex As OutOfMemoryException : End Try 'charge l'objet bitmap sur le disque 
            If bmp IsNot Nothing Then ' Au cas ou.....
                Vignettes(n).ImageGrosse = bmp 'on garde toutes les caractéristiques de l'image de départ
                Vignettes(n).ImagePetite = SimilitudeImageIMP(bmp, Vignettes(n).Coeff, Vignettes(n).AngleRot, False)
                Vignettes(n).Visible = True
                ' Axial is set only when the stored angle matches the bisector to 0.1 degree.
                If Math.Round(90 - 180 * CalculeBissectrice(n) / Math.PI, 1) = Math.Round(Vignettes(n).AngleRot, 1) Then
                    Vignettes(n).Axial = True 'au cas ou imposer cette angle calculé....
                Else
                    Vignettes(n).Axial = False
                End If
            Else
                ctrl = False
                MessageBox.Show("Impossible de charger l'image :" & vbNewLine & vbNewLine & Vignettes(n).ImageName)
            End If
        Else
            ctrl = False
            MessageBox.Show("Le fichier " & Vignettes(n).ImageName & " n'existe pas...", "Erreur de chargement :", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' False tells the caller that the file was missing and a message was already shown.
        Return ctrl

    End Function

    Private Function CarteDidentiteVignette(ByVal n As Integer) As String
        '   Cette fonction rapatrie sous forme d'une chaine de caractères toutes
        '   les informations relatives aux différents caractéristiques de l'image
        Dim sortie As String = ""
        Dim Largeur, Hauteur As Integer

        If Not (Vignettes(n).ImageName = "") Then
            ' The displayed size is the original times Coeff: 1200 px at 0.25 gives 300. A
            ' non-empty ImageName requires ImageGrosse to be loaded. Largeur and Hauteur stay 0
            ' otherwise.
            Largeur = Math.Round(Vignettes(n).Coeff * Vignettes(n).ImageGrosse.Width, 0)
            Hauteur = Math.Round(Vignettes(n).Coeff * Vignettes(n).ImageGrosse.Height, 0)
            sortie = sortie & "      IMAGE d'origine : " & vbNewLine
            sortie = sortie & Vignettes(n).ImageName
            sortie = sortie & vbNewLine & "Largeur : " & Vignettes(n).ImageGrosse.Width.ToString
            sortie = sortie & vbNewLine & "Hauteur : " & Vignettes(n).ImageGrosse.Height.ToString
            sortie = sortie & vbNewLine & "Résolution : " & Vignettes(n).ImageGrosse.HorizontalResolution.ToString & " DPI (pixels par pouce)"
        Else
            sortie = "Aucune image associée à cette part..."
        End If

        If Not (Vignettes(n).ImageGrosse Is Nothing) Then
            sortie = sortie & vbNewLine & vbNewLine & "      IMAGE calculée pour l'affichage : " & vbNewLine
            sortie = sortie & "Coefficient : " & Vignettes(n).Coeff * 100 & " % de l'image d'origine"
            sortie = sortie & vbNewLine & "Largeur : " & Largeur
            sortie = sortie & vbNewLine & "Hauteur : " & Hauteur
            ' Whenever ImageGrosse is set, ImagePetite must be set too.
            sortie = sortie & vbNewLine & "Résolution : " & Vignettes(n).ImagePetite.HorizontalResolution.ToString & " DPI (pixels par pouce)"
            sortie = sortie & vbNewLine & "Angle de rotation : " & Vignettes(n).AngleRot.ToString & " ° par rapport à l'horizontale"
            sortie = sortie & vbNewLine & "Position à l'écran : X = " & Vignettes(n).Pos.X.ToString
            sortie = sortie & " et Y = " & Vignettes(n).Pos.Y.ToString
            sortie = sortie & vbNewLine & "Orientée selon l'axe de la part : " & IIf(Vignettes(n).Axial, "OUI", "NON")
            sortie = sortie & vbNewLine & "Ancrage de l'image : " & IIf(Vignettes(n).Ancrage, "OUI", "NON")
        Else
            sortie = sortie & vbNewLine & "Aucune image réduite dans cette part..."
        End If
        Return sortie
    End Function


End Class
