''' <summary>
''' The add-in and the runtime's factory, reachable from every class.
''' </summary>
Friend NotInheritable Partial Class Globals

    Private Sub New()
    End Sub

    Friend Shared Property ThisAddIn As Global.FenroLix.ThisAddIn

    Friend Shared Property Factory As Global.Microsoft.Office.Tools.Factory

End Class
