' Stand-in for the twin stepper-motor controller on the far side of the USB-serial chip (a device
' that can't be had here), written from the program's callers as ../shared/CONTROLLER.md sets out.
' It keeps 256 bytes of memory, runs the command lines written to it and queues their replies.
Imports System.Text
Imports System.Text.RegularExpressions

Public Class Controller
    ' The factory image: the same 256 values that System Parameters' Restore EEPROM writes.
    Private Const Factory As String = "1,3,208,7,88,0,33,1,142,1,88,2,64,31,208,7,38,11,0,0,0,30,0,0,0,0,255,255,255,255,255,255," & _
        "255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,26,65,4,52,2,200,0,100,100,100,244,1,78,111,116,32," & _
        "117,115,101,100,32,32,255,255,6,18,186,86,3,200,0,100,100,100,244,1,78,111,116,32,117,115,101,100,32,32,255,255," & _
        "30,92,139,192,1,70,0,170,100,100,44,1,85,112,112,101,114,32,68,101,99,107,255,255,237,177,144,106,1,70,0,150," & _
        "87,87,44,1,76,111,119,101,114,32,68,101,99,107,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255," & _
        "160,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255," & _
        "255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,208,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255," & _
        "255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,255,1,255,232,3,0,0,1,232,3,0,0,1,255"

    Private ReadOnly memory(255) As Byte
    Private ReadOnly micro(4) As Long
    Private ReadOnly sensor(4) As Integer
    Private ReadOnly travelled(4) As Long
    Private ReadOnly output As New StringBuilder
    Private analog As Integer
    Private hold As Boolean

    ' The timed line (D): its repeated commands, the runs asked for and done, and its clock.
    Private timedBody As String()
    Private timedRuns, timedDone, timedMs As Integer
    Private ReadOnly timedClock As New Diagnostics.Stopwatch

    Public Sub New()
        Dim values() As String = Factory.Split(","c)
        For a As Integer = 0 To 255
            memory(a) = CByte(values(a))
        Next
        For n As Integer = 1 To 4
            micro(n) = Pulse() \ 2
            UpdateSensor(n)
        Next
    End Sub

    Public Function Pending() As Integer
        Advance()
        Return output.Length
    End Function

    Public Function Take(ByVal count As Integer) As String
        Advance()
        Dim text As String = output.ToString(0, Math.Min(count, output.Length))
        output.Remove(0, text.Length)
        Return text
    End Function

    Public Sub Purge()
        Advance()
        EndTimed(False)
        output.Clear()
    End Sub

    ''' <summary>DTR raised: a timed line still running ends here, with its prompt.</summary>
    Public Sub RaiseDtr()
        Advance()
        EndTimed(True)
    End Sub

    Public Sub Receive(ByVal text As String)
        Advance()
        EndTimed(False)
        For Each line As String In text.Split(Chr(13))
            If line <> "" Then RunLine(line)
        Next
    End Sub

    Private Sub RunLine(ByVal line As String)
        Dim commands() As String = line.Split(","c)
        Dim body As New List(Of String)
        Dim runs As Long = 1
        Dim ms As Long = -1
        Dim seenX As Boolean = False
        output.Append(line & vbCrLf)
        analog = 0
        For Each command As String In commands
            Dim name As String = Nothing, arg As String = Nothing, value As Long
            Split(command, name, arg)
            If (name = "X" Or name = "D") And Not Number(arg, value) Then
                Result("Syntax error")
            ElseIf name = "X" And Not seenX Then
                seenX = True
                runs = value
            ElseIf name = "D" Then
                ms = Math.Max(1, value)
            ElseIf Not seenX Then
                body.Add(command)
            End If
        Next
        If ms >= 0 Then
            timedBody = body.ToArray()
            timedRuns = CInt(Math.Max(runs, 1))
            timedDone = 0
            timedMs = CInt(ms)
            timedClock.Restart()
            Return
        End If
        For run As Long = 1 To Math.Max(runs, 1)
            For Each command As String In body
                Execute(command)
            Next
        Next
        output.Append(">")
    End Sub

    ''' <summary>Runs the timed line's runs that are due by now; the last one ends the reply.</summary>
    Private Sub Advance()
        If timedBody Is Nothing Then Return
        Dim due As Long = Math.Min(timedRuns, timedClock.ElapsedMilliseconds \ timedMs)
        While timedDone < due
            For Each command As String In timedBody
                Execute(command)
            Next
            timedDone += 1
        End While
        If timedDone >= timedRuns Then EndTimed(True)
    End Sub

    Private Sub EndTimed(ByVal prompt As Boolean)
        If timedBody Is Nothing Then Return
        timedBody = Nothing
        If prompt Then output.Append(">")
    End Sub

    Private Sub Execute(ByVal command As String)
        Dim name As String = Nothing, arg As String = Nothing
        Dim value, address As Long
        Split(command, name, arg)
        Select Case name
            Case "P"
                Result("*** Stand-in twin controller v1.0 by stubs. Ready for commands")
            Case "R", "RD", "RL"
                Dim width As Integer = If(name = "R", 1, If(name = "RD", 2, 4))
                If Not Number(arg, address) OrElse Not Fits(address, width) Then
                    Result("Syntax error")
                ElseIf width = 4 Then
                    Result("Mem " & address & ": " & BitConverter.ToInt32(memory, CInt(address)))
                Else
                    Result("Mem " & address & ": " & Read(CInt(address), width))
                End If
            Case "W", "WD"
                Dim width As Integer = If(name = "W", 1, 2)
                Dim parts() As String = arg.Split("@"c)
                If parts.Length <> 2 OrElse Not Number(parts(0), value) OrElse Not Number(parts(1), address) _
                    OrElse value < 0 OrElse value >= 256 ^ width OrElse Not Fits(address, width) Then
                    Result("Syntax error")
                Else
                    memory(CInt(address)) = CByte(value Mod 256)
                    If width = 2 Then memory(CInt(address) + 1) = CByte(value \ 256)
                End If
            Case "M", "A"
                If Not Number(arg, value) OrElse value < 1 OrElse value > 4 Then
                    Result("Syntax error")
                ElseIf name = "M" Then
                    memory(1) = CByte(value)
                Else
                    analog = CInt(value)
                End If
            Case "Z"
                If arg.Trim() = "" Then arg = "0"
                If Number(arg, value) Then SetPosition(Motor(), value) Else Result("Syntax error")
            Case "S", "G"
                If Not Number(arg, value) Then
                    Result("Syntax error")
                ElseIf name = "S" Then
                    Move(value)
                Else
                    Move(value - Position(Motor()))
                End If
            Case "U", "UN", "UP"
                If Number(arg, value) Then Micropulses(name, value) Else Result("Syntax error")
            Case "Q"
                If arg.Trim() = "" Or arg.Trim() = "-" Then hold = (arg.Trim() = "") Else Result("Syntax error")
            Case Else
                Result("Syntax error")
        End Select
    End Sub

    Private Sub Move(ByVal steps As Long)
        Dim n As Integer = Motor()
        Dim start As Long = Position(n)
        Dim vs As Integer = Read(16, 2)
        Dim moved As Long = steps
        Dim timeout As Boolean = vs < 1000
        If timeout Then
            moved = 0
        ElseIf memory(239 + 5 * (n - 1)) <> 0 And travelled(n) + steps > 2000 Then
            moved = Math.Max(0, 2000 - travelled(n))
            timeout = True
        End If
        travelled(n) += moved
        SetPosition(n, start + moved)
        micro(n) += moved * Pulse()
        UpdateSensor(n)
        Result("Start pos: " & start & " for " & steps & " steps")
        Result("End   pos: " & (start + moved) & " for " & steps & " steps")
        Result("Steptime(us)= " & If(vs < 1000, 0, Math.Max(Read(14, 2), 10000000 \ vs)))
        Result("Sensor: " & sensor(n))
        Result("Current mA= " & vs * memory(24 * (n + 1) + If(steps >= 0, 8, 9)) \ 1000)
        If timeout Then Result("Time out!")
    End Sub

    ''' <summary>U, UN and UP: micropulses one at a time; UN stops at sensor 0, UP at sensor 1.</summary>
    Private Sub Micropulses(ByVal name As String, ByVal count As Long)
        Dim n As Integer = Motor()
        Dim target As Integer = If(name = "UN", 0, If(name = "UP", 1, -1))
        Dim moved As Long = 0
        While moved < Math.Abs(count) And sensor(n) <> target
            If Pulse() > 0 Then micro(n) += Math.Sign(count)
            UpdateSensor(n)
            moved += 1
        End While
        Result("Micropulses: " & moved)
        If analog > 0 Then
            Dim k As Long = Pulse()
            Dim amplitude As Integer = 2500 * memory(24 * (analog + 1) + 7) \ 255
            Result("mV: " & If(k = 0, 0, CInt(Math.Round(amplitude * Math.Sin(Math.PI * micro(analog) / k)))))
        End If
        Result("Sensor: " & sensor(n))
    End Sub

    ''' <summary>Micropulses in one step: K = 500000000 \ (length * VS), 0 where either is 0.</summary>
    Private Function Pulse() As Long
        Dim product As Long = CLng(Read(4, 2)) * Read(16, 2)
        If product = 0 Then Return 0
        Return Math.Max(1, 500000000 \ product)
    End Function

    ''' <summary>The sensor switch with its hysteresis over the micro-position.</summary>
    Private Sub UpdateSensor(ByVal n As Integer)
        Dim k As Long = Pulse()
        If k = 0 Then Return
        Dim h As Long = k \ 8
        Dim x As Long = ((micro(n) Mod (2 * k)) + 2 * k) Mod (2 * k)
        If h < x And x < k - h Then sensor(n) = 1
        If k + h < x And x < 2 * k - h Then sensor(n) = 0
    End Sub

    Private Function Motor() As Integer
        If memory(1) < 1 Or memory(1) > 4 Then Return 1
        Return memory(1)
    End Function

    Private Function Position(ByVal n As Integer) As Long
        Return BitConverter.ToInt32(memory, 24 * (n + 1))
    End Function

    Private Sub SetPosition(ByVal n As Integer, ByVal value As Long)
        Array.Copy(BitConverter.GetBytes(value), 0, memory, 24 * (n + 1), 4)
    End Sub

    Private Function Read(ByVal address As Integer, ByVal width As Integer) As Integer
        Return If(width = 1, memory(address), BitConverter.ToUInt16(memory, address))
    End Function

    Private Shared Function Fits(ByVal address As Long, ByVal width As Integer) As Boolean
        Return address >= 0 And address + width <= 256
    End Function

    Private Sub Result(ByVal line As String)
        output.Append(line & vbLf)
    End Sub

    Private Shared Sub Split(ByVal command As String, ByRef name As String, ByRef arg As String)
        Dim parts As Match = Regex.Match(command.ToUpper(), "^\s*([A-Z]*)(.*)$")
        name = parts.Groups(1).Value
        arg = parts.Groups(2).Value
    End Sub

    Private Shared Function Number(ByVal text As String, ByRef value As Long) As Boolean
        Return Regex.IsMatch(text, "^\s*[+-]?\d{1,10}\s*$") AndAlso Long.TryParse(text.Trim(), value)
    End Function
End Class
