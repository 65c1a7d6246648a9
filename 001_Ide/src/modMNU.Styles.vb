' Generates the text of a menu page script from the module's Animation entries. SetPAGE writes the
' page's background style and PAGE block, then asks SetMNUPicture for one fragment per entry, from
' 0 to AnimationNum - 1. Each fragment is built from POSN, IMG, KEY, DRAW and TEXT statements
' whose element names join title with the entry index. The style functions work in two modes.
' Passed Nothing, they return only the style name, which SetMNUPicture embeds in its statements.
' Passed the style text built so far, they return a full STYLE block, or an empty string once that
' name already appears, so repeated calls can append without duplicates.
Partial Module modMNU


#Region "Style creating functions"

    ''' <summary>
    ''' Derives a text style from the entry's font size and text color. Sizes 12 and 16 map to 16
    ''' and 24, and any other value, including zero, maps to 32. The color goes through Hex and is
    ''' prefixed with zeros before RightStr keeps six digits, so a TextColor of 255 gives 0000FF.
    ''' Entries that share both the mapped size and the color share one style name.
    ''' </summary>
    Private Function SetTEXTStyle(ByVal i As Integer, ByRef sr As String) As String
        Dim sColor As String
        Dim nSize As Integer
        Dim sResult As String
        Dim sName As String = ""
        sResult = ""
        nSize = CInt(Animation(i).TextFontSize)
        If nSize = 12 Then
            nSize = 16
        ElseIf nSize = 16 Then
            nSize = 24
        Else
            nSize = 32
        End If
        sColor = modCommon.RightStr("000000" & Hex(Animation(i).TextColor), 6)
        sName = "styT" & Format(nSize, "") & "_" & sColor
        ' This is name-only mode, as used by SetMNUPicture: no block is built and sr is not
        ' searched.
        If sr Is Nothing Then
            Return sName
        End If
        ' This is a substring search of the style text built so far, so a block is produced only
        ' the first time its name is requested.
        If InStr(sr, sName) = 0 Then
            sResult = "STYLE(" & sName & ",Text) {" & vbCrLf
            sResult = sResult & "    font=ascii" & Format(nSize, "") & ";" & vbCrLf
            ' A fixed FF precedes the six color digits, giving col eight hex digits, the same
            ' width the bar styles produce.
            sResult = sResult & "    col=\\FF" & sColor & ";" & vbCrLf
            sResult &= "    maxLen=64;" & vbCrLf
            sResult &= "    maxRows=1;" & vbCrLf
            sResult &= "    curRel=TL;" & vbCrLf
            sResult &= "}" & vbCrLf
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' The block layout is the same as SetTEXTStyle, but the size is fixed at 16 and the color
    ''' comes from BuiltinColor2. Because the name follows the same styT pattern, a slider value and
    ''' a plain text entry with matching size and color resolve to one name and one block.
    ''' </summary>
    Private Function SetSliderTEXTStyle(ByVal i As Integer, ByRef sr As String) As String
        Dim sColor As String
        Dim nSize As Integer
        Dim sResult As String
        Dim sName As String = ""
        sResult = ""
        nSize = 16
        sColor = modCommon.RightStr("000000" & Hex(Animation(i).BuiltinColor2), 6)
        sName = "styT" & Format(nSize, "") & "_" & sColor
        If sr Is Nothing Then
            Return sName
        End If
        If InStr(sr, sName) = 0 Then
            sResult = "STYLE(" & sName & ",Text) {" & vbCrLf
            sResult = sResult & "    font=ascii" & Format(nSize, "") & ";" & vbCrLf
            sResult = sResult & "    col=\\FF" & sColor & ";" & vbCrLf
            sResult &= "    maxLen=64;" & vbCrLf
            sResult &= "    maxRows=1;" & vbCrLf
            sResult &= "    curRel=TL;" & vbCrLf
            sResult &= "}" & vbCrLf
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' This is the background style for a bar. It is named after BuiltinColor1, which also becomes
    ''' its back value, while BuiltinColor3 becomes its col.
    ''' </summary>
    Private Function SetBARBkStyle(ByVal i As Integer, ByRef sr As String) As String
        Dim sBack, sColor, sResult As String
        Dim sName As String = ""
        sResult = ""
        ' Or 16777216 (hex 1000000) forces bit 24 on, so Hex yields at least seven digits before
        ' padding to eight. For example, a color of &HFF00 becomes 0100FF00.
        sBack = modCommon.RightStr("00000000" & Hex(Animation(i).BuiltinColor1 Or 16777216), 8)
        sColor = modCommon.RightStr("00000000" & Hex(Animation(i).BuiltinColor3 Or 16777216), 8)
        sName = "styB_" & sBack
        If sr Is Nothing Then
            Return sName
        End If
        If InStr(sr, sName) = 0 Then
            sResult = "STYLE(" & sName & ",Draw) {" & vbCrLf
            sResult &= "    type=B;" & vbCrLf
            sResult = sResult & "    col=\\" & sColor & ";" & vbCrLf
            sResult = sResult & "    back=\\" & sBack & ";" & vbCrLf
            sResult &= "    width=1;" & vbCrLf
            sResult &= "    rotate=0;" & vbCrLf
            sResult &= "    curRel=BL;" & vbCrLf
            sResult &= "    xOrigin=0;" & vbCrLf
            sResult &= "    yOrigin=0;" & vbCrLf
            sResult &= "    xScale=100;" & vbCrLf
            sResult &= "    ySCale=100;" & vbCrLf
            sResult &= "    xScroll=0;" & vbCrLf
            sResult &= "}" & vbCrLf
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' This is the foreground style for a bar, identical to SetBARBkStyle except that BuiltinColor2
    ''' supplies the back color and the name. Both functions use the styB_ prefix, so when
    ''' BuiltinColor1 equals BuiltinColor2, both DRAW statements of a bar resolve to one name.
    ''' </summary>
    Private Function SetBARStyle(ByVal i As Integer, ByRef sr As String) As String
        Dim sColor, sBack, sResult As String
        Dim sName As String = ""
        sResult = ""
        sBack = modCommon.RightStr("00000000" & Hex(Animation(i).BuiltinColor2 Or 16777216), 8)
        sColor = modCommon.RightStr("00000000" & Hex(Animation(i).BuiltinColor3 Or 16777216), 8)
        sName = "styB_" & sBack
        If sr Is Nothing Then
            Return sName
        End If
        If InStr(sr, sName) = 0 Then
            sResult = "STYLE(" & sName & ",Draw) {" & vbCrLf
            sResult &= "    type=B;" & vbCrLf
            sResult = sResult & "    col=\\" & sColor & ";" & vbCrLf
            sResult = sResult & "    back=\\" & sBack & ";" & vbCrLf
            sResult &= "    width=1;" & vbCrLf
            sResult &= "    rotate=0;" & vbCrLf
            sResult &= "    curRel=BL;" & vbCrLf
            sResult &= "    xOrigin=0;" & vbCrLf
            sResult &= "    yOrigin=0;" & vbCrLf
            sResult &= "    xScale=100;" & vbCrLf
            sResult &= "    ySCale=100;" & vbCrLf
            sResult &= "    xScroll=0;" & vbCrLf
            sResult &= "}" & vbCrLf
        End If
        Return sResult
    End Function

#End Region

    ''' <summary>
    ''' Builds the complete page. It writes the background style, then a PAGE block that first loads
    ''' DummyFnc and places a 480 by 272 key. Next come all entry fragments, and finally the wait
    ''' image and the global feedback drawing, both emitted hidden.
    ''' </summary>
    Private Function SetPAGE() As String
        Dim nIndex As Integer
        Dim sResult As String = ""
        sResult &= "// Page" & vbCrLf
        ' The image name is BackGroundPicture cut before its last dot, so menu.bmp is referenced
        ' as menu.
        sResult = sResult & "STYLE(" & title & "Back, Page) { image = " & modCommon.LeftStr(BackGroundPicture, InStrRev(BackGroundPicture, ".") - 1) & "; }" & vbCrLf
        sResult = sResult & "PAGE(" & title & "Pag," & title & "Back) { " & vbCrLf
        sResult &= "    LOAD(pFncU>""DummyFnc"");" & vbCrLf
        sResult &= "    POSN(0,0); KEY(globalKeyU,globalFncU,480,272,styTU);" & vbCrLf
        ' Fragments are emitted in Animation index order, so element order in the page follows the
        ' array.
        For nIndex = 0 To AnimationNum - 1
            sResult &= SetMNUPicture(nIndex)
        Next
        sResult &= "    POSN(216,112); IMG(sysImgWait,syshglss,styI); HIDE(sysImgWait);" & vbCrLf
        sResult &= "    POSN(0,0); DRAW(globalFbk,1,1,styGFB); HIDE(globalFbk);" & vbCrLf
        sResult &= "}" & vbCrLf
        Return sResult
    End Function

    ''' <summary>
    ''' Returns one entry's statements, each line indented and ended by a line break. Flag bit 1
    ''' adds the icon image, and a nonzero BuiltInID then adds a bar, slider or the case 5 control.
    ''' Only when BuiltInID is zero does Flag bit 2 add a plain text label. With both flag bits
    ''' clear and BuiltInID zero, the result is an empty string.
    ''' </summary>
    Private Function SetMNUPicture(ByVal i As Integer) As String
        Dim nFontSize As Integer = CInt(Animation(i).TextFontSize)
        Dim nHeight As Integer
        Dim sImage As String
        Dim nX As Integer
        Dim sResult As String = ""
        Dim nY As Integer
        Dim sText As String
        Dim nWidth As Integer

        If (Animation(i).Flag And 1) <> 0 Then
            nX = Animation(i).ImageX0
            nY = Animation(i).ImageY0
            ' Key size comes from the corner pair: for example, ImageX0 10 and ImageX1 74 give a
            ' key 64 wide over the icon.
            nWidth = Animation(i).ImageX1 - Animation(i).ImageX0
            nHeight = Animation(i).ImageY1 - Animation(i).ImageY0
            sImage = modPublic.ByteArrayToString(Animation(i).IconOffName)
            sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
            sResult = sResult & "IMG(" & title & "Img" & Format(i, "") & "," & modCommon.LeftStr(sImage, InStrRev(sImage, ".") - 1) & ",styI); "
            ' ModuleID 96 or 144 always gets a key. Otherwise Command must be nonzero, and the
            ' module list is matched against ModuleID, or against ModuleIDAux when Command is 15.
            ' Any other combination leaves the image without a key. The same rule is repeated in
            ' the text-only branch, so both copies must change together.
            Select Case Animation(i).ModuleID
                Case 96, 144
                    sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD);"
                Case Else
                    If Animation(i).Command <> 0 Then
                        If Animation(i).Command <> 15 Then
                            Select Case Animation(i).ModuleID
                                Case 10, 32, 36, 52, 64, 96, 175, 243
                                    sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD);"
                            End Select
                        Else
                            Select Case Animation(i).ModuleIDAux
                                Case 10, 32, 36, 52, 64, 96, 175, 243
                                    sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD);"
                            End Select
                        End If
                    End If
            End Select
            sResult &= vbCrLf
        End If

        ' Built-in controls reuse the image rectangle. A BuiltInID outside the handled cases adds
        ' only a line break.
        If Animation(i).BuiltInID <> 0 Then
            nX = Animation(i).ImageX0
            nY = Animation(i).ImageY0
            nWidth = Animation(i).ImageX1 - Animation(i).ImageX0
            nHeight = Animation(i).ImageY1 - Animation(i).ImageY0
            Select Case Animation(i).BuiltInID
                Case 1, 2
                    ' Bars are positioned at the rectangle's lower edge (ImageY0 plus the height),
                    ' unlike icons, which use the top. The background DRAW is written before the
                    ' bar DRAW of the same size.
                    sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY + nHeight, "") & "); "
                    sResult = sResult & "DRAW(" & title & "BkBar" & Format(i, "") & "," & Format(nWidth, "") & "," & Format(nHeight, "") & "," & SetBARBkStyle(i, Nothing) & "); "
                    sResult = sResult & "DRAW(" & title & "Bar" & Format(i, "") & "," & Format(nWidth, "") & "," & Format(nHeight, "") & "," & SetBARStyle(i, Nothing) & ");"
                    ' The bar's key sits at the top corner, covers the whole rectangle and depends
                    ' only on Command being nonzero, without the module checks used for icons.
                    If Animation(i).Command <> 0 Then
                        sResult &= vbCrLf
                        sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
                        sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD);"
                    End If
                    If (Animation(i).Flag And 2) <> 0 Then
                        sResult &= vbCrLf
                        nX = Animation(i).TextX0
                        nY = Animation(i).TextY0
                        sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
                        ' The value text starts as 0, and its style name comes from SetTEXTStyle
                        ' in name-only mode.
                        sResult = sResult & "TEXT(" & title & "Txt" & Format(i, "") & ",""0""," & SetTEXTStyle(i, Nothing) & "); "
                    End If

                Case 3, 6, 16
                    ' Each slider kind picks a track image and size, and nY is moved down by a
                    ' fixed amount minus half the track height. For BuiltInID 3, the 12-high track
                    ' gives nY + (16 - 6), so it sits 10 below ImageY0; kind 6 gives 4 and kind 16
                    ' gives 15.
                    Select Case Animation(i).BuiltInID
                        Case 6
                            sImage = "syssld1o"
                            nWidth = 106
                            nHeight = 8
                            nY = nY + (8 - nHeight \ 2)
                        Case 3
                            sImage = "syssld3o"
                            nWidth = 221
                            nHeight = 12
                            nY = nY + (16 - nHeight \ 2)
                        Case 16
                            sImage = "syssld4o"
                            nWidth = 336
                            nHeight = 18
                            nY = nY + (24 - nHeight \ 2)
                        Case Else
                            Return sResult & vbCrLf
                    End Select
                    sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
                    sResult = sResult & "IMG(" & title & "ImgSlide" & Format(i, "") & "," & sImage & ",styI);" & vbCrLf
                    ' The slide drawing starts 2 pixels before the track's right end. For example,
                    ' ImageX0 0 with the 221-wide track gives x 219.
                    sResult = sResult & "    POSN(" & Format(nX + nWidth - 2, "") & "," & Format(nY, "") & "); "
                    sResult = sResult & "DRAW(" & title & "Slide" & Format(i, "") & "," & Format(nWidth, "") & "," & Format(nHeight, "") & ",stySlide);" & vbCrLf

                    ' The knob's key is exactly the knob's square: 16, 32 or 48.
                    Select Case Animation(i).BuiltInID
                        Case 6
                            sImage = "sysknb1o.bmp"
                            nWidth = 16
                            nHeight = 16
                        Case 3
                            sImage = "sysknb3o.bmp"
                            nWidth = 32
                            nHeight = 32
                        Case 16
                            sImage = "sysknb4o.bmp"
                            nWidth = 48
                            nHeight = 48
                        Case Else
                            Return sResult & vbCrLf
                    End Select
                    ' This resets y to the top of the rectangle, undoing the track offset, so the
                    ' knob and its key sit at ImageY0.
                    nY = Animation(i).ImageY0
                    sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
                    sResult = sResult & "IMG(" & title & "Img" & Format(i, "") & "," & modCommon.LeftStr(sImage, InStrRev(sImage, ".") - 1) & ",styI); "
                    sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD); "
                    sResult &= vbCrLf

                    ' The value text sits to the right of the track. The x offsets of 120, 236 and
                    ' 352 exceed the track widths of 106, 221 and 336 by 14 to 16 pixels, and y is
                    ' shifted by a per-kind amount.
                    Select Case Animation(i).BuiltInID
                        Case 6
                            nX = nX + 120
                            nY = nY + -4
                        Case 3
                            nX = nX + 236
                            nY = nY + 4
                        Case 16
                            nX = nX + 352
                            nY = nY + 13
                        Case Else
                            Return sResult & vbCrLf
                    End Select
                    sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
                    sResult = sResult & "TEXT(" & title & "Txt" & Format(i, "") & ",""0""," & SetSliderTEXTStyle(i, Nothing) & ");"
                    ' The optional caption is named with an s suffix so that it does not share its
                    ' name with the value text of the same index.
                    If (Animation(i).Flag And 1) <> 0 Then
                        ' The offset is a third of the font size, rounded by CInt: size 12 gives 4
                        ' and size 16 gives 5 (from 5.33).
                        nX = Animation(i).TextX0 + CInt(nFontSize / 3)
                        nY = Animation(i).TextY0 - CInt(nFontSize / 3)
                        sText = modPublic.ByteArrayToString(Animation(i).IconOffText)
                        sResult = sResult & vbCrLf & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
                        sResult = sResult & "TEXT(" & title & "Txt" & Format(i, "") & "s,""" & sText & """," & SetTEXTStyle(i, Nothing) & "); "
                    End If

                Case 5
                    ' This control ignores ImageY0 and always starts at y 8. The key is a fixed
                    ' 256 square, and the feedback and three texts sit at fixed offsets from that
                    ' origin; for example, ImageX0 100 puts the feedback at 134,42.
                    nY = 8
                    sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
                    sResult = sResult & "IMG(" & title & "Img" & Format(i, "") & ",syscdmx,styI); "
                    sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D,256,256,styTD); " & vbCrLf
                    sResult = sResult & "    POSN(" & Format(nX + 34, "") & "," & Format(nY + 34, "") & "); "
                    sResult = sResult & "DRAW(" & title & "Fbk" & Format(i, "") & ",189,188,styDMX);" & vbCrLf
                    sResult = sResult & "    POSN(" & Format(nX + 48, "") & "," & Format(nY + 48, "") & "); "
                    sResult = sResult & "TEXT(" & title & "TxtB" & Format(i, "") & ","""",styT16x4CC);" & vbCrLf
                    sResult = sResult & "    POSN(" & Format(nX + 238, "") & "," & Format(nY + 124, "") & "); "
                    sResult = sResult & "TEXT(" & title & "TxtR" & Format(i, "") & ","""",styT16x4CC);" & vbCrLf
                    sResult = sResult & "    POSN(" & Format(nX + 48, "") & "," & Format(nY + 206, "") & "); "
                    sResult = sResult & "TEXT(" & title & "TxtG" & Format(i, "") & ","""",styT16x4CC);"
            End Select
            sResult &= vbCrLf

        ElseIf (Animation(i).Flag And 2) <> 0 Then
            ' This uses the same third-of-font-size offset as the slider caption, while the key
            ' size uses the text rectangle instead of the image rectangle.
            nX = Animation(i).TextX0 + CInt(nFontSize / 3)
            nY = Animation(i).TextY0 - CInt(nFontSize / 3)
            nWidth = Animation(i).TextX1 - Animation(i).TextX0
            nHeight = Animation(i).TextY1 - Animation(i).TextY0
            sText = modPublic.ByteArrayToString(Animation(i).IconOffText)
            sResult = sResult & "    POSN(" & Format(nX, "") & "," & Format(nY, "") & "); "
            sResult = sResult & "TEXT(" & title & "Txt" & Format(i, "") & ",""" & sText & """," & SetTEXTStyle(i, Nothing) & "); "
            ' A key is added here only when no icon was emitted, since the icon branch applies the
            ' same rule and would already have written a KEY with the same Key and Fnc names for
            ' this index.
            If (Animation(i).Flag And 1) = 0 Then
                Select Case Animation(i).ModuleID
                    Case 96, 144
                        sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD);"
                    Case Else
                        If Animation(i).Command <> 0 Then
                            If Animation(i).Command <> 15 Then
                                Select Case Animation(i).ModuleID
                                    Case 10, 32, 36, 52, 64, 96, 175, 243
                                        sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD);"
                                End Select
                            Else
                                Select Case Animation(i).ModuleIDAux
                                    Case 10, 32, 36, 52, 64, 96, 175, 243
                                        sResult = sResult & "KEY(" & title & "Key" & Format(i, "") & "D," & title & "Fnc" & Format(i, "") & "D," & Format(nWidth, "") & "," & Format(nHeight, "") & ",styTD);"
                                End Select
                            End If
                        End If
                End Select
            End If
            sResult &= vbCrLf
        End If
        Return sResult
    End Function

    Private Function SetMNUText(ByVal i As Integer) As String
        Dim nHeight As Integer
        Dim nX As Integer = Animation(i).TextX0
        Dim sResult As String
        Dim nY As Integer = Animation(i).TextY0
        Dim nWidth As Integer = Animation(i).TextX1 - Animation(i).TextX0
        nHeight = Animation(i).TextY1 - Animation(i).TextY0
        sResult = ""
        Return sResult
    End Function

End Module
