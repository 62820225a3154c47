Module Beldemex_control
    Public fullstep As Integer
    Public steptimeus As Integer

    Function velocitycalc()
        Dim RevPerSecond As Single
        ' fullstep 0 doubles the time per revolution.
        RevPerSecond = (Motorsetup.fullcpr * (2 - Motorlab.fullstep) * steptimeus) / 1000
        RevPerSecond = RevPerSecond / 60000
        ' Zero or negative time, e.g. fullstep = 2, returns 0 rather than dividing by zero.
        If RevPerSecond <= 0 Then
            RevPerSecond = 0
        Else
            RevPerSecond = 1 / RevPerSecond ' convert to steps per second
        End If
        If RevPerSecond > 120 Then 'motor overspeed test
            RevPerSecond = RevPerSecond
        End If
        Return (RevPerSecond)
    End Function

  
End Module
