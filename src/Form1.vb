' Sets up the main drawing form: the constructor fills default parts and thumbnails, builds a
' 48-color palette, computes the half-disc and full-circle drawing geometry from the screen work
' area, and wires printing and print preview to one shared document. Load then reads title and
' frame offsets from Form2's boxes, loads preferences, sets tooltips on both forms and refreshes
' the title. Fields such as Portions, Vignettes, the radii and centres are shared state that the
' drawing and printing handlers read later. Because the constructor must fill that state before
' InitializeComponent runs, the order of steps in New matters.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Initialisation du Form et variables diverses"


    'version actuelle du programme
    Public Const VERSION As String = "V 5.0"

    'variables récupérées lors du click droit
    Private PartCliquéeDroit As Integer ' = 0 @ 63 : Petites vignettes, 1 @ 4 : Vignettes de l'onglet Images, 1001 @ 1004 : Vignettes de l'onglet Titres

    'variables pour le clic gauche
    Private n_choix As Integer
    Private clicx As Integer
    Private clicy As Integer
    Private isDragging As Integer

    Private Escape As Boolean

    'variables permettant de sauvegarder la taille et le placement de la fenêtre
    Public Declare Function SystemParametersInfo Lib "user32.dll" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uparam As Integer, ByRef lpvParam As RECT, ByVal fuWinIni As Integer) As Boolean
    ''' <summary>
    ''' Filled in place by SystemParametersInfo (passed ByRef) in the constructor; width is
    ''' Right-Left and height is Bottom-Top, and every layout value below is derived from them.
    ''' </summary>
    Private WA As RECT             'utiliser aussi pour tester la résolution de l'ecran
    'variables récupérées dans le Fichier CONFIG
    Private Max_Choix As Integer    'Nombre d'images disponibles
    ''' <summary>
    ''' Like Portions, sized by ReDim with Max_Choix as upper bound, so indices run 0 to Max_Choix
    ''' inclusive.
    ''' </summary>
    Private Vignettes() As Thumb  'liste
    Private Portions() As Part      'liste
    Private TabCustom() As Integer
    Private Tronc As String
    Private Taille_Titre As Integer
    Private Taille_Lettres As Integer
    Private Couleur_Titre As Color
    Private MyPen2 As Pen
    Private MyPen1 As Pen

    ''' <summary>
    ''' Outer radius of the half disc, capped both by the height between the title band and
    ''' Ligne_Horiz and by half the work-area width less 40, so the arc fits both ways.
    ''' </summary>
    Private rSUP180 As Single       'rayon Sup à 180
    Private rINF180 As Single       'rayon Inf à 180
    Private angle180 As Single      'angle 180
    ''' <summary>
    ''' Lies on Ligne_Horiz, so the 180 drawing is a half disc standing on that line.
    ''' </summary>
    Private Centre_Dessin180 As Point 'pour l'arc du haut
    Private CoinArcInf As Point     'pour l'arc du bas
    Private CoinArcSup As Point     'pour l'arc du bas
    ''' <summary>
    ''' Height in pixels reserved at the top for buttons and title; both radii are measured from
    ''' below this band.
    ''' </summary>
    Private B_Offset As Integer     'hauteur titre
    ''' <summary>
    ''' Y of the base line, 80 pixels above the bottom of the work area.
    ''' </summary>
    Private Ligne_Horiz As Integer  'placement de la séparation bas/haut
    ''' <summary>
    ''' Half the height between the title band and the base line, so a full circle fills that height
    ''' exactly.
    ''' </summary>
    Private rSUP360 As Single       'rayon Sup à 360
    Private rINF360 As Single       'rayon Inf à 360
    Private angle360 As Single      'angle 360
    ''' <summary>
    ''' Horizontally centred, vertically one radius above Ligne_Horiz, so the circle touches the
    ''' base line.
    ''' </summary>
    Private Centre_Dessin360 As Point 'pour un cercle complet

    'variables pour l'impression
    Private pd As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Shares pd with direct printing, so preview and print run the same pd_PrintPage handler.
    ''' </summary>
    Private ppd As PrintPreviewDialog

    ''' <summary>
    ''' Both page settings start as default PageSettings objects in the constructor.
    ''' </summary>
    Private PS_perso As Printing.PageSettings
    Private PS_standard As Printing.PageSettings

    'Titre de la planche à imprimer
    Private Titre_Imprime As String
    ''' <summary>
    ''' CadreX, CadreY, TitreX and TitreY are read from Form2 text boxes through Val in Form1_Load,
    ''' so non-numeric text gives 0.
    ''' </summary>
    Private CadreX As Integer
    Private CadreY As Integer
    Private TitreX As Integer
    Private TitreY As Integer
    ''' <summary>
    ''' ECRAN and IMPRIME are opposite Boolean values, so a single flag can choose between screen
    ''' and print rendering.
    ''' </summary>
    Private Const ECRAN As Boolean = False
    Private Const IMPRIME As Boolean = True
    Private APERCU As Boolean
    Private COEFFDEMANDE As Boolean
    Private CoeffApercu As Single
    Private MargeX As Integer
    Private MargeY As Integer
    Public modif As Boolean
    Public PicName As String
    Public PlancheName As String

    ''' <summary>
    ''' IMAGE and TEXTE are distinct public codes 1 and 2.
    ''' </summary>
    Public Const IMAGE As Integer = 1
    Public Const TEXTE As Integer = 2

    '1er COULEUR
    Private CP11 As CouleurPerso
    Private CP12 As CouleurPerso
    Private CP13 As CouleurPerso
    Private CP14 As CouleurPerso
    Private CP15 As CouleurPerso
    Private CP16 As CouleurPerso
    Private CP17 As CouleurPerso
    Private CP18 As CouleurPerso
    '2ème COULEUR
    Private CP21 As CouleurPerso
    Private CP22 As CouleurPerso
    Private CP23 As CouleurPerso
    Private CP24 As CouleurPerso
    Private CP25 As CouleurPerso
    Private CP26 As CouleurPerso
    Private CP27 As CouleurPerso
    Private CP28 As CouleurPerso
    '3ème COULEUR
    Private CP31 As CouleurPerso
    Private CP32 As CouleurPerso
    Private CP33 As CouleurPerso
    Private CP34 As CouleurPerso
    Private CP35 As CouleurPerso
    Private CP36 As CouleurPerso
    Private CP37 As CouleurPerso
    Private CP38 As CouleurPerso
    '4ème COULEUR
    Private CP41 As CouleurPerso
    Private CP42 As CouleurPerso
    Private CP43 As CouleurPerso
    Private CP44 As CouleurPerso
    Private CP45 As CouleurPerso
    Private CP46 As CouleurPerso
    Private CP47 As CouleurPerso
    Private CP48 As CouleurPerso
    '5ème COULEUR
    Private CP51 As CouleurPerso
    Private CP52 As CouleurPerso
    Private CP53 As CouleurPerso
    Private CP54 As CouleurPerso
    Private CP55 As CouleurPerso
    Private CP56 As CouleurPerso
    Private CP57 As CouleurPerso
    Private CP58 As CouleurPerso
    '6ème COULEUR
    Private CP61 As CouleurPerso
    Private CP62 As CouleurPerso
    Private CP63 As CouleurPerso
    Private CP64 As CouleurPerso
    Private CP65 As CouleurPerso
    Private CP66 As CouleurPerso
    Private CP67 As CouleurPerso
    Private CP68 As CouleurPerso


    ''' <summary>
    ''' Holds the 48 palette entries in row order, so the entry numbered rc sits at index
    ''' (r-1)*8+(c-1); CP23 is at index 10.
    ''' </summary>
    Private Tableau_Couleurs() As CouleurPerso

    ''' <summary>
    ''' Of these codes, only SPI_GETWORKAREA is passed to SystemParametersInfo in this class.
    ''' </summary>
    Private Const SPI_GETBEEP As Integer = 1
    Private Const SPI_SETBEEP As Integer = 2
    Private Const SPI_GETMOUSE As Integer = 3
    Private Const SPI_SETMOUSE As Integer = 4
    Private Const SPI_GETBORDER As Integer = 5
    Private Const SPI_SETBORDER As Integer = 6
    Private Const SPI_GETKEYBOARDSPEED As Integer = 10
    Private Const SPI_SETKEYBOARDSPEED As Integer = 11
    Private Const SPI_LANGDRIVER As Integer = 12
    Private Const SPI_ICONHORIZONTALSPACING As Integer = 13
    Private Const SPI_GETSCREENSAVETIMEOUT As Integer = 14
    Private Const SPI_SETSCREENSAVETIMEOUT As Integer = 15
    Private Const SPI_GETSCREENSAVEACTIVE As Integer = 16
    Private Const SPI_SETSCREENSAVEACTIVE As Integer = 17
    Private Const SPI_GETGRIDGRANULARITY As Integer = 18
    Private Const SPI_SETGRIDGRANULARITY As Integer = 19
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPI_SETDESKPATTERN As Integer = 21
    Private Const SPI_GETKEYBOARDDELAY As Integer = 22
    Private Const SPI_SETKEYBOARDDELAY As Integer = 23
    Private Const SPI_ICONVERTICALSPACING As Integer = 24
    Private Const SPI_GETICONTITLEWRAP As Integer = 25
    Private Const SPI_SETICONTITLEWRAP As Integer = 26
    Private Const SPI_GETMENUDROPALIGNMENT As Integer = 27
    Private Const SPI_SETMENUDROPALIGNMENT As Integer = 28
    Private Const SPI_SETDOUBLECLKWIDTH As Integer = 29
    Private Const SPI_SETDOUBLECLKHEIGHT As Integer = 30
    Private Const SPI_GETICONTITLELOGFONT As Integer = 31
    Private Const SPI_SETDOUBLECLICKTIME As Integer = 32
    Private Const SPI_SETMOUSEBUTTONSWAP As Integer = 33
    Private Const SPI_SETICONTITLELOGFONT As Integer = 34
    Private Const SPI_GETFASTTASKSWITCH As Integer = 35
    Private Const SPI_SETFASTTASKSWITCH As Integer = 36
    Private Const SPI_SETWORKAREA As Integer = 47
    Private Const SPI_GETWORKAREA As Integer = 48

#End Region

    Public Sub New()
        'Ce que lisent les gestionnaires TextChanged appelés par InitializeComponent doit être prêt avant lui
        Max_Choix = 150
        ' Because ReDim takes an upper bound, Max_Choix = 150 gives 151 slots in each array.
        ReDim Portions(Max_Choix)
        ReDim Vignettes(Max_Choix)
        ' Fills every slot so that no index from 0 to 150 is Nothing when a handler reads it.
        For i As Integer = 0 To Max_Choix
            'parts blanches, textes noirs centrés, pas d'image
            Portions(i) = New Part("", "", Color.Black, Color.White, "MOY", 0, True, 0.5F)
            Vignettes(i) = New Thumb(0, 0, Nothing, Nothing, 0.0F, 0.0R, "", True, False, False)
        Next

        'les 48 couleurs de base de la boîte de couleurs (B, R, G, numéro)
        '1er COULEUR
        CP11 = New CouleurPerso(128, 255, 128, 11)
        CP12 = New CouleurPerso(128, 255, 255, 12)
        CP13 = New CouleurPerso(128, 128, 255, 13)
        CP14 = New CouleurPerso(128, 0, 255, 14)
        CP15 = New CouleurPerso(255, 128, 255, 15)
        CP16 = New CouleurPerso(255, 0, 128, 16)
        CP17 = New CouleurPerso(192, 255, 128, 17)
        CP18 = New CouleurPerso(255, 255, 128, 18)
        '2ème COULEUR
        CP21 = New CouleurPerso(0, 255, 0, 21)
        CP22 = New CouleurPerso(0, 255, 255, 22)
        CP23 = New CouleurPerso(0, 128, 255, 23)
        CP24 = New CouleurPerso(64, 0, 255, 24)
        CP25 = New CouleurPerso(255, 0, 255, 25)
        CP26 = New CouleurPerso(192, 0, 128, 26)
        CP27 = New CouleurPerso(192, 128, 128, 27)
        CP28 = New CouleurPerso(255, 255, 0, 28)
        '3ème COULEUR
        CP31 = New CouleurPerso(64, 128, 64, 31)
        CP32 = New CouleurPerso(64, 255, 128, 32)
        CP33 = New CouleurPerso(0, 0, 255, 33)
        CP34 = New CouleurPerso(128, 0, 128, 34)
        CP35 = New CouleurPerso(128, 0, 64, 35)
        CP36 = New CouleurPerso(255, 128, 128, 36)
        CP37 = New CouleurPerso(64, 128, 0, 37)
        CP38 = New CouleurPerso(128, 255, 0, 38)
        '4ème COULEUR
        CP41 = New CouleurPerso(0, 128, 0, 41)
        CP42 = New CouleurPerso(0, 255, 128, 42)
        CP43 = New CouleurPerso(0, 0, 128, 43)
        CP44 = New CouleurPerso(64, 0, 128, 44)
        CP45 = New CouleurPerso(255, 0, 0, 45)
        CP46 = New CouleurPerso(160, 0, 0, 46)
        CP47 = New CouleurPerso(128, 128, 0, 47)
        CP48 = New CouleurPerso(255, 128, 0, 48)
        '5ème COULEUR
        CP51 = New CouleurPerso(0, 64, 0, 51)
        CP52 = New CouleurPerso(0, 128, 64, 52)
        CP53 = New CouleurPerso(0, 0, 64, 53)
        CP54 = New CouleurPerso(64, 0, 64, 54)
        CP55 = New CouleurPerso(128, 0, 0, 55)
        CP56 = New CouleurPerso(64, 0, 0, 56)
        CP57 = New CouleurPerso(64, 64, 0, 57)
        CP58 = New CouleurPerso(128, 64, 0, 58)
        '6ème COULEUR
        CP61 = New CouleurPerso(0, 0, 0, 61)
        CP62 = New CouleurPerso(0, 128, 128, 62)
        CP63 = New CouleurPerso(64, 128, 128, 63)
        CP64 = New CouleurPerso(128, 128, 128, 64)
        CP65 = New CouleurPerso(128, 64, 128, 65)
        CP66 = New CouleurPerso(192, 192, 192, 66)
        CP67 = New CouleurPerso(64, 64, 0, 67)
        CP68 = New CouleurPerso(255, 255, 255, 68)
        ' The fourth constructor argument of each entry is its row digit followed by its column
        ' digit, matching the field name, and the array keeps that same order.
        Tableau_Couleurs = New CouleurPerso() {CP11, CP12, CP13, CP14, CP15, CP16, CP17, CP18, CP21, CP22, CP23, CP24, CP25, CP26, CP27, CP28, CP31, CP32, CP33, CP34, CP35, CP36, CP37, CP38, CP41, CP42, CP43, CP44, CP45, CP46, CP47, CP48, CP51, CP52, CP53, CP54, CP55, CP56, CP57, CP58, CP61, CP62, CP63, CP64, CP65, CP66, CP67, CP68}

        ' Default title: black, size 24, empty printed title; the two pens are 1 and 2 pixels
        ' wide.
        Couleur_Titre = Color.Black
        Taille_Titre = 24
        Titre_Imprime = ""
        MyPen1 = New Pen(Color.Black, 1)
        MyPen2 = New Pen(Color.Black, 2)

        'mise en page d'après la zone de travail de l'écran : boutons et titre en haut, dessin dessous
        SystemParametersInfo(SPI_GETWORKAREA, 0, WA, 0)
        B_Offset = 150
        ' Example: a work area from 0 to 1040 in height gives Ligne_Horiz = 960.
        Ligne_Horiz = WA.Bottom - WA.Top - 80
        ' Uses / (floating division) on the half width. With a width of 1920: Min(960-150, 960-40)
        ' = Min(810, 920) = 810.
        rSUP180 = Math.Min(Ligne_Horiz - B_Offset, (WA.Right - WA.Left) / 2 - 40)
        ' \ is integer division, so the centre X is a whole pixel; with 1920 it is 960.
        Centre_Dessin180 = New Point((WA.Right - WA.Left) \ 2, Ligne_Horiz)
        ' With the numbers above, (960-150)/2 = 405.
        rSUP360 = (Ligne_Horiz - B_Offset) / 2
        ' 960-405 = 555, so the circle spans Y 150 to 960, exactly the band below B_Offset.
        Centre_Dessin360 = New Point((WA.Right - WA.Left) \ 2, CInt(Ligne_Horiz - rSUP360))

        'impression
        pd = New Printing.PrintDocument
        ' pd_PrintPage is raised once per page, both for printing and for the preview dialog.
        AddHandler pd.PrintPage, AddressOf Me.pd_PrintPage
        ppd = New PrintPreviewDialog
        ppd.Document = pd
        ' Two separate page settings are kept so one can be changed without altering the other.
        PS_standard = New Printing.PageSettings
        PS_perso = New Printing.PageSettings

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs after the constructor, so the arrays and geometry already exist when preferences are
    ''' loaded and the title is refreshed.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Val returns a Double that is converted to Integer here; empty or non-numeric text gives
        ' 0.
        CadreX = Val(Form2.BoxEspHoriz.Text)
        CadreY = Val(Form2.BoxEspVert.Text)
        TitreX = Val(Form2.BoxTitreHoriz.Text)
        TitreY = Val(Form2.BoxTitreVert.Text)
        ChargePref()
        SetTooltipForm1()
        SetTooltipForm2()
        ' Kept hidden until a drag needs it.
        PBox.Visible = False 'le PBox ne sert qu'au déplacement d'une image
        ActualiseTitre()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose runs even if disposing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on these menu items bind their click handlers.
    ''' </summary>
    Friend WithEvents ToolStripMenuItemTailleDuTITREDeLaPlanche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemJustificationTexte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemMargePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemLigneUnique As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCoeffAngleSeparation As System.Windows.Forms.ToolStripMenuItem
End Class
