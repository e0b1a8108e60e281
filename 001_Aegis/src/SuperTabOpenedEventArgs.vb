' Event arguments that carry one super tab item to handlers.
Imports DevComponents.DotNetBar

Public Class SuperTabOpenedEventArgs
    Inherits EventArgs

    Public Property SupertabItem As SuperTabItem

End Class
