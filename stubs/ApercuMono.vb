' Stand-in for the paint of Mono's PrintPreviewControl (Mono's Windows Forms, built on other systems
' than Windows only): Mono makes the preview's pages when the open dialog paints, and again at each
' paint that comes while pd_PrintPage asks its percentage, which nests the printing until Mono
' crashes. Here the pages are made once, before the preview dialog shows.
Partial Class Form1

    Private Sub ApercuMono(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        AddHandler ppd.Load, Sub()
                                 ppd.PrintPreviewControl.InvalidatePreview()
                                 Using b As New Bitmap(1, 1)
                                     ppd.PrintPreviewControl.DrawToBitmap(b, New Rectangle(0, 0, 1, 1))
                                 End Using
                             End Sub
    End Sub

End Class
