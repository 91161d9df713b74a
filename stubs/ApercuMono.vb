' Stand-in for parts of Mono's PrintPreviewControl and PrintPreviewDialog (Mono's Windows Forms,
' built on other systems than Windows only):
' - Mono makes the preview's pages when the open dialog paints, and again at each paint that comes
'   while pd_PrintPage asks its percentage, which nests the printing until Mono crashes. Here the
'   pages are made once, before the preview dialog shows.
' - Mono's preview prints through the controller left in pd.PrintController (PrintDialog's, which
'   goes to the printer) and leaves its own there, so the next pd.Print() drew into a preview. pd
'   gets a StandardPrintController before the pages are made and when the preview closes.
' - Mono's print button of the preview does nothing; here it prints the document.
Partial Class Form1

    Private Sub ApercuMono(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        AddHandler ppd.Load, Sub()
                                 pd.PrintController = New Printing.StandardPrintController
                                 ppd.PrintPreviewControl.InvalidatePreview()
                                 Using b As New Bitmap(1, 1)
                                     ppd.PrintPreviewControl.DrawToBitmap(b, New Rectangle(0, 0, 1, 1))
                                 End Using
                             End Sub
        AddHandler ppd.FormClosed, Sub() pd.PrintController = New Printing.StandardPrintController
        For Each barre As ToolBar In ppd.Controls.OfType(Of ToolBar)()
            AddHandler barre.ButtonClick, Sub(s, b)
                                              If b.Button IsNot barre.Buttons(0) Then Return
                                              pd.PrintController = New Printing.StandardPrintController
                                              pd.Print()
                                          End Sub
        Next
    End Sub

End Class
