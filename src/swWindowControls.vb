Namespace Global.melralin.solutions.swWindowControls

    ''' <summary>
    ''' swPanel adds only ZPanelType to Panel, and both button classes add nothing to Button.
    ''' </summary>
    Public Class swPanel
        Inherits Panel

        Public Property ZPanelType As Integer
    End Class

    Public Class swButton
        Inherits Button
    End Class

    Public Class swButtonGeneric
        Inherits Button
    End Class

End Namespace
