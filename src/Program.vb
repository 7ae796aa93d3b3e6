''' <summary>The start: opens the tool's window.</summary>
Module Program
    Sub Main()
        Application.Run(New frmTroubleShoot)
    End Sub
End Module
