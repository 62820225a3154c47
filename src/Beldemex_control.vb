''' <summary>
''' Converts a step period in microseconds to motor speed in revolutions per minute, using counts
''' per revolution from Motorsetup and the step mode from Motorlab.
''' </summary>
Module Beldemex_control
    Public fullstep As Integer
    Public steptimeus As Integer

    Function velocitycalc()
        Dim RevPerMinute As Single
        RevPerMinute = (Motorsetup.fullcpr * (2 - Motorlab.fullstep) * steptimeus) / 1000
        RevPerMinute = RevPerMinute / 60000
        ' A zero or negative period returns 0 rather than dividing by zero.
        If RevPerMinute <= 0 Then
            RevPerMinute = 0
        Else
            RevPerMinute = 1 / RevPerMinute ' convert minutes per revolution to revolutions per minute
        End If
        If RevPerMinute > 120 Then 'motor overspeed test
            RevPerMinute = RevPerMinute
        End If
        Return (RevPerMinute)
    End Function

  
End Module
