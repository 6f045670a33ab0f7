''' <summary>
''' Construction runs the base constructor first, then InitializeComponent.
''' </summary>
Public Class YesNoCancel

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
