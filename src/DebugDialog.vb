''' <summary>
''' The modal dialog that RenmeRix.ShowDiagDialog fills with a controller's setup panel.
''' </summary>
Public Class DebugDialog
    Inherits Form

End Class
