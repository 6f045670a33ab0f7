''' <summary>
''' Runs one test case per button (Yes, No, Cancel), checking that the dialog's result matches the
''' button named.
''' </summary>
Public Class YesNoCancelTests
    Inherits Fixture

    <Theory>
    <InlineData("Yes", DialogResult.Yes)>
    <InlineData("No", DialogResult.No)>
    <InlineData("Cancel", DialogResult.Cancel)>
    Public Sub EachButtonClosesTheDialogWithItsAnswer(ByVal Button As String, ByVal Expected As DialogResult)
        Dim dialog As New YesNoCancel
        ' Answer must come before ShowDialog, because ShowDialog blocks until the dialog closes.
        Answer(Button)
        Assert.Equal(Expected, dialog.ShowDialog())
    End Sub

End Class
