''' <summary>
''' Lists the keyboard shortcuts that the add-in handles while they are activated.
''' </summary>
Public Class ShortCutsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ShortcutsTB As TextBox
    Friend WithEvents OkBtn As Button

    Public Sub New()
        ' The list text comes from the shortcuts resource. It is shown read-only, with a vertical
        ' scroll bar for text longer than the box.
        ShortcutsTB = New TextBox With {.Name = "ShortcutsTB", .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical,
            .Location = New Point(12, 12), .Size = New Size(400, 260), .Text = My.Resources.shortcuts}
        ' DialogResult OK makes a click close a modal dialog with that result. The AcceptButton
        ' set below makes pressing Enter do the same.
        OkBtn = New Button With {.Name = "OkBtn", .Text = "OK", .Location = New Point(337, 282), .Size = New Size(75, 25), .DialogResult = DialogResult.OK}
        Text = "Keyboard shortcuts"
        ClientSize = New Size(424, 319)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        AcceptButton = OkBtn
        Controls.Add(ShortcutsTB)
        Controls.Add(OkBtn)
    End Sub

End Class
