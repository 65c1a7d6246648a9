Imports System.IO

Partial Public Class frmDFWEBCfg
    Inherits System.Windows.Forms.Form

    ' Initialisation of the various peripherals
    Private Sub InitModules()

        ' Code 0 marks an unoccupied slot. The colouring loops skip it because a zero Byte tests
        ' False.
        DFName(0) = "-"

        ' ########DF4I#################################### old SIL media 62 I (12DC+50AC)
        DFName(65) = "DF4I"
        ' ########DFTA/N#################################### old SIL media 13 (13NTC)
        DFName(24) = "DFTA/N"
        ' ########DFTA/E#################################### old SIL media 13 (13ELEM)
        DFName(40) = "DFTA/E"
        ' ########DFIR#################################### old SIL media 13 (13IREG)
        DFName(21) = "DFIR"
        ' ########DFWRX#################################### old SIL media 62 (12DC+50AC)
        DFName(161) = "DFWRX"
        ' ########DFLUX#################################### old SIL media 62 (12DC+50AC)
        DFName(248) = "DFLUX"

        ' #######DFCk 3################################### old SIL media 14
        DFName(113) = "DFCK 3"
        ' #######DFANA################################### old SIL media 14
        DFName(121) = "DFANA"

        ' #######DFDIN 16################################### old SIL media 19 (community 10DC's)
        DFName(16) = "DFDIN 16"
        ' #######DFAIN 16################################### old SIL media 21 (community 10DC's)
        DFName(48) = "DFAIN 16"

        ' #######DF8I################################### old SIL media 20 I (12DC+50AC)
        DFName(145) = "DF8I"
        ' #######DFAI################################### old SIL media 20 I (12DC+50AC)
        DFName(136) = "DFAI"

        ' #######ARCS-D############################
        DFName(129) = "ARCS-D"
        ' #######DFLS############################
        DFName(25) = "DFLS"    ' LS4
        ' Two type codes show the same name. ConfInp and ConfOut still keep the real code.
        DFName(41) = "DFLS"    ' LS16

        ' ########DFGSM#####################################
        DFName(85) = "DFGSM"
        ' ########DFGSM 3#####################################
        DFName(165) = "DFGSM 3"
        ' ########DFRHT#####################################
        DFName(232) = "DFRHT"

        ' ########DFTZ#####################################
        DFName(89) = "DFTZ"
        ' ########DFTZ#####################################
        DFName(105) = "DFTZ"

        ' #######DF8IT####################################### old SIL media 30 I (12DC+50AC)
        DFName(181) = "DF8IT"
        ' #######DF8IT (CT)####################################### old SIL media 30 I (12DC+50AC)
        DFName(197) = "DF8IT (CT)"

        ' #######DF8IT (CT)####################################### old SIL media 30 I (12DC+50AC)
        DFName(197) = "DF8IT (CT)"

        ' #######DMETEO####################################### old SIL media 53 (12DC+50AC)
        DFName(191) = "DFMETEO"

        ' #######DF4RP/I####################################### SIL media 38 I (12DC+50AC)
        DFName(130) = "DF4RP/I"

        ' #######DFTP/I####################################### SIL media 34 I (12DC+50AC)
        DFName(68) = "DFTP/I"

        ' #######DF4IL####################################### SIL media 45 (12DC+50AC)
        DFName(117) = "DF4IL"

        ' #######DFIGLASS####################################### SIL media A00
        DFName(217) = "DFIGLASS"

        ' #######DFCP#########SIL media 47 (12DC+50AC)##############################
        DFName(127) = "DFCP"   'A and B versions have same code

        ' #######DF4RI####################################### old SIL media 08 I (12DC+50AC)
        DFName(74) = "DF4RI"
        ' #######DF4RI (TP)###################################################EM
        DFName(90) = "DF4RI (TP)"

        ' #######DFArt#################################### old SIL media 58 I (12DC+50AC)
        DFName(131) = "DFART"
        ' #######DF4I/V#################################### old SIL media 62 I (12DC+50AC)
        DFName(69) = "DF4I/V"
        ' #######DF8IL#################################### old SIL media 64
        DFName(133) = "DF8IL"
        ' #######BRIDGE88#################################### SIL media 84 (12DC+50AC)
        DFName(149) = "BRIDGE88"
        ' #######DFCT#################################### SIL media 89 (12DC+50AC)
        DFName(159) = "DFCT"
        ' #######DFCT#################################### SIL media 89 (12DC+50AC)
        DFName(153) = "DFCT"

        ' #######DF8RIT####################################### old SIL media 04 I (12DC+50AC)
        DFName(10) = "DF8RIT"
        ' #######DF8RIT (TP)###########################################################
        DFName(26) = "DF8RIT (TP)"
        ' #######DF8RIT (CT)####################################### old SIL media 04 I (12DC+50AC)
        DFName(42) = "DF8RIT (CT)"
        ' #######DF8RIT (CT)####################################### old SIL media 04 I (12DC+50AC)
        DFName(58) = "DF8RIT (CT)"

        ' #######DF4R####################################### old SIL media 06
        DFName(66) = "DF4R"
        ' #######DF2R####################################### old SIL media 07 (2DC+2AC)
        DFName(34) = "DF2R"
        ' #######DF4RP#################################### old SIL media 36 (12DC+50AC)
        DFName(82) = "DF4RP"

        '#######DFDIM#################################### old SIL media 50 (6AC+15 inputs)
        DFName(99) = "DFDIM"

        '#######DFDM#################################### old SIL media 09 (4T.AC)
        DFName(19) = "DFDM"
        '#######DFDT#################################### old SIL media 11 (2 dimmers)
        DFName(35) = "DFDT"
        '#######DFDI#################################### old SIL media 22 I (4 inputs)
        DFName(51) = "DFDI"
        '#######DFDI2#################################### old SIL media 22 I (4 inputs)
        DFName(67) = "DFDI2"
        '#######DFDV#################################### old SIL media 42 I (5DC+6AC+6NTC+2ELEM+4 inputs)
        DFName(243) = "DFDV"

        '#######DF4DV#################################### old SIL media B00
        DFName(227) = "DF4DV"
        '#######DF4DV#################################### old SIL media B00
        DFName(211) = "DF4DV"

        ' #######DFDMX####################################### old SIL media E00
        DFName(147) = "DFDMX"
        ' #######DFDALI####################################### old SIL media E00
        DFName(163) = "DFDALI"

        '#######DFTP#################################### old SIL media 34 (=DFMC10 SIL Media 34!!!)
        DFName(36) = "DFTP"
        '#######DFTR#################################### old SIL media 40
        DFName(52) = "DFTR"
        '#######DFANAC#################################### old SIL media 14
        DFName(137) = "DFANA"   ' This is the old DFANAC of SIL Media 14 (now changed to DFANA)

        ' ########DFCC2#################################################
        DFName(185) = "DFCC2"    ' This is the coordinator card (TH version - old SIL media 56)
        ' ########DFCC2#################################################
        DFName(73) = "DFCC2"    ' This is the coordinator card (C version - old SIL media 56)

        '#######DFDOUT 16#################################### old SIL media C00 (16DO)
        DFName(32) = "DFDOUT 16"

        '#######DFAOUT 16#################################### old SIL media C00 (16AO)
        DFName(64) = "DFAOUT 16"

    End Sub

    ''' <summary>
    ''' Tags are read in the form "&lt;DFIN012&gt;065&lt;/DFIN012&gt;" or "&lt;DFOUT012&gt;...".
    ''' Slots the file does not mention keep whatever ConfInp and ConfOut held before this call.
    ''' </summary>
    Private Sub LoadDFWEBConfiguration(ByVal fName As String)

        Dim pos As Integer
        Dim FrameAddress As Byte
        Dim ModuleType As Byte
        Dim sxml As String
        Dim addr As Integer

        ' Read the whole configuration file
        Dim fileReader = New StreamReader(fName)
        ' The whole file is held as one string, and every check below searches it with InStr.
        sxml = fileReader.ReadToEnd()
        fileReader.Close()

        ' Check if DFWEB master or slave
        If InStr(sxml, "<DFWEB>~Master~</DFWEB>") <> 0 Then
            ' Only this exact text selects master. A missing or differently written tag selects
            ' slave.
            optMaster.Checked = True
        Else
            optSlave.Checked = True
        End If

        ' Check for existing DFCCx
        If InStr(sxml, "<DFCC1>") <> 0 Then
            ' Each coordinator box is set both ways, so it reflects only this file and not an
            ' earlier state.
            chkDFCC1.Checked = True
        Else
            chkDFCC1.Checked = False
        End If

        If InStr(sxml, "<DFCC2>") <> 0 Then
            chkDFCC2.Checked = True
        Else
            chkDFCC2.Checked = False
        End If

        If InStr(sxml, "<DFCC3>") <> 0 Then
            chkDFCC3.Checked = True
        Else
            chkDFCC3.Checked = False
        End If

        ' Starting from 0 makes the first search begin at character 1.
        pos = 0
        Do
            ' Find position of beginning of I/O description
            pos = InStr(pos + 1, sxml, "<DF")
            If pos = 0 Then
                Exit Do
            End If

            Dim bOutput As Byte
            ' Other tags that also begin with "<DF", such as <DFWEB> and <DFCCx>, fall through to
            ' Continue Do and are skipped.
            If Mid$(sxml, pos + 3, 2) = "IN" Then
                bOutput = 0
                ' Val reads at most three characters and stops at the first non-digit, so
                ' "<DFIN7>" gives 7. A value above 255 does not fit the Byte and raises
                ' OverflowException.
                FrameAddress = Val(Mid$(sxml, pos + 5, 3))
            ElseIf Mid$(sxml, pos + 3, 3) = "OUT" Then
                bOutput = 1
                FrameAddress = Val(Mid$(sxml, pos + 6, 3))
            Else
                ' Get next tag
                Continue Do
            End If

            ' Find position of beginning of card start
            pos = InStr(pos, sxml, ">")

            ' Get card number
            ModuleType = Val(Mid$(sxml, pos + 1, 3))

            ' As a worked example, "<DFIN012>065" stores 65 in ConfInp(12) and shows "DF4I" in row
            ' 11, column 0.
            If bOutput = 0 Then
                ConfInp(FrameAddress) = ModuleType

                ' Grid rows are zero-based, so address 1 is row 0. The grid must have at least
                ' FrameAddress rows.
                dgvConf.Item(0, FrameAddress - 1).Value = DFName(ModuleType)

                ' These three input types are also written into the output column at the same
                ' address, so the module fills both slots.
                If ConfInp(FrameAddress) = &H45 Then ' DF4I/V
                    ConfOut(FrameAddress) = ModuleType
                    dgvConf.Item(1, FrameAddress - 1).Value = DFName(ModuleType)
                End If
                If ConfInp(FrameAddress) = &H85 Then ' DF8IL
                    ConfOut(FrameAddress) = ModuleType
                    dgvConf.Item(1, FrameAddress - 1).Value = DFName(ModuleType)
                End If
                If ConfInp(FrameAddress) = &H95 Then ' BRIDGE 88
                    ConfOut(FrameAddress) = ModuleType
                    dgvConf.Item(1, FrameAddress - 1).Value = DFName(ModuleType)
                End If
            Else
                ConfOut(FrameAddress) = ModuleType
                dgvConf.Item(1, FrameAddress - 1).Value = DFName(ModuleType)
            End If

            ' The next "<DF" search starts after this closing tag. With no closing tag, parsing
            ' stops here.
            pos = InStr(pos, sxml, "</DF")
            If pos = 0 Then
                Exit Do
            End If
        Loop While pos <> 0

        For addr = 1 To 255
            ' SetCellBackground returns a value that, plus one, becomes the loop address, and Next
            ' then adds one more. If it returns the row it was given, the loop goes on to the next
            ' address: addr 5 passes row 4, gets 4 back, becomes 5, then 6. A return of 6 gives
            ' addr 7, then 8, so addresses 6 and 7 are never checked.
            If ConfInp(addr) Then
                addr = SetCellBackground(addr - 1, 0, ConfInp(addr)) + 1
            End If
        Next

        ' The output column uses the same skip rule, applied to ConfOut.
        For addr = 1 To 255
            If ConfOut(addr) Then
                addr = SetCellBackground(addr - 1, 1, ConfOut(addr)) + 1
            End If
        Next

    End Sub

End Class
