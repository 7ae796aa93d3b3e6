' Stand-in for the Syncfusion tools (not served by any registry): TabControlAdv and TabPageAdv are
' TabControl and TabPage, DateTimePickerAdv is a DateTimePicker. The look-only properties that the
' designer sets, the drop-down calendar's among them, are kept as plain values.
Imports System.ComponentModel
Imports System.Globalization

Namespace Syncfusion.Drawing

    Public Enum GradientStyle
        None
        Vertical
    End Enum

    Public Class BrushInfo
        Public Sub New(ByVal style As GradientStyle, ByVal color1 As Color, ByVal color2 As Color)
            Me.Style = style
            Me.BackColor = color1
            Me.ForeColor = color2
        End Sub

        Public ReadOnly Property Style As GradientStyle
        Public ReadOnly Property BackColor As Color
        Public ReadOnly Property ForeColor As Color
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms

    Public Enum VisualStyle
        [Default]
        Office2003
    End Enum

End Namespace

Namespace Syncfusion.Windows.Forms.Tools

    Public Class NavigationButton
        Public Property TransparentImageColor As Color
    End Class

    Public Class TabNavigationControl
        Public ReadOnly Property FirstTabButton As New NavigationButton
        Public ReadOnly Property LastTabButton As New NavigationButton
        Public ReadOnly Property NextPageButton As New NavigationButton
        Public ReadOnly Property NextTabButton As New NavigationButton
        Public ReadOnly Property PreviousPageButton As New NavigationButton
        Public ReadOnly Property PreviousTabButton As New NavigationButton
        Public Property NeedLayout As Boolean
    End Class

    Public Class TabControlAdv
        Inherits TabControl
        Implements ISupportInitialize

        Public ReadOnly Property NavigationControl As New TabNavigationControl

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TabPageAdv
        Inherits TabPage

        Public Property ThemesEnabled As Boolean
    End Class

    Public Class CalendarButton
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property Location As Point
        Public Property Size As Size
        Public Property Font As Font
    End Class

    Public Class MonthCalendarAdv
        Implements ISupportInitialize

        Public Property AllowMultipleSelection As Boolean
        Public Property Culture As CultureInfo
        Public Property DaysFont As Font
        Public Property Dock As DockStyle
        Public Property Font As Font
        Public Property ForeColor As Color
        Public Property HeaderStartColor As Color
        Public Property HeadForeColor As Color
        Public Property Location As Point
        Public Property MaxValue As Date
        Public Property MinValue As Date
        Public Property Name As String
        Public Property Size As Size
        Public Property SizeToFit As Boolean
        Public Property Style As Syncfusion.Windows.Forms.VisualStyle
        Public Property TabIndex As Integer
        Public Property WeekFont As Font
        Public Property WeekInterior As Syncfusion.Drawing.BrushInfo
        Public ReadOnly Property NoneButton As New CalendarButton
        Public ReadOnly Property TodayButton As New CalendarButton

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class DateTimePickerAdv
        Inherits DateTimePicker
        Implements ISupportInitialize

        ''' <summary>
        ''' Unlike Syncfusion's DateTimePickerAdv, whose drop-down shows this calendar, nothing here
        ''' reads it: the drop-down is the inherited DateTimePicker one, so the calendar's settings
        ''' only hold what the designer assigns.
        ''' </summary>
        Public ReadOnly Property Calendar As New MonthCalendarAdv
        Public Property DropDownImage As Image
        Public Property EnableNullDate As Boolean

        ''' <summary>The latest date that can be picked, kept within what DateTimePicker takes.</summary>
        Public Property MaxValue As Date
            Get
                Return MaxDate
            End Get
            Set(ByVal value As Date)
                ' DateTimePicker.MaxDate throws ArgumentOutOfRangeException above MaximumDateTime,
                ' so a larger value such as Date.MaxValue is stored as that maximum instead;
                ' MinValue below does the same at the low end.
                MaxDate = If(value > DateTimePicker.MaximumDateTime, DateTimePicker.MaximumDateTime, value)
            End Set
        End Property

        ''' <summary>The earliest date that can be picked, kept within what DateTimePicker takes.</summary>
        Public Property MinValue As Date
            Get
                Return MinDate
            End Get
            Set(ByVal value As Date)
                MinDate = If(value < DateTimePicker.MinimumDateTime, DateTimePicker.MinimumDateTime, value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
