''' <summary>
''' A settings form for up to four motors whose values live in the controller's memory in one
''' 24-address block per motor. Picking a motor sends read commands through Motorlab and fills the
''' form fields from the replies. The save button writes the field values back with one write
''' command per value. The same address offsets appear in both the read and the save path, so a
''' layout change must be made in both.
''' </summary>
Public Class Motorsetup
    Public motornr, fullcpr, senstype, halfstepmode, maxsupplycur, cwpct, ccwpct As Integer
    Public motornavn As String
    Public motorposition, mpl, mph As Long

    Private Sub Motorsetup_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub Motor_setup_select_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Motor_setup_select.SelectedIndexChanged
        motornr = Motor_setup_select.SelectedIndex + 1
        ' SelectedIndex is -1 when nothing is picked, which gives motornr 0 and stops the handler
        ' here.
        If motornr < 1 Or motornr > 4 Then Exit Sub
        WriRead.Text = "Reading..."
        WriRead.Visible = True
        ' Update repaints the label now, so "Reading..." shows before the serial exchange blocks
        ' the form.
        WriRead.Update()

        Motorlab.SendContCom("M" + Trim(Str(motornr)))
        getmotorconfig(motornr)

        motorname.Text = motornavn
        motorname.Update()

        motorcpr.Text = Trim(Str(fullcpr))
        motorpos.Text = Trim(Str(motorposition))

        ' Motor 2 reads address 56 + 24 = 80 for the CW percent and 81 for the CCW percent.
        cwpct = Motorlab.Readmem("", 56 + 24 * (motornr - 1))
        cwvoltpct.Text = Trim(Str(cwpct))

        ccwpct = Motorlab.Readmem("", 57 + 24 * (motornr - 1))
        ccwvoltpct.Text = Trim(Str(ccwpct))

        supcur.Text = Trim(Str(maxsupplycur))


        ' Codes 0 to 3 pack sensor A or B with half or full step; code 4 selects senABq and clears
        ' both step choices.
        Select Case senstype
            Case 0
                SensAradio.Checked = True
                Halfstepradio.Checked = True
            Case 1
                SensAradio.Checked = True
                Fullstepradio.Checked = True
            Case 2
                SensBradio.Checked = True
                Halfstepradio.Checked = True
            Case 3
                SensBradio.Checked = True
                Fullstepradio.Checked = True
            Case 4
                senABq.Checked = True
                Fullstepradio.Checked = False
                Halfstepradio.Checked = False
        End Select

        WriRead.Visible = False
        WriRead.Update()
    End Sub

    Sub getmotorconfig(ByVal motornr)
        ' hent data fra controllerens nonvolatilte lager, og danner "motorfanen"
        ' vælg hvilken motor der skal kigges på med motornr argumentet

        motornavn = ""
        Dim i As Integer = 1
        Dim readstr As String = ""
        While i <= 10
            ' Builds a list like "R84,R85,...,R93" for motor 2, one read for each of the ten name
            ' characters.
            readstr += "R" + Trim(Str((i - 1) + 60 + 24 * (motornr - 1)))
            If i < 10 Then
                readstr += ","
            End If
            i = i + 1

        End While

        Motorlab.SendContCom(readstr)

        Dim answ As String

        Dim z As Integer = 1

        answ = Motorlab.motorrespons

        Do

            ' Every ":" in the reply marks one value, and the search starts after the previous
            ' match. The 8 characters from the colon are stripped to digits and minus signs, and
            ' the result is turned into a character.
            z = InStr(z + 1, answ, ":", CompareMethod.Binary)

            If z > 0 Then
                Dim cleaned As String
                Dim unsign As String
                cleaned = Mid(answ, z, 8)
                unsign = System.Text.RegularExpressions.Regex.Replace(cleaned, "[^-\d]", "")
                motornavn = motornavn + Chr(Val(unsign))

            End If
        Loop While z > 0

        ' The reply order must match the Select Case below: CPR (double read), supply current
        ' (double read), sensor code, spindle flag, then position (RL at Motorlab.mem).
        readstr = "RD" + Trim(Str(53 + 24 * (motornr - 1))) + ","
        readstr = readstr + "RD" + Trim(Str(58 + 24 * (motornr - 1))) + ","

        readstr = readstr + "R" + Trim(Str(52 + 24 * (motornr - 1))) + ","

        readstr = readstr + "R" + Trim(Str(Motorlab.spinadr + 4 + 5 * (motornr - 1))) + ","

        readstr = readstr + "RL" + Trim(Motorlab.mem(motornr))

        Motorlab.SendContCom(readstr)

        z = 1
        Dim veccount As Integer = 0
        answ = Motorlab.motorrespons

        Do

            z = InStr(z + 1, answ, ":", CompareMethod.Binary)

            If z > 0 Then
                Dim cleaned As String
                Dim unsign As String
                cleaned = Mid(answ, z, 8)
                unsign = System.Text.RegularExpressions.Regex.Replace(cleaned, "[^-\d]", "")
                veccount = veccount + 1
                Select Case veccount
                    Case 1
                        fullcpr = Val(unsign)
                    Case 2
                        maxsupplycur = Val(unsign)
                    Case 3
                        senstype = Val(unsign)
                    Case 4
                        ' Any positive spindle value checks the box.
                        If Val(unsign) > 0 Then spindleapp.Checked = True Else spindleapp.Checked = False
                    Case 5
                        motorposition = Val(unsign)
                End Select
            End If
        Loop While z > 0
        ' Records which motor's values are now loaded.
        Motorlab.curmotorconfig = motornr

    End Sub

    Private Sub Save_motor_config_Click(sender As Object, e As EventArgs) Handles Save_motor_config.Click
        If motornr < 1 Or motornr > 4 Then Exit Sub
        WriRead.Text = "Saving..."
        WriRead.Visible = True
        WriRead.Update()


        Dim ommsg As String
        Dim spindleappinit As Boolean = spindleapp.Checked

        ' Pads with spaces and cuts to exactly 10 characters, so the loop below always finds a
        ' character at positions 1 to 10. For example, "Abc" becomes "Abc" followed by seven
        ' spaces.
        motornavn = Microsoft.VisualBasic.Left(Trim(motorname.Text) + "             ", 10)

        Motorlab.motornames(motornr) = motornavn

        ' Keeps the main window's motor list and label in step with the new name.
        Motorlab.selmot.Items.Item(motornr - 1) = Trim(Str(motornr)) & ": " & motornavn
        Motorlab.MotorID.Text = motornavn

        For i = 1 To 10
            ' Each character goes out as its character code, for example "W65@60" for "A" at motor
            ' 1's first name address.
            ommsg = "W" & Trim(Str(Asc(Mid(motornavn, i, 1)))) _
                         & "@" & Trim(Str((i - 1) + 60 + 24 * (motornr - 1)))
            Motorlab.SendContCom(ommsg)
        Next

        fullcpr = Val(motorcpr.Text)
        ' Clamps the value to 1..65536, so empty or non-numeric text (Val gives 0) becomes 1.
        If fullcpr < 1 Then fullcpr = 1
        If fullcpr > 65536 Then fullcpr = 65536
        ommsg = "WD" & Trim(Str(fullcpr)) _
                         & "@" & Trim(Str(53 + 24 * (motornr - 1)))

        Motorlab.SendContCom(ommsg)

        motorposition = Val(motorpos.Text)

        ' The position goes out with "Z" and no address, unlike the other values.
        ommsg = "Z" & Trim(Str(motorposition))

        Motorlab.SendContCom(ommsg)

        ' Int drops any fraction typed into the field before the value is sent.
        ommsg = "W" & Trim(Str(Int(Val(cwvoltpct.Text)))) _
                         & "@" & Trim(Str(56 + 24 * (motornr - 1)))
        Motorlab.SendContCom(ommsg)

        ommsg = "W" & Trim(Str(Int(Val(ccwvoltpct.Text)))) _
                         & "@" & Trim(Str(57 + 24 * (motornr - 1)))
        Motorlab.SendContCom(ommsg)

        ommsg = "WD" & Trim(Str(Int(Val(supcur.Text)))) _
                         & "@" & Trim(Str(58 + 24 * (motornr - 1)))

        Motorlab.SendContCom(ommsg)


        ' If no sensor option is checked, senstype keeps its last loaded value.
        If SensAradio.Checked = True Then
            If Fullstepradio.Checked = True Then

                senstype = 1
            Else
                senstype = 0
            End If
        End If
        If SensBradio.Checked = True Then
            If Fullstepradio.Checked = True Then
                senstype = 3
            Else
                senstype = 2
            End If
        End If
        If senABq.Checked = True Then
            senstype = 4
        End If

        ommsg = "W" & Trim(Str(senstype)) _
                         & "@" & Trim(Str(52 + 24 * (motornr - 1)))

        Motorlab.SendContCom(ommsg)


        ' Puts back the spindle state taken at the start of the handler.
        spindleapp.Checked = spindleappinit

        ' A checked box is written as 1 and a cleared one as 0.
        If spindleapp.Checked = True Then
            ommsg = "W1" _
                          & "@" & Str(Motorlab.spinadr + 4 + 5 * (motornr - 1))
        Else
            ommsg = "W0" _
                          & "@" & Str(Motorlab.spinadr + 4 + 5 * (motornr - 1))
        End If
        Motorlab.SendContCom(ommsg)

        WriRead.Visible = False
        WriRead.Update()
    End Sub

    Private Sub senABq_CheckedChanged(sender As Object, e As EventArgs) Handles senABq.CheckedChanged
        ' Step mode does not apply to sensor code 4, so both step options are locked while it is
        ' selected.
        If senABq.Checked = True Then
            Halfstepradio.Enabled = False
            Fullstepradio.Enabled = False
        Else
            Halfstepradio.Enabled = True
            Fullstepradio.Enabled = True
        End If
    End Sub
End Class
