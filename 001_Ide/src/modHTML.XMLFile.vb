' Builds a status XML file from the module's Animation entries. The path of a given page file
' selects the output folder and file name, and then each entry from index 0 to AnimationNum - 1 is
' turned into zero or more lines. For each entry, a module code picks a point kind (RA, MW, AI,
' AO, DI, DO, VP or SV) and a set of numbers, which together form an id such as "DOa3c2p5".
' SetXMLLine turns that id and the entry index into a tag name, and an empty result drops the
' line. Kept lines read "<tag>~DO(3,2,5)~</tag>" inside one <response> root, and the whole text is
' gathered in memory and written in a single call that replaces any earlier file.
Partial Module modHTML
    
    ''' <summary>
    ''' Takes the path of a page file, of which only the folders matter because the last segment is
    ''' cut off before the output path is built. It also reads the module-level title, Animation and
    ''' AnimationNum, which must hold their values before the call.
    ''' </summary>
    Public Sub XMLFile(fName As String)

        ' xmlLine holds the tag name SetXMLLine returned for the current id, and chID holds that
        ' id; both are reused for every point of every entry.
        Dim xmlLine As String = ""
        Dim channelID As Integer
        Dim chID As String = ""
        ' buffXML collects the entire document so that the file receives a single write at the
        ' end.
        Dim buffXML As String = ""

        ' Turns forward slashes into backslashes so every later search for "\" works on
        ' mixed-separator input; Replace changes all of them at once, so the loop body runs at
        ' most once.
        While (InStr(fName, "/")) : fName = fName.Replace("/", "\") : End While

        fName = LeftStr(fName, InStrRev(fName, "\") - 1)

        If (InStr(fName, "\usera") <> 0) Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "xml\status_" & title & "_a.xml"
        ElseIf (InStr(fName, "\user1") <> 0) Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "xml\status_" & title & "_1.xml"
        ElseIf (InStr(fName, "\user2") <> 0) Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "xml\status_" & title & "_2.xml"
        ElseIf (InStr(fName, "\user3") <> 0) Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "xml\status_" & title & "_3.xml"
        ElseIf (InStr(fName, "\user4") <> 0) Then
            fName = LeftStr(fName, InStrRev(fName, "\")) & "xml\status_" & title & "_4.xml"
        Else
            ' Any other folder gets the xml folder inside itself: "C:\site\web" gives
            ' "C:\site\web\xml\status_" followed by title and ".xml".
            fName = fName & "\xml\status_" & title & ".xml"
        End If

        ' The folder part of the new path, everything before its last backslash, is created when
        ' absent so that the StreamWriter below can create the file.
        If (Not FileIO.FileSystem.DirectoryExists(LeftStr(fName, InStrRev(fName, "\") - 1))) Then
            FileIO.FileSystem.CreateDirectory(LeftStr(fName, InStrRev(fName, "\") - 1))
        End If

        ' Any earlier status file is removed, so the output holds only what this call writes.
        If FileIO.FileSystem.FileExists(fName) Then
            FileIO.FileSystem.DeleteFile(fName)
        End If

        ' Opening the writer creates the file empty; its content arrives only once, after the loop
        ' has built the whole text.
        Dim file As System.IO.StreamWriter
        file = New System.IO.StreamWriter(fName)

        ' The root element opens here and closes after the loop, so an empty Animation list still
        ' yields a response element with no children.
        buffXML = "<response>" & vbCrLf

        ' channelID is an index into Animation, not a hardware channel, and it is passed to
        ' SetXMLLine beside each id.
        For channelID = 0 To AnimationNum - 1
            ' Entries with a nonzero BuiltInID and the bit of value 2 set in BuiltInFlag are read
            ' from the Aux module fields. Every other entry, including any with BuiltInID 0, falls
            ' to the Else branch and its main fields. Only the four codes listed here add output
            ' in this branch.
            If (Animation(channelID).BuiltInID <> 0) And ((Animation(channelID).BuiltInFlag And 2) <> 0) Then
                Select Case (Animation(channelID).ModuleIDAux)

                    ' Code &H80 packs address and point into one RA number as 16 * address +
                    ' point. ModuleAddAux 2 with ModulePointAux 5 gives 37, so the id is
                    ' "RAa37c1p1" and the body "~RA(37,1,1)~"; channel and point are fixed at 1.
                    Case &H80

                        chID = "RAa" & Format(16 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & "c1p1"
                        ' An empty result from SetXMLLine means no line is added for this id;
                        ' otherwise its text serves as both the opening and the closing tag name.
                        xmlLine = SetXMLLine(chID, channelID)
                        ' The body between the tildes repeats the id's numbers in call form, while
                        ' the tag name comes only from SetXMLLine.
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~RA(" & Format(16 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' Code &HB0 uses 256 * address + point for a single MW number: address 1 and
                    ' point 10 give 266, id "MWa266c1p1".
                    Case &HB0

                        chID = "MWa" & Format(256 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & "c1p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~MW(" & Format(256 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' Code &H30 (AI) keeps address and channel separate and fixes the point at 1:
                    ' address 4 and channel 2 give "AIa4c2p1" and "~AI(4,2,1)~".
                    Case &H30

                        chID = "AIa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AI(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' AO for code &H40 is left out when BuiltInID is 4, 5, 8 or 9, so those
                    ' entries add nothing from this branch.
                    Case &H40
                        If ((Animation(channelID).BuiltInID <> 4) And (Animation(channelID).BuiltInID <> 5) And (Animation(channelID).BuiltInID <> 8) And (Animation(channelID).BuiltInID <> 9)) Then

                            chID = "AOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                        End If
                End Select
            Else

                ' In this main-field branch, ModuleID picks the point kind and ModuleAdd,
                ' ModuleChannel and ModulePoint supply the numbers. Codes not listed here add
                ' nothing for the entry.
                Select Case (Animation(channelID).ModuleID)

                    ' Code &H10 (DI) carries all three numbers unchanged: address 1, channel 2 and
                    ' point 7 give "DIa1c2p7" and "~DI(1,2,7)~".
                    Case &H10

                        chID = "DIa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p" & Format(Animation(channelID).ModulePoint, "")
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DI(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & "," & Format(Animation(channelID).ModulePoint, "") & ")~" & "</" & xmlLine & ">" & vbCrLf

                    ' VP fixes the channel at 1 but keeps address and point: address 3 and point
                    ' 12 give "VPa3c1p12" and "~VP(3,1,12)~".
                    Case &H70

                        chID = "VPa" & Format(Animation(channelID).ModuleAdd, "") & "c1p" & Format(Animation(channelID).ModulePoint, "")
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~VP(" & Format(Animation(channelID).ModuleAdd, "") & ",1," & Format(Animation(channelID).ModulePoint, "") & ")~" & "</" & xmlLine & ">" & vbCrLf

                    ' Uses the same RA packing as the Aux case, taken from the main fields:
                    ' ModuleAdd 1 and ModulePoint 4 give 20.
                    Case &H80

                        chID = "RAa" & Format(16 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint, "") & "c1p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then

                            buffXML = buffXML & "<" & xmlLine & ">" & "~RA(" & Format(16 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                            ' For BuiltInID 4, 5, 8 or 9, the two following RA numbers are offered
                            ' as well, each checked by SetXMLLine on its own; with a base of 20,
                            ' this tries 21 and 22. They are tried only when the base id produced
                            ' a line, because this block sits inside that test.
                            If (Animation(channelID).BuiltInID = 4) Or (Animation(channelID).BuiltInID = 5) Or (Animation(channelID).BuiltInID = 8) Or (Animation(channelID).BuiltInID = 9) Then

                                ' chID and xmlLine are overwritten here, but the base line is
                                ' already in buffXML, so it is unaffected.
                                chID = "RAa" & Format(16 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 1, "") & "c1p1"
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~RA(" & Format(16 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 1, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                                chID = "RAa" & Format(16 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 2, "") & "c1p1"
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~RA(" & Format(16 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 2, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                            End If
                        End If
                    ' MW from the main fields, numbered 256 * ModuleAdd + ModulePoint.
                    Case &HB0

                        chID = "MWa" & Format(256 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint, "") & "c1p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then

                            buffXML = buffXML & "<" & xmlLine & ">" & "~MW(" & Format(256 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                            ' Works like the RA extension: with a base of 266, numbers 267 and 268
                            ' are also tried, each with its own SetXMLLine lookup, and only after
                            ' the base id yielded a tag.
                            If (Animation(channelID).BuiltInID = 4) Or (Animation(channelID).BuiltInID = 5) Or (Animation(channelID).BuiltInID = 8) Or (Animation(channelID).BuiltInID = 9) Then

                                chID = "MWa" & Format(256 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 1, "") & "c1p1"
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~MW(" & Format(256 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 1, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                                chID = "MWa" & Format(256 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 2, "") & "c1p1"
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~MW(" & Format(256 * Animation(channelID).ModuleAdd + Animation(channelID).ModulePoint + 2, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                            End If
                        End If
                    ' AI from the main fields, with the point always 1 whatever ModulePoint holds.
                    Case &H30

                        chID = "AIa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AI(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' Codes &H20 and &HAF share one DO mapping that keeps address, channel and
                    ' point as stored.
                    Case &H20, &HAF
                        chID = "DOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p" & Format(Animation(channelID).ModulePoint, "")
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & "," & Format(Animation(channelID).ModulePoint, "") & ")~" & "</" & xmlLine & ">" & vbCrLf

                    ' AO from the main fields, skipped for BuiltInID 4, 5, 8 and 9 as in the Aux
                    ' branch.
                    Case &H40
                        If ((Animation(channelID).BuiltInID <> 4) And (Animation(channelID).BuiltInID <> 5) And (Animation(channelID).BuiltInID <> 8) And (Animation(channelID).BuiltInID <> 9)) Then

                            chID = "AOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p1"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                        End If

                    ' Code &H24 always gives an AO line with point 1, with no BuiltInID test.
                    Case &H24
                        chID = "AOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' For code &H34, ModulePoint 1 selects AO on the stored channel. Any other
                    ' point maps to the fixed DO(address,1,3) and ignores the stored channel and
                    ' point: address 5 with point 2 gives "DOa5c1p3".
                    Case &H34

                        If (Animation(channelID).ModulePoint = 1) Then
                            chID = "AOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p1"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf
                        Else
                            chID = "DOa" & Format(Animation(channelID).ModuleAdd, "") & "c1p3"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAdd, "") & ",1,3)~" & "</" & xmlLine & ">" & vbCrLf
                        End If

                    ' For code &HA, the entry's Command chooses the kind. Commands 0 to 4 and 14
                    ' give DO with the stored numbers, 5 to 9 give AO with point 1, and 15 applies
                    ' the same split to CommandAux. Any other Command, or Command 15 with another
                    ' CommandAux, adds no line here.
                    Case &HA

                        If (Animation(channelID).Command = 0) Or (Animation(channelID).Command = 1) Or (Animation(channelID).Command = 3) Or (Animation(channelID).Command = 4) Or (Animation(channelID).Command = 14) Or (Animation(channelID).Command = 2) Then
                            chID = "DOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p" & Format(Animation(channelID).ModulePoint, "")
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & "," & Format(Animation(channelID).ModulePoint, "") & ")~" & "</" & xmlLine & ">" & vbCrLf
                        ElseIf (Animation(channelID).Command = 5) Or (Animation(channelID).Command = 6) Or (Animation(channelID).Command = 7) Or (Animation(channelID).Command = 8) Or (Animation(channelID).Command = 9) Then
                            chID = "AOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p1"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf
                        ElseIf (Animation(channelID).Command = 15) Then
                            If (Animation(channelID).CommandAux = 0) Or (Animation(channelID).CommandAux = 1) Or (Animation(channelID).CommandAux = 3) Or (Animation(channelID).CommandAux = 4) Or (Animation(channelID).CommandAux = 14) Or (Animation(channelID).CommandAux = 2) Then
                                chID = "DOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p" & Format(Animation(channelID).ModulePoint, "")
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & "," & Format(Animation(channelID).ModulePoint, "") & ")~" & "</" & xmlLine & ">" & vbCrLf
                            ElseIf (Animation(channelID).CommandAux = 5) Or (Animation(channelID).CommandAux = 6) Or (Animation(channelID).CommandAux = 7) Or (Animation(channelID).CommandAux = 8) Or (Animation(channelID).CommandAux = 9) Then
                                chID = "AOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p1"
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf
                            End If
                        End If

                    ' For code &HF3, ModulePoint 1 selects AO, which is skipped for BuiltInID 4,
                    ' 5, 8 and 9. Any other point gives the fixed DO(address,1,8), for example
                    ' "DOa6c1p8" for address 6.
                    Case &HF3

                        If (Animation(channelID).ModulePoint = 1) Then
                            If ((Animation(channelID).BuiltInID <> 4) And (Animation(channelID).BuiltInID <> 5) And (Animation(channelID).BuiltInID <> 8) And (Animation(channelID).BuiltInID <> 9)) Then
                                chID = "AOa" & Format(Animation(channelID).ModuleAdd, "") & "c" & Format(Animation(channelID).ModuleChannel, "") & "p1"
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAdd, "") & "," & Format(Animation(channelID).ModuleChannel, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf
                            End If
                        Else
                            chID = "DOa" & Format(Animation(channelID).ModuleAdd, "") & "c1p8"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAdd, "") & ",1,8)~" & "</" & xmlLine & ">" & vbCrLf
                        End If

                    ' Code &HF maps to SV numbered ModulePoint - 1 and ignores the address, so
                    ' point 1 gives "SVa0c1p1" and "~SV(0,1,1)~".
                    Case &HF

                        chID = "SVa" & Format(Animation(channelID).ModulePoint - 1, "") & "c1p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~SV(" & Format(Animation(channelID).ModulePoint - 1, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' Code &H5F gives SV number 16 + 8 * (ModuleAdd - 1) + ModulePoint. Address 1
                    ' with point 3 gives 19, and address 2 with point 3 gives 27.
                    Case &H5F

                        chID = "SVa" & Format(16 + 8 * (Animation(channelID).ModuleAdd - 1) + Animation(channelID).ModulePoint, "") & "c1p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~SV(" & Format(16 + 8 * (Animation(channelID).ModuleAdd - 1) + Animation(channelID).ModulePoint, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                End Select
            End If

            ' After either branch, an entry whose Command is 15 gets a second lookup driven by its
            ' ModuleIDAux, so one entry can add lines for both its main and its Aux module.
            If (Animation(channelID).Command = 15) Then
                Select Case (Animation(channelID).ModuleIDAux)

                    ' VP from the Aux fields with the channel fixed at 1: ModuleAddAux 2 and
                    ' ModulePointAux 9 give "VPa2c1p9".
                    Case &H70

                        chID = "VPa" & Format(Animation(channelID).ModuleAddAux, "") & "c1p" & Format(Animation(channelID).ModulePointAux, "")
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~VP(" & Format(Animation(channelID).ModuleAddAux, "") & ",1," & Format(Animation(channelID).ModulePointAux, "") & ")~" & "</" & xmlLine & ">" & vbCrLf

                    ' RA from the Aux fields, packed as 16 * address + point like the cases above.
                    Case &H80

                        chID = "RAa" & Format(16 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & "c1p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~RA(" & Format(16 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' MW from the Aux fields, packed as 256 * address + point.
                    Case &HB0

                        chID = "MWa" & Format(256 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & "c1p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~MW(" & Format(256 * Animation(channelID).ModuleAddAux + Animation(channelID).ModulePointAux, "") & ",1,1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' DO from the Aux fields, keeping all three Aux numbers as stored.
                    Case &H20, &HAF

                        chID = "DOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p" & Format(Animation(channelID).ModulePointAux, "")
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & "," & Format(Animation(channelID).ModulePointAux, "") & ")~" & "</" & xmlLine & ">" & vbCrLf

                    ' AO from the Aux fields with point 1; this case has no BuiltInID test.
                    Case &H40

                        chID = "AOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' Code &H24 from the Aux fields gives AO with the point fixed at 1, the same
                    ' output as &H40 here.
                    Case &H24

                        chID = "AOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                        xmlLine = SetXMLLine(chID, channelID)
                        If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                    ' The choice between AO and the fixed DO(address,1,3) tests the main
                    ' ModulePoint, while the address and channel come from the Aux fields.
                    Case &H34
                        If (Animation(channelID).ModulePoint = 1) Then
                            chID = "AOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf

                        Else
                            chID = "DOa" & Format(Animation(channelID).ModuleAddAux, "") & "c1p3"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAddAux, "") & ",1,3)~" & "</" & xmlLine & ">" & vbCrLf
                        End If

                    ' Applies the same Command and CommandAux split as the main &HA case, using
                    ' Aux numbers: DO for 0 to 4 and 14, AO for 5 to 9.
                    Case &HA

                        If (Animation(channelID).Command = 0) Or (Animation(channelID).Command = 1) Or (Animation(channelID).Command = 3) Or (Animation(channelID).Command = 4) Or (Animation(channelID).Command = 14) Or (Animation(channelID).Command = 2) Then
                            chID = "DOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p" & Format(Animation(channelID).ModulePointAux, "")
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & "," & Format(Animation(channelID).ModulePointAux, "") & ")~" & "</" & xmlLine & ">" & vbCrLf
                        ElseIf (Animation(channelID).Command = 5) Or (Animation(channelID).Command = 6) Or (Animation(channelID).Command = 7) Or (Animation(channelID).Command = 8) Or (Animation(channelID).Command = 9) Then
                            chID = "AOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf
                        ElseIf (Animation(channelID).Command = 15) Then
                            If (Animation(channelID).CommandAux = 0) Or (Animation(channelID).CommandAux = 1) Or (Animation(channelID).CommandAux = 3) Or (Animation(channelID).CommandAux = 4) Or (Animation(channelID).CommandAux = 14) Or (Animation(channelID).CommandAux = 2) Then
                                chID = "DOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p" & Format(Animation(channelID).ModulePointAux, "")
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & "," & Format(Animation(channelID).ModulePointAux, "") & ")~" & "</" & xmlLine & ">" & vbCrLf
                            ElseIf (Animation(channelID).CommandAux = 5) Or (Animation(channelID).CommandAux = 6) Or (Animation(channelID).CommandAux = 7) Or (Animation(channelID).CommandAux = 8) Or (Animation(channelID).CommandAux = 9) Then
                                chID = "AOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                                xmlLine = SetXMLLine(chID, channelID)
                                If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf
                            End If
                        End If

                    ' As with &H34, the main ModulePoint chooses between AO on the Aux channel and
                    ' the fixed DO(address,1,8), with no BuiltInID test.
                    Case &HF3

                        If (Animation(channelID).ModulePoint = 1) Then
                            chID = "AOa" & Format(Animation(channelID).ModuleAddAux, "") & "c" & Format(Animation(channelID).ModuleChannelAux, "") & "p1"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~AO(" & Format(Animation(channelID).ModuleAddAux, "") & "," & Format(Animation(channelID).ModuleChannelAux, "") & ",1)~" & "</" & xmlLine & ">" & vbCrLf
                        Else
                            chID = "DOa" & Format(Animation(channelID).ModuleAddAux, "") & "c1p8"
                            xmlLine = SetXMLLine(chID, channelID)
                            If (xmlLine <> "") Then buffXML = buffXML & "<" & xmlLine & ">" & "~DO(" & Format(Animation(channelID).ModuleAddAux, "") & ",1,8)~" & "</" & xmlLine & ">" & vbCrLf
                        End If
                End Select
            End If
        Next channelID

        ' Closes the root after all entries; every child line ends in vbCrLf, and so does this
        ' one.
        buffXML = buffXML & "</response>" & vbCrLf

        ' The whole document goes out in one Write; Close flushes and releases the file, so the
        ' text reaches disk only once Close has run.
        file.Write(buffXML)
        file.Close()

    End Sub

End Module
