Partial Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

End Class
