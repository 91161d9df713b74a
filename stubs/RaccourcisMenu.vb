' Stand-in for the shortcut keys of Mono's ToolStripMenuItem (Mono's Windows Forms, built on
' other systems than Windows only): Mono registers a menu item's ShortcutKeys only when they are
' set before the item joins its menu, and the designer sets them after, so the keys of the board's
' context menu (Ctrl+J, Alt+T...) did nothing. Form1 hands such a key to the item that names it.
Partial Class Form1

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        For Each item As ToolStripItem In ContextMenuStrip1.Items
            Dim menu As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
            If menu IsNot Nothing AndAlso menu.Enabled AndAlso menu.ShortcutKeys = keyData Then
                menu.PerformClick()
                Return True
            End If
        Next
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
