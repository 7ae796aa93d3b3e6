Imports System.Configuration

Namespace Global.RENVOBEX.DAC

    ''' <summary>
    ''' The program's data access: where the dispatch database is.
    ''' </summary>
    Public Class Connection
        ''' <summary>
        ''' The connection string named RENVOBEX in the program's config file.
        ''' </summary>
        Public ReadOnly Property Value As String
            Get
                Return ConfigurationManager.ConnectionStrings("RENVOBEX").ConnectionString
            End Get
        End Property
    End Class

End Namespace
