Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Planche_Rad

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One thread with a message loop runs every UI test (the My.Forms default instances belong to the
''' thread that makes them); a WinForms timer on it answers the modal dialogs in the order given.
''' </summary>
Public Module Ui
    Private ReadOnly Porteur As Control
    Private ReadOnly Reponses As New Queue(Of Action(Of Form))
    Private ReadOnly Traites As New List(Of Form)
    Private ReadOnly Apercus As New List(Of Form)
    Private ReadOnly Titres As New Dictionary(Of Action(Of Form), String)
    Private ReadOnly Erreurs As New List(Of Exception)
    Private Const Prive As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    ''' <summary>Title and text of each dialog met, in order.</summary>
    Public ReadOnly Vus As New List(Of String)
    Public Courant As Form1
    Public ReadOnly Pref As String = Path.ChangeExtension(Path.GetFullPath(Application.ExecutablePath), "prf")

    Sub New()
        Dim pret As New ManualResetEvent(False)
        Dim c As Control = Nothing
        Dim t As New Thread(Sub()
                                c = New Control()
                                c.CreateControl()
                                Dim h As IntPtr = c.Handle
                                Dim minuteur As New System.Windows.Forms.Timer With {.Interval = 50}
                                AddHandler minuteur.Tick, AddressOf Repondre
                                minuteur.Start()
                                AddHandler Application.ThreadException, Sub(s, e) Erreurs.Add(e.Exception)
                                pret.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        pret.WaitOne()
        Porteur = c
    End Sub

    ''' <summary>Runs the action on the UI thread, answering the dialogs it opens with the answers given.</summary>
    Public Sub Run(action As Action, ParamArray answers As Action(Of Form)())
        Dim erreur As Exception = Nothing
        Dim fait = Porteur.BeginInvoke(New MethodInvoker(
            Sub()
                Reponses.Clear() : Traites.Clear() : Apercus.Clear() : Vus.Clear() : Erreurs.Clear()
                For Each a In answers : Reponses.Enqueue(a) : Next
                Try
                    action()
                    Application.DoEvents()
                Catch ex As TargetInvocationException
                    erreur = ex.InnerException
                Catch ex As Exception
                    erreur = ex
                End Try
            End Sub))
        If Not fait.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("UI thread stuck; seen: " & String.Join(" / ", Vus) & "; errors: " & String.Join(" / ", Erreurs))
        If erreur IsNot Nothing Then ExceptionDispatchInfo.Capture(erreur).Throw()
        If Erreurs.Count > 0 Then ExceptionDispatchInfo.Capture(Erreurs(0)).Throw()
        If Reponses.Count > 0 Then Throw New Exception(Reponses.Count & " dialog(s) never opened; seen: " & String.Join(" / ", Vus))
    End Sub

    Private Sub Repondre(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms
            Dim titre As String = Nothing
            If Reponses.Count > 0 AndAlso Titres.TryGetValue(Reponses.Peek(), titre) AndAlso Not (f.Text & TexteDe(f)).Contains(titre) Then Continue For
            If f.Modal AndAlso f.Visible AndAlso Not Traites.Contains(f) Then
                ' answered at the next tick, once its modal loop runs
                If Not Apercus.Contains(f) Then Apercus.Add(f) : Exit For
                Traites.Add(f)
                ' Mono shows a common dialog again in the same form
                Dim oublie As EventHandler = Nothing
                oublie = Sub(s, a)
                             If f.Visible Then Return
                             Traites.Remove(f) : Apercus.Remove(f)
                             RemoveHandler f.VisibleChanged, oublie
                         End Sub
                AddHandler f.VisibleChanged, oublie
                Vus.Add(f.Text & " | " & TexteDe(f))
                If Reponses.Count > 0 Then
                    ' answered from the message queue, so that the timer ticks again in the dialogs the answer opens
                    Dim reponse = Reponses.Dequeue()
                    Porteur.BeginInvoke(New MethodInvoker(Sub() reponse(f)))
                Else
                    Erreurs.Add(New Exception("unexpected dialog: " & Vus(Vus.Count - 1)))
                    f.Close()
                End If
                Exit For
            End If
        Next
    End Sub

    Private Function TexteDe(f As Control) As String
        Dim champ = f.GetType().GetField("msgbox_text", Prive)
        If champ IsNot Nothing Then Return CStr(champ.GetValue(f))
        Dim s As String = ""
        For Each c As Control In f.Controls
            If TypeOf c Is Label Then s &= c.Text & " "
        Next
        Return s
    End Function

    Private Function Tous(Of T As Control)(parent As Control) As List(Of T)
        Dim l As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then l.Add(CType(c, T))
            l.AddRange(Tous(Of T)(c))
        Next
        Return l
    End Function

    ''' <summary>An answer kept for the dialog whose title or text holds this text.</summary>
    Public Function Pour(titre As String, reponse As Action(Of Form)) As Action(Of Form)
        Titres(reponse) = titre
        Return reponse
    End Function

    ''' <summary>Runs the action after this many milliseconds, from the message loop.</summary>
    Public Sub Apres(ms As Integer, action As Action)
        Dim t As New System.Windows.Forms.Timer With {.Interval = ms}
        AddHandler t.Tick, Sub()
                               t.Dispose()
                               action()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Clicks the dialog's button that bears this text.</summary>
    Public Function Clic(texte As String) As Action(Of Form)
        Return Sub(f) Tous(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = texte).PerformClick()
    End Function

    ''' <summary>Types the text into an InputBox and presses OK.</summary>
    Public Function Saisie(texte As String) As Action(Of Form)
        Return Sub(f)
                   Tous(Of TextBox)(f).First().Text = texte
                   Clic("OK")(f)
               End Sub
    End Function

    ''' <summary>Picks this colour in Form1's colour dialog.</summary>
    Public Function Couleur(c As Color) As Action(Of Form)
        Return Sub(f)
                   Courant.ColorDialog1.Color = c
                   Clic("OK")(f)
               End Sub
    End Function

    ''' <summary>Types the path into a file dialog's name box and presses Open or Save.</summary>
    Public Function Fichier(chemin As String) As Action(Of Form)
        Return Sub(f)
                   Tous(Of ComboBox)(f).First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDown).Text = chemin
                   f.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>Starts the program as a user does: new default instances, Form1 shown.</summary>
    Public Function Demarre(Optional gardePref As Boolean = False) As Form1
        Planche_Rad.My.MyProject.Forms.Form1 = Nothing
        Planche_Rad.My.MyProject.Forms.Form2 = Nothing
        If Not gardePref Then File.Delete(Pref)
        Courant = Planche_Rad.My.MyProject.Forms.Form1
        Courant.Show()
        Application.DoEvents()
        Return Courant
    End Function

    Public ReadOnly Property Prefs As Form2
        Get
            Return Planche_Rad.My.MyProject.Forms.Form2
        End Get
    End Property

    Public Function Champ(Of T)(nom As String) As T
        Return CType(GetType(Form1).GetField(nom, Prive).GetValue(Courant), T)
    End Function

    Public Function Appelle(nom As String, ParamArray args As Object()) As Object
        Return GetType(Form1).GetMethod(nom, Prive).Invoke(Courant, args)
    End Function

    Public Function Part(i As Integer) As Form1.Part
        Return Champ(Of Form1.Part())("Portions")(i)
    End Function

    Public Function Vignette(i As Integer) As Form1.Thumb
        Return Champ(Of Form1.Thumb())("Vignettes")(i)
    End Function

    ''' <summary>Raises a mouse event of Form1 (MouseDown, MouseDoubleClick, MouseMove...) at p.</summary>
    Public Sub Souris(evenement As String, bouton As MouseButtons, p As Point)
        GetType(Control).GetMethod("On" & evenement, Prive).Invoke(Courant, {New MouseEventArgs(bouton, If(evenement = "MouseDoubleClick", 2, 1), p.X, p.Y, 0)})
    End Sub

    ''' <summary>Right-click at p, then the board menu's item.</summary>
    Public Sub Menu(p As Point, item As ToolStripMenuItem)
        Souris("MouseDown", MouseButtons.Right, p)
        item.PerformClick()
    End Sub

    ''' <summary>The middle of part p (of its slot when slot is True) as drawn on the board.</summary>
    Public Function Milieu(p As Integer, Optional slot As Boolean = False) As Point
        Dim n = Champ(Of Integer)("n_choix")
        If Not slot AndAlso Prefs.CheckBoxSens.Checked Then p = n + 1 - p
        Dim plein = Prefs.CheckBox360.Checked
        Dim r = Champ(Of Single)(If(plein, "rSUP360", "rSUP180")) * (1 + Val(Courant.BoxRINF.Text) / 100) / 2
        Dim a = (p - 0.5) * Champ(Of Single)(If(plein, "angle360", "angle180"))
        Dim c = Champ(Of Point)(If(plein, "Centre_Dessin360", "Centre_Dessin180"))
        Return New Point(CInt(c.X + r * Math.Cos(a)), CInt(c.Y - r * Math.Sin(a)))
    End Function

    ''' <summary>The board as Form1's Paint handler draws it, on a bitmap of the screen's size.</summary>
    Public Function Dessine() As Bitmap
        Dim b As New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        Using g = Graphics.FromImage(b)
            g.Clear(Color.White)
            GetType(Control).GetMethod("OnPaint", Prive).Invoke(Courant, {New PaintEventArgs(g, New Rectangle(Point.Empty, b.Size))})
        End Using
        Return b
    End Function

    ''' <summary>Counts the pixels of this colour in a square of side 2*d around p.</summary>
    Public Function Compte(b As Bitmap, p As Point, d As Integer, c As Color) As Integer
        Dim n As Integer
        For x = p.X - d To p.X + d
            For y = p.Y - d To p.Y + d
                If b.GetPixel(x, y).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function
End Module
