' Stand-in for Infragistics.Win (not served by any registry): the appearance types and enums that
' the project's forms set. BackColor and TextHAlign reach the cells they style; the rest is kept.
Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum HAlign
        [Default]
        Left
        Center
        Right
    End Enum

    Public Enum GradientStyle
        None
        Vertical
    End Enum

    Public Class FontData
        Public Property Bold As DefaultableBoolean
    End Class

    Public Class Appearance
        Private ReadOnly style As DataGridViewCellStyle

        Public Sub New()
            Me.New(New DataGridViewCellStyle)
        End Sub

        Friend Sub New(ByVal cellStyle As DataGridViewCellStyle)
            style = cellStyle
        End Sub

        Public Property BackColor As Color
            Get
                Return style.BackColor
            End Get
            Set(ByVal value As Color)
                style.BackColor = value
            End Set
        End Property

        Public Property TextHAlign As HAlign
            Get
                Select Case style.Alignment
                    Case DataGridViewContentAlignment.MiddleLeft : Return HAlign.Left
                    Case DataGridViewContentAlignment.MiddleCenter : Return HAlign.Center
                    Case DataGridViewContentAlignment.MiddleRight : Return HAlign.Right
                End Select
                Return HAlign.Default
            End Get
            Set(ByVal value As HAlign)
                Select Case value
                    Case HAlign.Left : style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case HAlign.Center : style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case HAlign.Right : style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case Else : style.Alignment = DataGridViewContentAlignment.NotSet
                End Select
            End Set
        End Property

        ''' <summary>
        ''' BackColor2, BackGradientStyle, ImageHAlign and FontData.Bold change nothing drawn here,
        ''' whereas in Infragistics they set the gradient, image placement and bold text that are
        ''' painted.
        ''' </summary>
        Public Property BackColor2 As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property ImageHAlign As HAlign
        Public ReadOnly Property FontData As New FontData
    End Class

End Namespace
