''' <summary>
''' The library's example: a form holding one FarbComboBox that takes the chosen color as its own.
''' </summary>
Public Class ExampleForm
    Inherits Form

    WithEvents Farben As New FarbComboBox.FarbComboBox

    Sub New()
        Controls.Add(Farben)
    End Sub

    Private Sub Farben_SelectedColorChange(ByVal sender As Object, ByVal e As FarbComboBox.ColorChangeEventArgs) Handles Farben.SelectedColorChange
        BackColor = e.SelectedColor
    End Sub

    Shared Sub Main()
        Application.Run(New ExampleForm)
    End Sub

End Class
