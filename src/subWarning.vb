''' <summary>
''' Builds the form's controls through InitializeComponent when constructed.
''' </summary>
Public Class subWarning

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

End Class
