' Helpers for the drawing form: choosing a save file name and image format, refreshing the window
' title, rendering the drawing to a bitmap, saving and restoring the preferences held on Form2,
' formatting free memory, converting colours to and from codes in Tableau_Couleurs, describing a
' part, and placing a vignette on its part's bisector. They share the form's state (PlancheName,
' PicName, modif, WA, the Vignettes and Portions arrays, and the 360/180 drawing geometry). Which
' geometry is used, 360 or 180, is decided each time from Form2.CheckBox360. ChargePref expects
' lines in the same order and "Key:Value" shape that SauvePref writes.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Déclarations pour SystemInfo"

#End Region

    ''' <summary>
    ''' Returns the chosen path, or "" if the dialog is not confirmed, and sets imgF from the
    ''' extension. Each dialog first takes the other's InitialDirectory when it is not empty, so
    ''' image and text saves open in the same folder.
    ''' </summary>
    Private Function ChoixNomSauvegarde(ByVal type As Integer, ByRef imgF As System.Drawing.Imaging.ImageFormat) As String
        ' type = IMAGE ou TEXTE

        Dim nom As String = ""
        Dim RetourSaveD As Windows.Forms.DialogResult
        Dim SaveD As SaveFileDialog = Nothing

        ' Precondition: type must be IMAGE or TEXTE. Any other value leaves SaveD as Nothing when the
        ' file name is set below.
        Select Case type
            Case IMAGE
                SaveD = SaveFileDialogImage
                If SaveFileDialogTexte.InitialDirectory <> "" Then
                    SaveD.InitialDirectory = SaveFileDialogTexte.InitialDirectory
                End If

            Case TEXTE
                SaveD = SaveFileDialogTexte
                If SaveFileDialogImage.InitialDirectory <> "" Then
                    SaveD.InitialDirectory = SaveFileDialogImage.InitialDirectory
                End If
        End Select

        ' The dialog is preset with the drawing's name without extension, e.g. a drawing saved as
        ' Plan.ext offers "Plan"; with no drawing name the field is cleared.
        If PlancheName <> "" Then
            SaveD.FileName = Path.GetFileNameWithoutExtension(PlancheName)
        Else
            SaveD.FileName = ""
        End If

        RetourSaveD = SaveD.ShowDialog

        Select Case RetourSaveD
            Case Windows.Forms.DialogResult.OK

                nom = SaveD.FileName

                ' The extension is upper-cased, so "plan.Jpg" matches ".JPG" and gives Jpeg. Only
                ' these exact three-letter forms are matched; ".jpeg" or ".tiff" reach Case Else
                ' and leave imgF as Nothing while the name is still returned.
                Select Case Path.GetExtension(nom).ToUpper

                    Case ".BMP"
                        imgF = System.Drawing.Imaging.ImageFormat.Bmp
                    Case ".GIF"
                        imgF = System.Drawing.Imaging.ImageFormat.Gif
                    Case ".JPG"
                        imgF = System.Drawing.Imaging.ImageFormat.Jpeg
                    Case ".XIF"
                        imgF = System.Drawing.Imaging.ImageFormat.Exif
                    Case ".EMF"
                        imgF = System.Drawing.Imaging.ImageFormat.Emf
                    Case ".PNG"
                        imgF = System.Drawing.Imaging.ImageFormat.Png
                    Case ".TIF"
                        imgF = System.Drawing.Imaging.ImageFormat.Tiff
                    Case ".ICO"
                        imgF = System.Drawing.Imaging.ImageFormat.Icon
                    Case ".WMF"
                        imgF = System.Drawing.Imaging.ImageFormat.Wmf
                    Case Else
                        imgF = Nothing
                End Select

                ' Repaints the form and pumps pending messages after the dialog closes, before the
                ' caller goes on to write the file.
                Refresh()
                Application.DoEvents()

            ' Cancel and every other result clear both outputs, so callers can test the name for
            ' "" alone.
            Case Windows.Forms.DialogResult.Cancel
                nom = ""
                imgF = Nothing

            Case Else
                nom = ""
                imgF = Nothing

        End Select

        ChoixNomSauvegarde = nom

    End Function

    ''' <summary>
    ''' Rebuilds the window title from the drawing name, the printed title and the saved image name.
    ''' Both branches build the same title and image text; they differ only in the suffix.
    ''' </summary>
    Public Sub ActualiseTitre()
        Dim TS As String = ""

        ' Without a drawing name the title starts with " ??? : ".
        TS = CStr(IIf(PlancheName <> "", Path.GetFileNameWithoutExtension(PlancheName) & " :  ", " ??? : "))

        ' When unmodified, the suffix depends on whether the drawing has a name. E.g. a drawing
        ' named Plan, title "A", no image: "Plan :  Titre = A  (Planche enregistrée)". When
        ' modified, the suffix is always "non enregistrée".
        If modif = False Then
            If Titre_Imprime <> "" Then
                TS &= "Titre = " & Titre_Imprime
                If PicName <> "" Then
                    TS &= ",   "
                End If
            End If
            If PicName <> "" Then
                TS = TS & "Image enregistrée = " & Path.GetFileName(PicName)
            End If
            If PlancheName <> "" Then
                TS &= "  (Planche enregistrée)"
            Else
                TS &= "  (Planche non enregistrée)"
            End If
        Else
            If Titre_Imprime <> "" Then
                TS &= "Titre = " & Titre_Imprime
                If PicName <> "" Then
                    TS &= ",   "
                End If
            End If
            If PicName <> "" Then
                TS = TS & "Image enregistrée = " & Path.GetFileName(PicName)
            End If

            TS &= " (Planche non enregistrée)"
        End If

        Text = TS
        Me.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns a new white bitmap k times the size of WA with the drawing on it; the caller owns it
    ''' and must dispose it. E.g. WA of 400x300 with k = 2 gives 800x600 pixels.
    ''' </summary>
    Private Function DessinSaveImage(ByVal k As Single, ByVal ImpGfx As Boolean) As Bitmap
        ' k est le Coeff d'agrandissement

        Dim imageFinale As Bitmap = Nothing
        Dim mg As Graphics = Nothing
        Dim g As Graphics = Nothing
        Dim TailleImageFinale As Size = New Size(WA.Right - WA.Left, WA.Bottom - WA.Top)

        ' Printer resolution is used only when printing is asked for and the printer name differs
        ' from that message text; otherwise the screen's Graphics sets the bitmap resolution.
        If ImpGfx And pd.PrinterSettings.PrinterName <> "L'imprimante par défaut n'est pas définie." Then
            ' transformation coord réelles->imprimante
            Try : mg = pd.PrinterSettings.CreateMeasurementGraphics(True) : Catch ex As NotImplementedException : End Try
            If mg IsNot Nothing Then
                ' The Bitmap(width, height, Graphics) constructor takes its resolution from mg, so
                ' the same pixel size carries the printer's or the screen's DPI.
                imageFinale = New Bitmap(CInt(k * TailleImageFinale.Width), CInt(k * TailleImageFinale.Height), mg)

            Else
                mg = Me.CreateGraphics
                imageFinale = New Bitmap(CInt(k * TailleImageFinale.Width), CInt(k * TailleImageFinale.Height), mg)
                ImpGfx = False
            End If
        Else
            mg = Me.CreateGraphics
            imageFinale = New Bitmap(CInt(k * TailleImageFinale.Width), CInt(k * TailleImageFinale.Height), mg)
        End If

        g = Graphics.FromImage(imageFinale)
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.Clear(Color.White)
        ' Pixel units keep the coordinates used by Dessin360/Dessin180 matched to the bitmap's
        ' pixels.
        g.PageUnit = GraphicsUnit.Pixel

        ' The full-disc or half-disc renderer is picked from the same checkbox that SauvePref
        ' stores as "Disque Complet".
        If Form2.CheckBox360.Checked Then
            Dessin360(g, k, ECRAN)
        Else
            Dessin180(g, k, ECRAN)
        End If
        ' Both Graphics objects are disposed only after drawing; the bitmap itself is returned
        ' undisposed.
        mg.Dispose()
        g.Dispose()

        Return imageFinale
    End Function

    ''' <summary>
    ''' Writes Form2's settings as "Key:Value" lines to a file beside the executable with the
    ''' extension changed to prf. T(15) gives 16 slots; the last stays Nothing and is written as an
    ''' empty line.
    ''' </summary>
    Public Sub SauvePref()
        Dim f As String
        Dim T(15) As String

        ' The file path is derived from the executable each call, so ChargePref finds the same
        ' file.
        f = Path.GetFullPath(Application.ExecutablePath)
        f = Path.ChangeExtension(f, "prf")

        T(0) = CStr(IIf(Form2.CheckBoxTooltip.Checked, "Bulles:OUI", "Bulles:NON"))
        T(1) = CStr(IIf(Form2.CheckBoxpart90.Checked, "Part90:HAUT", "Part90:BAS"))
        T(2) = CStr(IIf(Form2.CheckBoxPrintPerso.Checked, "Impression:PERSO", "Impression:STANDARD"))
        T(3) = CStr(IIf(Form2.CheckBoxCadre.Checked, "Cadre:OUI", "Cadre:NON"))
        ' Spacing values are stored as raw textbox text, unchecked; ChargePref converts them with
        ' Val.
        T(4) = "Cadre Horiz:" & Form2.BoxEspHoriz.Text
        T(5) = "Cadre Vert:" & Form2.BoxEspVert.Text
        T(6) = CStr(IIf(Form2.CheckBoxTitre.Checked, "Titre:OUI", "Titre:NON"))
        T(7) = "Titre Horiz:" & Form2.BoxTitreHoriz.Text
        T(8) = "Titre Vert:" & Form2.BoxTitreVert.Text
        T(9) = CStr(IIf(Form2.CheckBoxCercleinf.Checked, "Cercle Inf complet:OUI", "Cercle Inf complet:NON"))
        T(10) = CStr(IIf(Form2.CheckBoxCentre.Checked, "Centre:OUI", "Centre:NON"))
        T(11) = CStr(IIf(Form2.CheckBoxSauvegardePrefs.Checked, "SauvegardePrefs:OUI", "SauvegardePrefs:NON"))
        T(12) = CStr(IIf(Form2.CheckBoxSens.Checked, "Sens Horaire:OUI", "Sens Horaire:NON"))
        T(13) = CStr(IIf(Form2.CheckBox360.Checked, "Disque Complet:OUI", "Disque Complet:NON"))
        T(14) = CStr(IIf(Form2.CheckBoxConfirmation.Checked, "Confirmation:OUI", "Confirmation:NON"))

        File.WriteAllLines(f, T)
    End Sub

    ''' <summary>
    ''' Restores settings either from the given lines (from a loaded drawing) or from the .prf file.
    ''' Nothing happens if neither exists or there are fewer than 15 lines.
    ''' </summary>
    Private Sub ChargePref(Optional ByVal T() As String = Nothing)
        ' T : les 15 lignes de préférences d'une planche chargée, sinon le fichier .prf est lu
        Dim f As String
        Dim sPart(2) As String

        f = Path.GetFullPath(Application.ExecutablePath)
        f = Path.ChangeExtension(f, "prf")

        ' A supplied T takes priority; the file is read only when T is Nothing.
        If T IsNot Nothing OrElse File.Exists(f) Then
            If T Is Nothing Then T = File.ReadAllLines(f)

            ' Each line is applied only if its key matches the expected one at that fixed index,
            ' so a line in the wrong place is skipped rather than misread. A matched line with no
            ' colon has no sPart(1) and throws.
            If T.Length > 14 Then
                ' traitement des lignes

                ' Bulles
                sPart = T(0).Split(":"c)
                If sPart(0) = "Bulles" Then
                    Form2.CheckBoxTooltip.Checked = (sPart(1) = "OUI")
                End If

                ' Part90
                sPart = T(1).Split(":"c)
                If sPart(0) = "Part90" Then
                    Form2.CheckBoxpart90.Checked = (sPart(1) = "HAUT")
                End If

                ' Impression PERSO
                sPart = T(2).Split(":"c)
                If sPart(0) = "Impression" Then
                    Form2.CheckBoxPrintPerso.Checked = (sPart(1) = "PERSO")
                    ' The print button label is kept in step with the restored print mode.
                    ButtonPrint.Text = CStr(IIf(Form2.CheckBoxPrintPerso.Checked, "Impression PERSO", "Impression STANDARD"))
                End If

                ' Cadre
                sPart = T(3).Split(":"c)
                If sPart(0) = "Cadre" Then
                    Form2.CheckBoxCadre.Checked = (sPart(1) = "OUI")
                End If

                ' Cadre espace horizontal
                sPart = T(4).Split(":"c)
                If sPart(0) = "Cadre Horiz" Then
                    Form2.BoxEspHoriz.Text = sPart(1)
                    ' Val reads the leading number, so "12" or "12 px" gives 12 and an empty value
                    ' gives 0, which then becomes CadreX.
                    CadreX = CInt(Val(sPart(1)))
                End If

                ' Cadre espace vertical
                sPart = T(5).Split(":"c)
                If sPart(0) = "Cadre Vert" Then
                    Form2.BoxEspVert.Text = sPart(1)
                    CadreY = CInt(Val(sPart(1)))
                End If

                ' Titre
                sPart = T(6).Split(":"c)
                If sPart(0) = "Titre" Then
                    Form2.CheckBoxTitre.Checked = (sPart(1) = "OUI")
                End If

                ' Titre espace horizontal
                sPart = T(7).Split(":"c)
                If sPart(0) = "Titre Horiz" Then
                    Form2.BoxTitreHoriz.Text = sPart(1)
                    TitreX = CInt(Val(sPart(1)))
                End If

                ' Titre espace vertical
                sPart = T(8).Split(":"c)
                If sPart(0) = "Titre Vert" Then
                    Form2.BoxTitreVert.Text = sPart(1)
                    TitreY = CInt(Val(sPart(1)))
                End If

                ' Cercle Inférieur
                sPart = T(9).Split(":"c)
                If sPart(0) = "Cercle Inf complet" Then
                    Form2.CheckBoxCercleinf.Checked = (sPart(1) = "OUI")
                End If

                ' centre vignette
                sPart = T(10).Split(":"c)
                If sPart(0) = "Centre" Then
                    Form2.CheckBoxCentre.Checked = (sPart(1) = "OUI")
                End If

                ' Sens Horaire
                sPart = T(12).Split(":"c)
                If sPart(0) = "Sens Horaire" Then
                    Form2.CheckBoxSens.Checked = (sPart(1) = "OUI")
                End If

                ' Disque Complet
                sPart = T(13).Split(":"c)
                If sPart(0) = "Disque Complet" Then
                    Form2.CheckBox360.Checked = (sPart(1) = "OUI")
                End If

                ' confirmer ou non les sauvegardes/chargements de planches
                sPart = T(14).Split(":"c)
                If sPart(0) = "Confirmation" Then
                    Form2.CheckBoxConfirmation.Checked = (sPart(1) = "OUI")
                End If

                ' sauvegarder tout avec la planche
                sPart = T(11).Split(":"c)
                If sPart(0) = "SauvegardePrefs" Then
                    Form2.CheckBoxSauvegardePrefs.Checked = (sPart(1) = "OUI")
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Formats available physical memory as "[G GO ]MMM MO KKK KO", with MO and KO padded to three
    ''' digits. E.g. 2,100,000 KB gives 2 GO, 2 MO, 800 KO, shown as "2 GO 002 MO 800 KO".
    ''' </summary>
    Private Function GetMemoireDispo() As String

        Dim MemoireDispoKo As Integer
        Dim MDK As Integer
        Dim MDM As Integer
        Dim MDG As Integer

        Dim memoire As String = ""

        ' The byte count is turned into whole kilobytes with integer division, then into Integer.
        MemoireDispoKo = CInt(CLng(My.Computer.Info.AvailablePhysicalMemory) \ 1024)

        ' The kilobyte count is split by 1024 into KO remainder, MO and GO; MO is then reduced
        ' below 1024 once the GO part has been taken out.
        MDK = MemoireDispoKo Mod 1024
        MDM = MemoireDispoKo \ 1024
        MDG = MDM \ 1024
        MDM = MDM Mod 1024

        ' The GO part is omitted when zero, while MO and KO always appear.
        If MDG <> 0 Then
            memoire = CStr(MDG) & " GO "
        End If
        If MDM < 100 Then
            If MDM < 10 Then
                memoire &= "00" & CStr(MDM) & " MO "
            Else
                memoire &= "0" & CStr(MDM) & " MO "
            End If
        Else
            memoire &= CStr(MDM) & " MO "
        End If
        If MDK < 100 Then
            If MDK < 10 Then
                memoire &= "00" & CStr(MDK) & " KO"
            Else
                memoire &= "0" & CStr(MDK) & " KO"
            End If
        Else
            memoire &= CStr(MDK) & " KO"
        End If

        Return memoire

    End Function

    ''' <summary>
    ''' Returns the standard code (Num) of the first entry in Tableau_Couleurs whose R, G and B
    ''' match, else "Personnalisée:R:G:B". E.g. (10,20,30) not in the table gives
    ''' "Personnalisée:10:20:30". Alpha is ignored.
    ''' </summary>
    Private Function CouleurVersCode(ByVal c As Color) As String
        ' c doit être une couleur normale
        ' transforme une couleur normale en code retour

        Dim i As Integer
        Dim n As Integer
        Dim ok As Boolean = False
        Dim tmp As CouleurPerso

        i = 0
        While i <= 47
            tmp = Tableau_Couleurs(i)
            If (tmp.B = c.B) And (tmp.R = c.R) And (tmp.G = c.G) Then
                n = tmp.Num
                ' Setting i to 48 ends the scan of entries 0 to 47 at the first match.
                i = 48
                ok = True
            End If
            i += 1
        End While

        Return CStr(IIf(ok, CStr(n), "Personnalisée:" & c.R & ":" & c.G & ":" & c.B))
    End Function

    ''' <summary>
    ''' Same R, G, B scan of entries 0 to 47 as CouleurVersCode, returning only whether a match
    ''' exists.
    ''' </summary>
    Private Function IsCouleurStandard(ByVal c As Color) As Boolean
        ' c doit être une couleur normale
        ' retourne 'true' si c est une couleur standard du tableau

        Dim i As Integer
        Dim ok As Boolean = False
        Dim tmp As CouleurPerso

        i = 0
        While i <= 47
            tmp = Tableau_Couleurs(i)
            If (tmp.B = c.B) And (tmp.R = c.R) And (tmp.G = c.G) Then
                i = 48
                ok = True
            End If
            i += 1
        End While

        Return ok
    End Function

    ''' <summary>
    ''' Looks up n among the Num fields of entries 0 to 47. c is always overwritten: with the
    ''' matched colour, opaque, or with opaque black (r, g, b still 0) when no entry matches and
    ''' False is returned.
    ''' </summary>
    Private Function CodeVersCouleurStandard(ByVal n As Integer, ByRef c As Color) As Boolean
        ' c doit être une couleur normale ecrase la valeur existante
        ' retourne 'true' dans Ok si n est un code couleur standard

        Dim b As Integer
        Dim tmp As CouleurPerso
        Dim g As Integer
        Dim i As Integer
        Dim r As Integer
        Dim ok As Boolean = False

        i = 0
        While i <= 47
            tmp = Tableau_Couleurs(i)
            If n = tmp.Num Then
                b = tmp.B
                r = tmp.R
                g = tmp.G
                i = 48
                ok = True
            End If
            i += 1
        End While

        c = Color.FromArgb(255, r, g, b)

        Return ok
    End Function

    ' ================================================================================

#Region "Accès refusé à la fonction"

    ''' <summary>
    ''' Sets the form's Escape flag before showing the message, so the flag is already set when the
    ''' modal box appears.
    ''' </summary>
    Private Sub AccèsRefusé(ByVal erreur As String)
        Escape = True
        MessageBox.Show(erreur)
    End Sub

#End Region

#Region "Carte d'identité de la bouillasse"

    ''' <summary>
    ''' Builds a multi-line text describing Portions(n): its lines of text, text distance, margin,
    ''' line spacing and colours.
    ''' </summary>
    Private Function CarteDidentitePart(ByVal n As Integer) As String
        Dim PF As Color
        Dim PC As Color
        Dim result As String = ""

        result &= "      Paramètres de cette PART : " & vbCrLf
        result &= "Ligne 1 : " & Portions(n).Choix1 & vbCrLf
        ' A single-line part shows a note instead of the second line, and the spacing coefficient
        ' line below is left out.
        result &= IIf(Portions(n).LigneUnique, "Une seule ligne de texte visible...", "Ligne 2 : " & Portions(n).Choix2) & vbCrLf
        result &= "Eloignement du texte : "
        ' Only "MAX", "MOY" and "MIN" add a description; any other value leaves the label empty
        ' before the line break.
        Select Case Portions(n).Centrage
            Case "MAX"
                result &= "Maximal (loin du centre du dessin)"
            Case "MOY"
                result &= "Moyen (centré)"
            Case "MIN"
                result &= "Minimal (près du centre du dessin)"
        End Select
        result &= vbCrLf
        result &= "Marge du texte dans cette part : " & CStr(Portions(n).Marge) & vbCrLf
        ' The coefficient is shown as a percentage, e.g. 0.35 shows as "35%".
        result &= IIf(Portions(n).LigneUnique, "", "Coefficient pour l'éloignement des 2 lignes : " & CStr(100 * Portions(n).CoeffAngleSéparation) & "%" & vbCrLf)

        ' traitement de la Couleur du texte
        PC = Portions(n).Couleur
        PF = Portions(n).Fond

        result &= "Couleur du texte : " & CouleurToRGB(PC) & vbCrLf
        result &= "Couleur du fond : " & CouleurToRGB(PF) & vbCrLf

        Return result
    End Function

    ''' <summary>
    ''' Names pure black and pure white in words and gives any other colour as its R, V, B
    ''' components; alpha is ignored.
    ''' </summary>
    Private Function CouleurToRGB(ByVal c As Color) As String
        Dim result As String = ""
        If c.R = 0 And c.B = 0 And c.G = 0 Then
            result = "noir"
        ElseIf c.R = 255 And c.B = 255 And c.G = 255 Then
            result = "blanc"
        Else
            result = "R=" & CStr(c.R) & " ; V=" & CStr(c.G) & " ; B=" & CStr(c.B)
        End If
        Return result
    End Function

#End Region

#Region "Calcul de la position des Vignettes,Impression...Dessin(s)"

    ''' <summary>
    ''' Sets Vignettes(n).Pos and Coeff so that the image's centre lies on the bisector of part n.
    ''' It uses the 360 or the 180 geometry, chosen from the same checkbox as the drawing.
    ''' </summary>
    Private Sub ImageSurBissectrice(ByVal n As Integer, ByVal w As Integer, ByVal h As Integer)
        ' n est l'indice dans le tableau Vignettes
        ' w et h sont modifiées si conversion bmp et transfo isométrique
        ' soit la taille de l'image stockée si conversion préalable

        Dim angle As Single
        Dim p As Point
        Dim coeff As Single
        Dim pos As Point
        Dim d As Single

        ' The diagonal plus one sizes a square that holds the image at any rotation. It uses w and
        ' h as passed in, before the image branches replace them.
        Dim tailleHypo As Integer = CInt(Math.Sqrt(w * w + h * h)) + 1 ' pour ne pas toucher les bords

        If Form2.CheckBox360.Checked Then
            If Vignettes(n).ImageGrosse IsNot Nothing Then ' il y a image dans la part
                w = Vignettes(n).ImageGrosse.Width
                h = Vignettes(n).ImageGrosse.Height
                coeff = Vignettes(n).Coeff
                ' The centre of the existing vignette is its top-left Pos plus half its scaled
                ' square; only its distance d from the drawing centre is kept.
                p.X = CInt(Vignettes(n).Pos.X + coeff * tailleHypo / 2)
                p.Y = CInt(Vignettes(n).Pos.Y + coeff * tailleHypo / 2)
                d = CSng(Math.Sqrt((p.X - Centre_Dessin360.X) ^ 2 + (p.Y - Centre_Dessin360.Y) ^ 2))
                angle = CalculeBissectrice(n)
                ' The centre is moved onto the bisector angle at the same distance. Cos and Sin
                ' take radians, and Y is subtracted because screen Y grows downward.
                p.X = CInt(Centre_Dessin360.X + d * Math.Cos(angle))
                p.Y = CInt(Centre_Dessin360.Y - d * Math.Sin(angle))
            Else ' pas d'image dans la part
                ' With no image, the centre is placed 80% of the way from the inner to the outer
                ' radius. E.g. rINF 100 and rSUP 300 give d = 260.
                d = CSng(rINF360 + 0.8 * (rSUP360 - rINF360))
                angle = CalculeBissectrice(n)
                p.X = CInt(Centre_Dessin360.X + d * Math.Cos(angle))
                p.Y = CInt(Centre_Dessin360.Y - d * Math.Sin(angle))
                ' The longer side is scaled to a quarter of the ring width. E.g. a ring 200 wide
                ' with w = 50 and h = 40 gives coeff = 0.25*200/50 = 1.
                coeff = CSng(IIf(h > w, (0.25 * (rSUP360 - rINF360) / h), (0.25 * (rSUP360 - rINF360) / w)))
            End If
        Else
            If Vignettes(n).ImageGrosse IsNot Nothing Then ' il y a image dans la part
                w = Vignettes(n).ImageGrosse.Width
                h = Vignettes(n).ImageGrosse.Height
                coeff = Vignettes(n).Coeff
                p.X = CInt(Vignettes(n).Pos.X + coeff * tailleHypo / 2)
                p.Y = CInt(Vignettes(n).Pos.Y + coeff * tailleHypo / 2)
                d = CSng(Math.Sqrt((p.X - Centre_Dessin180.X) ^ 2 + (p.Y - Centre_Dessin180.Y) ^ 2))
                angle = CalculeBissectrice(n)
                p.X = CInt(Centre_Dessin180.X + d * Math.Cos(angle))
                p.Y = CInt(Centre_Dessin180.Y - d * Math.Sin(angle))
            Else ' pas d'image dans la part
                d = CSng(rINF180 + 0.8 * (rSUP180 - rINF180))
                angle = CalculeBissectrice(n)
                p.X = CInt(Centre_Dessin180.X + d * Math.Cos(angle))
                p.Y = CInt(Centre_Dessin180.Y - d * Math.Sin(angle))
                coeff = CSng(IIf(h > w, (0.25 * (rSUP180 - rINF180) / h), (0.25 * (rSUP180 - rINF180) / w)))
            End If
        End If

        ' calcul du point d'impression probable supérieur gauche pour l'image bmp transformée

        pos.X = CInt(p.X - coeff * tailleHypo / 2)
        pos.Y = CInt(p.Y - coeff * tailleHypo / 2)

        ' affectation de la pos de la future vignette dans le tableau
        Vignettes(n).Pos = pos
        Vignettes(n).Coeff = coeff

    End Sub

#End Region

End Class
