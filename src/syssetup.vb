''' <summary>
''' Setup form for the driver's stored parameters. Values are read from controller memory on every
''' activation and written back only on Save. Restore EEPROM rewrites addresses 0 to 255 from a fixed
''' table.
''' </summary>
Public Class syssetup

    Private Sub syssetup_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Update()

        setupaction.Text = "Loading parameters..."
        setupaction.Visible = True
        ' Update repaints the label at once, because the blocking reads below would otherwise run
        ' before it is ever drawn.
        setupaction.Update()

        ' Str puts a leading space before non-negative numbers, so Trim leaves only the digits.
        ' The "D" reads use addresses 2, 4, 6, 12, 14 and 16, which are two apart. Save writes
        ' each of these back to the same address with the matching "WD" command.
        maxpbox.Text = Trim(Str(Motorlab.Readmem("D", 2)))
        vsbox.Text = Trim(Str(Motorlab.Readmem("D", 16)))

        maxstepbox.Text = Trim(Str(Motorlab.Readmem("D", 12)))
        minstepbox.Text = Trim(Str(Motorlab.Readmem("D", 14)))

        micplbox.Text = Trim(Str(Motorlab.Readmem("D", 4)))
        micintbox.Text = Trim(Str(Motorlab.Readmem("D", 6)))

        ' These four reads use the empty prefix on the consecutive addresses 18 to 21. Save writes
        ' them back with the plain "W" command, so keep the prefix and the address in step on both
        ' sides if one moves.
        vubox.Text = Trim(Str(Motorlab.Readmem("", 18)))
        subox.Text = Trim(Str(Motorlab.Readmem("", 19)))
        vdbox.Text = Trim(Str(Motorlab.Readmem("", 20)))
        sdbox.Text = Trim(Str(Motorlab.Readmem("", 21)))

        ' restoreprogress is used only as a progress line during the restore.
        restoreprogress.Visible = False
        ' The status label is hidden with its own Update only after all ten reads have returned.
        setupaction.Visible = False
        setupaction.Update()
    End Sub

    ''' <summary>
    ''' The ten box values are sent as separate commands, each "WD&lt;text&gt;@&lt;address&gt;" or
    ''' "W&lt;text&gt;@&lt;address&gt;". For example, 500 in maxpbox becomes "WD500@2". The text is
    ''' only trimmed, and nothing is read back afterwards, so the boxes keep showing what was typed.
    ''' </summary>
    Private Sub sysparsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sysparsave.Click
        setupaction.Text = "Saving parameters..."
        setupaction.Visible = True
        setupaction.Update()

        ' Each box's prefix and address must match its read in syssetup_Activated. Otherwise the
        ' value would be saved to an address this form never reads back into that box.
        Motorlab.SendContCom("WD" & Trim(maxpbox.Text) & "@2")
        Motorlab.SendContCom("WD" & Trim(vsbox.Text) & "@16")

        Motorlab.SendContCom("WD" & Trim(maxstepbox.Text) & "@12")
        Motorlab.SendContCom("WD" & Trim(minstepbox.Text) & "@14")

        Motorlab.SendContCom("WD" & Trim(micplbox.Text) & "@4")
        Motorlab.SendContCom("WD" & Trim(micintbox.Text) & "@6")

        Motorlab.SendContCom("W" & Trim(vubox.Text) & "@18")
        Motorlab.SendContCom("W" & Trim(subox.Text) & "@19")
        Motorlab.SendContCom("W" & Trim(vdbox.Text) & "@20")
        Motorlab.SendContCom("W" & Trim(sdbox.Text) & "@21")

        ' The label is hidden only after the last send call has returned.
        setupaction.Visible = False
        setupaction.Update()
    End Sub

    ''' <summary>
    ''' The 256-entry table is written to addresses 0 to 255 in comma-joined batches. There are 51
    ''' commands of five addresses each, covering 0 to 254, and the last command also carries 255.
    ''' </summary>
    Private Sub restoreeeprom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles restoreeeprom.Click
        Dim command As String
        ' VB array bounds are inclusive, so this array has 256 elements, indexed 0 to 255, one per
        ' address.
        Dim menubyte(255) As Integer
        Dim subset As String
        ' Holds the Lognone check state so it can be put back after the restore.
        Dim seensave As Boolean

        ' Each index is the address its value is written to. Editing an entry changes what Restore
        ' EEPROM writes at that address.
        menubyte(0) = 1
        menubyte(1) = 3
        menubyte(2) = 208
        menubyte(3) = 7
        menubyte(4) = 88
        menubyte(5) = 0
        menubyte(6) = 33
        menubyte(7) = 1
        menubyte(8) = 142
        menubyte(9) = 1
        menubyte(10) = 88
        menubyte(11) = 2
        menubyte(12) = 64
        menubyte(13) = 31
        menubyte(14) = 208
        menubyte(15) = 7
        menubyte(16) = 38
        menubyte(17) = 11
        menubyte(18) = 0
        menubyte(19) = 0
        menubyte(20) = 0
        menubyte(21) = 30
        menubyte(22) = 0
        menubyte(23) = 0
        menubyte(24) = 0
        menubyte(25) = 0
        menubyte(26) = 255
        menubyte(27) = 255
        menubyte(28) = 255
        menubyte(29) = 255
        menubyte(30) = 255
        menubyte(31) = 255
        menubyte(32) = 255
        menubyte(33) = 255
        menubyte(34) = 255
        menubyte(35) = 255
        menubyte(36) = 255
        menubyte(37) = 255
        menubyte(38) = 255
        menubyte(39) = 255
        menubyte(40) = 255
        menubyte(41) = 255
        menubyte(42) = 255
        menubyte(43) = 255
        menubyte(44) = 255
        menubyte(45) = 255
        menubyte(46) = 255
        menubyte(47) = 255
        menubyte(48) = 26
        menubyte(49) = 65
        menubyte(50) = 4
        menubyte(51) = 52
        menubyte(52) = 2
        menubyte(53) = 200
        menubyte(54) = 0
        menubyte(55) = 100
        menubyte(56) = 100
        menubyte(57) = 100
        menubyte(58) = 244
        menubyte(59) = 1
        menubyte(60) = 78
        menubyte(61) = 111
        menubyte(62) = 116
        menubyte(63) = 32
        menubyte(64) = 117
        menubyte(65) = 115
        menubyte(66) = 101
        menubyte(67) = 100
        menubyte(68) = 32
        menubyte(69) = 32
        menubyte(70) = 255
        menubyte(71) = 255
        menubyte(72) = 6
        menubyte(73) = 18
        menubyte(74) = 186
        menubyte(75) = 86
        menubyte(76) = 3
        menubyte(77) = 200
        menubyte(78) = 0
        menubyte(79) = 100
        menubyte(80) = 100
        menubyte(81) = 100
        menubyte(82) = 244
        menubyte(83) = 1
        menubyte(84) = 78
        menubyte(85) = 111
        menubyte(86) = 116
        menubyte(87) = 32
        menubyte(88) = 117
        menubyte(89) = 115
        menubyte(90) = 101
        menubyte(91) = 100
        menubyte(92) = 32
        menubyte(93) = 32
        menubyte(94) = 255
        menubyte(95) = 255
        menubyte(96) = 30
        menubyte(97) = 92
        menubyte(98) = 139
        menubyte(99) = 192
        menubyte(100) = 1
        menubyte(101) = 70
        menubyte(102) = 0
        menubyte(103) = 170
        menubyte(104) = 100
        menubyte(105) = 100
        menubyte(106) = 44
        menubyte(107) = 1
        menubyte(108) = 85
        menubyte(109) = 112
        menubyte(110) = 112
        menubyte(111) = 101
        menubyte(112) = 114
        menubyte(113) = 32
        menubyte(114) = 68
        menubyte(115) = 101
        menubyte(116) = 99
        menubyte(117) = 107
        menubyte(118) = 255
        menubyte(119) = 255
        menubyte(120) = 237
        menubyte(121) = 177
        menubyte(122) = 144
        menubyte(123) = 106
        menubyte(124) = 1
        menubyte(125) = 70
        menubyte(126) = 0
        menubyte(127) = 150
        menubyte(128) = 87
        menubyte(129) = 87
        menubyte(130) = 44
        menubyte(131) = 1
        menubyte(132) = 76
        menubyte(133) = 111
        menubyte(134) = 119
        menubyte(135) = 101
        menubyte(136) = 114
        menubyte(137) = 32
        menubyte(138) = 68
        menubyte(139) = 101
        menubyte(140) = 99
        menubyte(141) = 107
        menubyte(142) = 255
        menubyte(143) = 255
        menubyte(144) = 255
        menubyte(145) = 255
        menubyte(146) = 255
        menubyte(147) = 255
        menubyte(148) = 255
        menubyte(149) = 255
        menubyte(150) = 255
        menubyte(151) = 255
        menubyte(152) = 255
        menubyte(153) = 255
        menubyte(154) = 255
        menubyte(155) = 255
        menubyte(156) = 255
        menubyte(157) = 255
        menubyte(158) = 255
        menubyte(159) = 255
        menubyte(160) = 160
        menubyte(161) = 255
        menubyte(162) = 255
        menubyte(163) = 255
        menubyte(164) = 255
        menubyte(165) = 255
        menubyte(166) = 255
        menubyte(167) = 255
        menubyte(168) = 255
        menubyte(169) = 255
        menubyte(170) = 255
        menubyte(171) = 255
        menubyte(172) = 255
        menubyte(173) = 255
        menubyte(174) = 255
        menubyte(175) = 255
        menubyte(176) = 255
        menubyte(177) = 255
        menubyte(178) = 255
        menubyte(179) = 255
        menubyte(180) = 255
        menubyte(181) = 255
        menubyte(182) = 255
        menubyte(183) = 255
        menubyte(184) = 255
        menubyte(185) = 255
        menubyte(186) = 255
        menubyte(187) = 255
        menubyte(188) = 255
        menubyte(189) = 255
        menubyte(190) = 255
        menubyte(191) = 255
        menubyte(192) = 255
        menubyte(193) = 255
        menubyte(194) = 255
        menubyte(195) = 255
        menubyte(196) = 255
        menubyte(197) = 255
        menubyte(198) = 255
        menubyte(199) = 255
        menubyte(200) = 255
        menubyte(201) = 255
        menubyte(202) = 255
        menubyte(203) = 255
        menubyte(204) = 255
        menubyte(205) = 255
        menubyte(206) = 255
        menubyte(207) = 255
        menubyte(208) = 208
        menubyte(209) = 255
        menubyte(210) = 255
        menubyte(211) = 255
        menubyte(212) = 255
        menubyte(213) = 255
        menubyte(214) = 255
        menubyte(215) = 255
        menubyte(216) = 255
        menubyte(217) = 255
        menubyte(218) = 255
        menubyte(219) = 255
        menubyte(220) = 255
        menubyte(221) = 255
        menubyte(222) = 255
        menubyte(223) = 255
        menubyte(224) = 255
        menubyte(225) = 255
        menubyte(226) = 255
        menubyte(227) = 255
        menubyte(228) = 255
        menubyte(229) = 255
        menubyte(230) = 255
        menubyte(231) = 255
        menubyte(232) = 255
        menubyte(233) = 255
        menubyte(234) = 255
        menubyte(235) = 255
        menubyte(236) = 255
        menubyte(237) = 255
        menubyte(238) = 255
        menubyte(239) = 255
        menubyte(240) = 255
        menubyte(241) = 255
        menubyte(242) = 255
        menubyte(243) = 1
        menubyte(244) = 255
        menubyte(245) = 232
        menubyte(246) = 3
        menubyte(247) = 0
        menubyte(248) = 0
        menubyte(249) = 1
        menubyte(250) = 232
        menubyte(251) = 3
        menubyte(252) = 0
        menubyte(253) = 0
        menubyte(254) = 1
        menubyte(255) = 255

        ' subset is rebuilt for every address before it is used, so this starting value is never
        ' sent.
        subset = ""
        seensave = Motorlab.Lognone.Checked
        ' Lognone is forced on for all 51 sends and is only set back after the last one.
        Motorlab.Lognone.Checked = True

        ' The progress line is shown only for the restore; syssetup_Activated hides it again.
        restoreprogress.Visible = True
        ' c2 runs 0, 5, ..., 250, which is 51 passes. Each pass builds one command for addresses
        ' c2 to c2+4.
        For c2 = 0 To 250 Step 5
            ' The command starts with the entry for c2 itself. For c2 = 0 the finished command is
            ' "W1@0,W3@1,W208@2,W7@3,W88@4".
            command = "W" & Trim(Str(menubyte(c2))) & "@" & Trim(Str(c2))
            ' restoreprogress shows the entry just added to the command, which may not have been sent
            ' yet. Update repaints it because the loop holds the UI thread.
            restoreprogress.Text = "Memory#" & Str(c2) & " =" & Str(menubyte(c2))
            restoreprogress.Update()
            ' c3 appends the four following addresses. The highest index reached is 254, when c2 =
            ' 250, so the loop stays inside the array.
            For c3 = 1 To 4
                subset = "W" & Trim(Str(menubyte(c2 + c3))) & "@" & Trim(Str(c2 + c3))
                restoreprogress.Text = "Memory#" & Str(c2 + c3) & " =" & Str(menubyte(c2 + c3))
                restoreprogress.Update()
                command = command & "," & subset
            Next
            ' The inner loop ends at 254, so address 255 is added here to the final command only.
            ' That command then holds six entries, for addresses 250 to 255.
            If c2 = 250 Then
                subset = "W" & Trim(Str(menubyte(255))) & "@" & Trim(Str(255))
                restoreprogress.Text = "Memory#" & Str(255) & " =" & Str(menubyte(255))
                restoreprogress.Update()
                command = command & "," & subset
            End If
            ' Each command is sent once all its entries are joined, by which point the progress
            ' line shows the last of them.
            Motorlab.SendContCom(command)
        Next
        ' Lognone goes back to the state saved before the restore began.
        Motorlab.Lognone.Checked = seensave
        ' The progress line is hidden after all 51 commands have been sent.
        restoreprogress.Visible = False

    End Sub

End Class
