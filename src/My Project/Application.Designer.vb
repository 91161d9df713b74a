Namespace My

    Partial Friend Class MyApplication

        'La fenêtre principale est l'instance par défaut de Form1, celle que Form2 et les
        'gestionnaires de Form1 utilisent.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Planche_Rad.Form1
        End Sub

    End Class

End Namespace
