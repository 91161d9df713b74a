Imports System.IO
Imports System.Reflection
Imports Planche_Rad
Imports Xunit

''' <summary>Images in the parts, image export, printing and preview.</summary>
Public Class OutputTests

    ''' <summary>A 60 x 40 magenta picture written to a new file.</summary>
    Friend Shared Function ImageDeTest(nom As String) As String
        ' The file goes in the temp folder, replacing any file of that name; the bitmap is
        ' disposed before returning, so the file is free for the program to open.
        Dim chemin = Path.Combine(Path.GetTempPath(), nom)
        Using b As New Bitmap(60, 40)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.Magenta)
            End Using
            b.Save(chemin, Imaging.ImageFormat.Png)
        End Using
        Return chemin
    End Function

    Private Shared Function Centre(v As Form1.Thumb) As Point
        ' This is the middle of the small drawn image, measured from its top-left Pos with integer
        ' division, so a 60 × 40 image at (100, 50) gives (130, 70).
        Return New Point(v.Pos.X + v.ImagePetite.Width \ 2, v.Pos.Y + v.ImagePetite.Height \ 2)
    End Function

    <Fact>
    Public Sub An_image_inserted_turned_scaled_moved_anchored_and_deleted()
        Dim f As Form1 = Nothing
        Dim png = ImageDeTest("planche-j10.png")
        Ui.Run(Sub()
                   f = Demarre()
                   Menu(Milieu(2), f.ToolStripMenuItemInsererImage)
                   Dim v = Vignette(2)
                   Assert.Equal(png, v.ImageName)
                   ' The square around the centre has 7 × 7 = 49 pixels, and more than 30 of them
                   ' magenta shows the image is drawn there.
                   Assert.True(Compte(Dessine(), Centre(v), 3, Color.Magenta) > 30)
                   ' on the part's bisector: slot 4 of 5 in clockwise order, 126 degrees
                   Dim c = Champ(Of Point)("Centre_Dessin180")
                   ' Y is flipped so angles run counterclockwise; with 180 / 5 = 36 degrees per
                   ' slot, the middle of slot 4 is 3.5 × 36 = 126, to the nearest degree.
                   Assert.Equal(126.0, Math.Atan2(c.Y - Centre(v).Y, Centre(v).X - c.X) * 180 / Math.PI, 0)
                   ' The answer "-36" sets the angle and makes the image Axial; the second
                   ' Orienter gets "droit" and the angle stays at -36.
                   Menu(Milieu(2), f.ToolStripMenuItemOrienter)
                   Assert.Equal(-36.0, Vignette(2).AngleRot)
                   Assert.True(Vignette(2).Axial)
                   Menu(Milieu(2), f.ToolStripMenuItemOrienter)
                   Assert.Equal(-36.0, Vignette(2).AngleRot)
                   Dim largeur = Vignette(2).ImagePetite.Width
                   ' Resizing is asked three times: "0" and then "moitié" each bring the 0%
                   ' message, answered OK, and only "50" is taken, as Coeff 0.5.
                   Menu(Milieu(2), f.ToolStripMenuItemRedimensionner)
                   Assert.Contains("0% n'est pas une valeur admise", Vus(Vus.Count - 1))
                   Menu(Milieu(2), f.ToolStripMenuItemRedimensionner)
                   Assert.Contains("0% n'est pas une valeur admise", Vus(Vus.Count - 1))
                   Menu(Milieu(2), f.ToolStripMenuItemRedimensionner)
                   Assert.Equal(0.5F, Vignette(2).Coeff)
                   Assert.True(Vignette(2).ImagePetite.Width < largeur)
                   ' the count changes: a free image follows its part, an anchored one stays
                   Dim avant = Vignette(2).Pos
                   ' Typing in BoxNombre is enough to move the free image: the new layout is
                   ' applied on the text change.
                   f.BoxNombre.Text = "6"
                   Assert.NotEqual(avant, Vignette(2).Pos)
                   Menu(Milieu(2), f.ToolStripMenuItemAncrage)
                   avant = Vignette(2).Pos
                   f.BoxNombre.Text = "5"
                   Assert.Equal(avant, Vignette(2).Pos)
                   ' The identity card is a message, closed by the last OK, whose text holds the
                   ' path and the anchoring.
                   Menu(Milieu(2), f.ToolStripMenuItemCarteDidentité)
                   Assert.Contains(png, Vus(Vus.Count - 1))
                   Assert.Contains("Ancrage de l'image : OUI", Vus(Vus.Count - 1))
               End Sub, Fichier(png), Saisie("-36"), Saisie("droit"), Saisie("0"), Clic("OK"), Saisie("moitié"), Clic("OK"), Saisie("50"), Clic("OK"))
        Ui.Run(Sub()
                   ' moved by dragging the picture box
                   Dim avant = Vignette(2).Pos
                   ' OnMouseDown, OnMouseMove and OnMouseUp are protected members of Control, so
                   ' they are called on the picture box through reflection.
                   Dim glisse = Sub(evenement As String, x As Integer, y As Integer) GetType(Control).GetMethod("On" & evenement, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PBox, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                   ' Timers raise these events from the message loop after the move command has
                   ' started, so the drag happens while it runs; its one dialog takes the first
                   ' OK.
                   Apres(200, Sub() glisse("MouseDown", 5, 5))
                   Apres(400, Sub() glisse("MouseMove", 35, 25))
                   Apres(600, Sub() glisse("MouseUp", 35, 25))
                   Menu(Milieu(2), f.ToolStripMenuItemDéplacerLimage)
                   ' The drag goes from (5, 5) to (35, 25), so Pos shifts by (30, 20).
                   Assert.Equal(New Point(avant.X + 30, avant.Y + 20), Vignette(2).Pos)
                   Assert.True(Compte(Dessine(), Centre(Vignette(2)), 3, Color.Magenta) > 0)
                   Menu(Milieu(2), f.ToolStripMenuItemSupprimerLimage)
                   Assert.Null(Vignette(2).ImageGrosse)
                   Menu(Milieu(2), f.ToolStripMenuItemSupprimerLimage)
                   Assert.Contains("Cette part n'a pas d'image à supprimer", Vus(Vus.Count - 1))
                   ' a file that is no picture
                   File.WriteAllText(png, "texte")
                   ' Reinserting the same path, which now holds plain text, ends in the load error
                   ' message, closed by the last OK.
                   Menu(Milieu(2), f.ToolStripMenuItemInsererImage)
                   Assert.Contains("Impossible de charger l'image", Vus(Vus.Count - 1))
                   Assert.Null(Vignette(2).ImageGrosse)
               End Sub, Clic("OK"), Clic("OK"), Fichier(png), Clic("OK"))
    End Sub

    <Fact>
    Public Sub The_board_saved_as_an_image_in_the_format_of_its_extension()
        Dim png = Path.Combine(Path.GetTempPath(), "planche-j13.png")
        Dim bmp = Path.Combine(Path.GetTempPath(), "planche-j13.bmp")
        File.Delete(png) : File.Delete(bmp)
        Ui.Run(Sub()
                   Dim f = Demarre()
                   ' There are five saves in turn: PNG at 50%, BMP at 25%, a refused "0", a
                   ' refused "50 %", then an unknown extension; the last three each end in a
                   ' message answered OK.
                   f.ButtonSaveImage.PerformClick()
                   f.ButtonSaveImage.PerformClick()
                   f.ButtonSaveImage.PerformClick()
                   Assert.Contains("0% n'est pas une valeur admise", Vus(Vus.Count - 1))
                   f.ButtonSaveImage.PerformClick()
                   Assert.Contains("0% n'est pas une valeur admise", Vus(Vus.Count - 1))
                   f.ButtonSaveImage.PerformClick()
                   Assert.Contains("ce format d'image m'est inconnu", Vus(Vus.Count - 1))
               End Sub, Fichier(png), Saisie("50"), Fichier(bmp), Saisie("25"), Fichier(bmp & "0.bmp"), Saisie("0"), Clic("OK"), Fichier(bmp & "0.bmp"), Saisie("50 %"), Clic("OK"),
               Fichier(Path.Combine(Path.GetTempPath(), "planche-j13.xyz")), Saisie("100"), Clic("OK"))
        ' The export is the screen's size scaled by the typed percentage: a 1920 × 1080 screen at
        ' 50% gives 960 × 540.
        Dim ecran = Screen.PrimaryScreen.Bounds.Size
        Using i = Image.FromFile(png)
            Assert.Equal(Imaging.ImageFormat.Png, i.RawFormat)
            Assert.Equal(New Size(ecran.Width \ 2, ecran.Height \ 2), i.Size)
            ' (W/4, H/4) is the centre of the half-size image, and the square of half-side H/8
            ' around it must hold some black.
            Assert.True(Compte(CType(i, Bitmap), New Point(ecran.Width \ 4, ecran.Height \ 4), ecran.Height \ 8, Color.Black) > 0)
        End Using
        Using i = Image.FromFile(bmp)
            Assert.Equal(Imaging.ImageFormat.Bmp, i.RawFormat)
            Assert.Equal(New Size(ecran.Width \ 4, ecran.Height \ 4), i.Size)
        End Using
    End Sub

    ''' <summary>The dark pixels of a PDF page printed since debut, or -1 when none comes within the seconds given.</summary>
    Private Shared Function PageImprimee(debut As Date, Optional secondes As Integer = 30) As Integer
        ' The PDF folder under HOME is polled every half second until the deadline, for a PDF
        ' written no earlier than one second before debut.
        Dim dossier = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim pdf As FileInfo = Nothing
        Dim fin = Date.Now.AddSeconds(secondes)
        While pdf Is Nothing AndAlso Date.Now < fin
            Threading.Thread.Sleep(500)
            If Directory.Exists(dossier) Then pdf = New DirectoryInfo(dossier).GetFiles("*.pdf").Where(Function(x) x.LastWriteTime >= debut.AddSeconds(-1)).FirstOrDefault()
        End While
        If pdf Is Nothing Then Return -1
        ' The extra second gives the file time to be finished before it is converted.
        Threading.Thread.Sleep(1000)
        Dim page = Path.Combine(Path.GetTempPath(), "planche-pdf")
        ' pdftoppm renders the first page at 20 dpi into a single file, page & ".png", which is
        ' read below.
        Process.Start("pdftoppm", "-png -r 20 -singlefile """ & pdf.FullName & """ " & page).WaitForExit()
        Dim noirs = 0
        Using i As New Bitmap(page & ".png")
            For x = 0 To i.Width - 1
                For y = 0 To i.Height - 1
                    If i.GetPixel(x, y).GetBrightness() < 0.5 Then noirs += 1
                Next
            Next
        End Using
        Return noirs
    End Function

    ''' <summary>The black pixels of the first page that the preview dialog shows.</summary>
    Private Shared Function NoirsApercu(d As Form) As Integer
        Dim controle = CType(d, PrintPreviewDialog).PrintPreviewControl
        ' The rendered pages sit in the control's private page_infos field, reached through
        ' reflection.
        Dim pages = CType(controle.GetType().GetField("page_infos", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(controle), Printing.PreviewPageInfo())
        Dim page = CType(pages(0).Image, Bitmap)
        ' A half-side of min(W, H)/2 - 1 keeps the square inside the page: for a 200 × 300 page, x
        ' runs from 1 to 199.
        Return Compte(page, New Point(page.Width \ 2, page.Height \ 2), Math.Min(page.Width, page.Height) \ 2 - 1, Color.Black)
    End Function

    <Fact>
    Public Sub Standard_print_leaves_a_pdf_page_with_the_board_and_perso_prints_from_its_preview()
        Dim debut = Date.Now
        Ui.Run(Sub()
                   Dim f = Demarre()
                   f.ButtonAperçu.PerformClick()
                   ' The preview asks for a coefficient (50) and is then closed; the standard
                   ' print asks for its own coefficient and opens no printer dialog.
                   f.ButtonPrint.PerformClick()
               End Sub, Pour("coefficient", Saisie("50")), Sub(d) d.Close(), Pour("coefficient", Saisie("50")))
        Assert.True(PageImprimee(debut) > 50)
        ' PERSO: printer, then page, then the preview, whose print button prints
        Dim noirs = 0
        ' Restarting the clock keeps the first print's PDF, if older than a second before now, out
        ' of the next search.
        debut = Date.Now
        Ui.Run(Sub()
                   Prefs.CheckBoxPrintPerso.Checked = True
                   Courant.ButtonPrint.PerformClick()
                   ' The order seen is the printer dialog, page setup, the coefficient, the
                   ' preview with an empty title, then the coefficient its print button asks for.
                   Assert.Equal({"Print", "Page Setup", "Entrée du coefficient (en %) :", "", "Entrée du coefficient (en %) :"}, Vus.Select(Function(v) v.Split("|"c)(0).Trim()))
               End Sub, Clic("OK"), Clic("OK"), Pour("coefficient", Saisie("100")),
               Sub(d)
                   noirs = NoirsApercu(d)
                   Dim barre = d.Controls.OfType(Of ToolBar)().First()
                   ' The toolbar's OnButtonClick is protected, so it is invoked by reflection with
                   ' the first button, which prints from the preview before it closes.
                   GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(barre, {New ToolBarButtonClickEventArgs(barre.Buttons(0))})
                   d.Close()
               End Sub, Pour("coefficient", Saisie("100")))
        Assert.True(noirs > 100)
        Assert.True(PageImprimee(debut) > 50)
    End Sub

    <Fact>
    Public Sub Preview_draws_its_page_through_pd_PrintPage_also_after_a_print()
        ' after PERSO's printer and page dialogs, the preview draws the board and prints nothing
        Dim noirs = 0
        Dim debut = Date.Now
        Ui.Run(Sub()
                   Demarre()
                   Prefs.CheckBoxPrintPerso.Checked = True
                   Courant.ButtonPrint.PerformClick()
                   ' The first preview comes from PERSO's print and is closed unprinted; the
                   ' second, from ButtonAperçu, takes 80.
                   Courant.ButtonAperçu.PerformClick()
               End Sub, Clic("OK"), Clic("OK"), Pour("coefficient", Saisie("100")), Sub(d) d.Close(),
               Pour("coefficient", Saisie("80")),
               Sub(d)
                   noirs = NoirsApercu(d)
                   d.Close()
               End Sub)
        ' The coefficient is kept as the percentage typed, 80, not as a fraction.
        Assert.Equal(80.0F, Champ(Of Single)("CoeffApercu"))
        Assert.True(noirs > 100)
        ' A five-second wait finds no new PDF, so nothing in this run printed.
        Assert.Equal(-1, PageImprimee(debut, 5))
        ' "quatre-vingts" is no number: the 0% message shows, matched by its text, and the preview
        ' still opens with CoeffApercu at 0.
        Ui.Run(Sub() Courant.ButtonAperçu.PerformClick(), Pour("coefficient", Saisie("quatre-vingts")), Pour("0%", Clic("OK")), Sub(d) d.Close())
        Assert.Equal(0.0F, Champ(Of Single)("CoeffApercu"))
    End Sub

End Class
