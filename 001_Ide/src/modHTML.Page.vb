' Builds the full HTML text of one visualisation page from the shared Animation array, the
' background picture and module-level user settings. HTMLPage first works out the page title and
' loads the background into pBack, whose pixel size then sets the viewport, the centering wrapper
' and the loader position. It then walks every animation entry and dispatches on ModuleID into
' labelled blocks for image, blink/bar/slider, switch, text, link and scene. GoTo joins these
' blocks, and helpers such as SetHTMLPicture, SetHTMLText and SetCommandString write the markup
' for each block. Page-wide flags are cleared on entry, and bSceneNames is raised here when a
' scene label reads "<>".
Partial Module modHTML
    ''' <summary>
    ''' Returns the page markup as one string, or an empty string when the background picture cannot
    ''' be found. It also changes module state: the b* flags, globalfName, title, pBack.Image, and
    ''' possibly FilePathName and the scale fields of module-15 entries.
    ''' </summary>
    Public Function HTMLPage(ByVal fName As String) As String
        Dim n As Integer
        Dim gName As String
        Dim fField As String
        Dim bNewWindow As Boolean
        Dim aspect As Double
        Dim FNameSelF As String = ""
        Dim Label As String = ""
        Dim LabelL As String = ""
        Dim PageData As String = ""

        ' These page-wide flags are cleared so nothing from a previously generated page carries
        ' over. Within this function only bSceneNames is set again.
        bVariables = False
        bSceneNames = False
        bScene = False
        bBlink = False
        bSlider = False
        bPicker = False
        bPopup = False
        ' The path is stored before separators are normalised, so globalfName keeps the caller's
        ' exact spelling.
        globalfName = fName
        ' All forward slashes become backslashes so that the InStrRev search for "\" below finds
        ' the last path component.
        Do While InStr(fName, "/") <> 0
            fName = fName.Replace("/", "\")
        Loop
        ' The title is the file name without folder or extension. For example,
        ' "proj/pages/Main.htm" becomes "proj\pages\Main.htm", then "Main.htm", then "Main". A
        ' name with no dot makes the LeftStr length -1.
        title = RightStr(fName, Len(fName) - InStrRev(fName, "\"))
        title = LeftStr(title, InStrRev(title, ".") - 1)
        ' Image references in the page use this relative web path with forward slashes, unlike the
        ' backslash file paths used to load the picture here.
        gName = (RelativePath & "/img/")
        ' An unset or empty FilePathName falls back to the project directory derived from
        ' UserMAPDir, and this is stored back into the module field.
        If (FilePathName Is Nothing) = True Or FilePathName = "" Then FilePathName = GetProjectDir(UserMAPDir)
        ' The background is looked for first in the project's img subfolder, then directly in
        ' FilePathName. Surrounding blanks in BackGroundPicture are trimmed for both lookups.
        If FileIO.FileSystem.FileExists(GetProjectDir(FilePathName) & "\img\" & Trim(BackGroundPicture)) Then
            pBack.Image = New Bitmap(PictureFile(GetProjectDir(FilePathName) & "\img\" & Trim(BackGroundPicture)))
        ElseIf FileIO.FileSystem.FileExists(FilePathName & "\" & Trim(BackGroundPicture)) Then
            pBack.Image = New Bitmap(PictureFile(FilePathName & "\" & Trim(BackGroundPicture)))
        Else
            ' Without a background there is no size to lay the page out with, so the user is told
            ' and the still-empty PageData is returned.
            MsgBox(LMsg(38) & FilePathName & BackGroundPicture, vbCritical, "BDGraph")
            HTMLPage = PageData
            Exit Function
        End If

        ' The page is declared as HTML 4.01 Transitional, and the application version is written
        ' into a comment.
        PageData &= "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01 Transitional//EN"" ""http://www.w3.org/TR/html4/loose.dtd"">" & vbCrLf
        PageData &= "<!-- Created by BDGraph " & My.Application.Info.Version.ToString & " -->" & vbCrLf
        PageData &= "<html>" & vbCrLf
        PageData &= "  <head>" & vbCrLf
        PageData &= "    <meta http-equiv=""Content-Type"" content=""text/html; charset=UTF-8""/>" & vbCrLf
        ' The full-screen mobile web-app meta tags go only into the page whose title is "index"
        ' (compared in any case), and only when FullScreen is set.
        If (FullScreen = True) And LCase(title) = "index" Then PageData &= "    <meta name=""apple-mobile-web-app-capable"" content=""yes"" />" & vbCrLf & "    <meta name=""apple-mobile-web-app-status-bar-style"" content=""black-translucent"" />" & vbCrLf
        ' The viewport adds the frame on each side; the vertical frame is scaled by the image
        ' aspect ratio. For example, an 800x600 picture with UserPageFrame 20 gives aspect 1.333,
        ' a vertical frame of CInt(15)=15, and a viewport of 840x630.
        aspect = CDbl(pBack.Image.Width) / CDbl(pBack.Image.Height)
        PageData &= "    <meta name=""viewport"" content=""width=" & Format(pBack.Image.Width + (2 * UserPageFrame), "") & ",height=" & Format(pBack.Image.Height + (2 * CInt(UserPageFrame / aspect)), "") & """/>" & vbCrLf
        ' When caching is not allowed by the user setting, no-cache and immediate-expiry headers
        ' are emitted.
        If UserCache = False Then
            PageData &= "    <meta http-equiv=""cache-control"" content=""no-cache""/>" & vbCrLf
            PageData &= "    <meta http-equiv=""expires"" content=""0""/>" & vbCrLf
        End If
        ' Text selection and the long-press callout are switched off for all elements on WebKit
        ' browsers.
        PageData &= "    <style type=""text/css"">*{-webkit-user-select: none;}</style>" & vbCrLf
        PageData &= "    <style type=""text/css"">*{-webkit-touch-callout: none;}</style>" & vbCrLf
        PageData &= "    <style>.none{border:0px}</style>" & vbCrLf
        ' The .hili class draws a bevel from UserHiLiColor. Top and left borders clear the high
        ' bit of each channel, giving a darker shade; bottom and right set it, giving a lighter
        ' one. For example, ARGB FF4080C0 gives 400040 and C080C0. RightStr keeps six digits,
        ' which pads small values and drops the alpha byte.
        PageData &= "    <style>.hili{border-top:1px solid #" & RightStr("000000" & Hex(UserHiLiColor.ToArgb And &H7F7F7F), 6) & "; border-left:1px solid #" & RightStr("000000" & Hex(UserHiLiColor.ToArgb And &H7F7F7F), 6) & "; border-bottom:1px solid #" & RightStr("000000" & Hex(UserHiLiColor.ToArgb Or &H808080), 6) & "; border-right:1px solid #" & RightStr("000000" & Hex(UserHiLiColor.ToArgb Or &H808080), 6) & "}</style>" & vbCrLf
        ' The text colour is the bitwise inverse of the background colour; for example, 000000
        ' gives FFFFFF. Full-height html/body without margins is needed only when the centering
        ' wrapper below is used.
        If (Info.MapFlag And 2) <> 0 Or UserPageFrame > 0 Then
            PageData &= "    <style type=""text/css"">html,body{height:100%;margin:0;padding:0;color:#" & RightStr("000000" & Hex(Info.Backcolor Xor &HFFFFFF), 6) & ";}</style>" & vbCrLf
        Else
            PageData &= "    <style type=""text/css"">html,body{color:#" & RightStr("000000" & Hex(Info.Backcolor Xor &HFFFFFF), 6) & ";}</style>" & vbCrLf
        End If
        PageData &= "    <title>" & title & "</title>" & vbCrLf
        PageData &= "  </head>" & vbCrLf
        ' LoadScripts() runs once the page has loaded. The body background uses the same six-digit
        ' hex form as the styles above.
        PageData &= "  <body bgcolor=""#" & RightStr("000000" & Hex(Info.Backcolor), 6) & """; onload=""LoadScripts();"">" & vbCrLf
        ' The three nested divs centre a box the size of the background picture. The absolute div
        ' puts its corner at 50%/50%, and the inner relative div moves back by -50%. The same
        ' condition at the end of the function closes all three.
        If (Info.MapFlag And 2) <> 0 Or UserPageFrame > 0 Then
            PageData &= "    <div style=""position:relative;height:100%;margin:0 auto;overflow:hidden;"">" & vbCrLf
            PageData &= "    <div style=""position:absolute;width:" & Format(pBack.Image.Width, "") & "px;height:" & Format(pBack.Image.Height, "") & "px;left:50%;top:50%"">" & vbCrLf
            PageData &= "    <div style=""position:relative;left:-50%;top:-50%;"">" & vbCrLf
        End If
        ' Sound
        PageData &= EmbedAudio(title & ".htm")

        ' The background image element is written with an empty src.
        PageData &= "    <img id=""backimg"" style=""position:absolute; left:0px;top:0px;z-index:0"" src="""" alt=""""/>" & vbCrLf
        ' Each animation entry contributes markup in array order, so later entries come later in
        ' the page.
        For n = 0 To AnimationNum - 1
            fField = ""
            ' FNameSelF is the per-entry reference name. It is used as the prefix for element ids
            ' and passed to the command builders; the link case rewrites it into a URL.
            FNameSelF = SetReference(Animation(n).ModuleID, n)
            ' Several module IDs do not output anything directly but jump into a shared block.
            ' Image-style modules jump to Set_Image, blink/bar/slider-style modules to Set_Blink,
            ' and switch-style modules to Set_Switch.
            Select Case Animation(n).ModuleID
                ' For modules 0 and 255 only built-in 13 produces output, a frame, which then
                ' continues into the text part at NextImg. Any other built-in ID writes nothing.
                Case 0, 255
                    If Animation(n).BuiltInID Then
                        Select Case Animation(n).BuiltInID
                            Case 13
                                PageData &= SetHTMLFrame(n)
                                GoTo NextImg
                        End Select
                    End If
                ' Module 160 is drawn as a plain image when it has no built-in element, otherwise
                ' through the blink/bar/slider block.
                Case 160
                    If Animation(n).BuiltInID = 0 Then GoTo Set_Image
                    GoTo Set_Blink
                Case 16, 32, 112, 175
' This is the shared image block for modules 16, 32, 112 and 175, and for 52, 10, 160 and 243 when
' they jump here.
Set_Image:
                    ' Ids follow "<ref>_i<n>" for the picture and "<ref>_l<n>" for the text. For
                    ' example, reference "Pump" at index 3 gives Pump_i3 and Pump_l3.
                    Label = FNameSelF & "_i" & Format(n, "")
                    LabelL = FNameSelf & "_l" & Format(n, "")
                    ' Flag bit 1 asks for a picture element. Without it only the text part at
                    ' NextImg is considered.
                    If (Animation(n).Flag And 1) Then
                        Label = FNameSelF & "_i" & Format(n, "")
                        PageData &= SetHTMLPicture(n)
                        PageData &= SetHTMLImageSource(n, Label, gName)
                        ' Command 15 delegates the click action to the auxiliary module and
                        ' command stored in ModuleIDAux/CommandAux, using only the low byte of
                        ' CommandAux.
                        If Animation(n).Command = 15 Then
                            fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n) & vbCrLf
                            If fField <> "" Then
                                PageData &= vbCrLf
                                PageData &= fField
                                PageData &= SetImageStyle(n, "pointer")
                            Else
                                PageData &= SetImageStyle(n, "")
                                If (Animation(n).Flag And 64) Then
                                    PageData &= "      </a>" & vbCrLf
                                End If
                                PageData &= "    </div>" & vbCrLf
                                GoTo NextImg
                            End If
                        ElseIf (Animation(n).ModuleID = 32) Or (Animation(n).ModuleID = 175) Or (Animation(n).ModuleID = 10) Or (Animation(n).ModuleID = 243) Or (Animation(n).ModuleID = 112) Or (Animation(n).ModuleID = 52) Then
                            Select Case Animation(n).Command
                                ' Only commands 1-4 and 14 make the picture clickable. Any other
                                ' command closes the element without a handler and skips to the
                                ' text part.
                                Case 1, 2, 3, 4, 14
                                    fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n) & vbCrLf
                                Case Else
                                    PageData &= SetImageStyle(n, "")
                                    If (Animation(n).Flag And 64) Then
                                        PageData &= "      </a>" & vbCrLf
                                    End If
                                    PageData &= "    </div>" & vbCrLf
                                    GoTo NextImg
                            End Select
                            ' The handler text goes straight after the image source attributes,
                            ' followed by a style with a pointer cursor.
                            PageData &= vbCrLf
                            PageData &= fField
                            PageData &= SetImageStyle(n, "pointer")
                        Else
                            PageData &= SetImageStyle(n, "")
                        End If
' When flag bit 64 is set, </a> is written before the closing div. The same pattern ends every
' element written below.
Pag_Img:                If (Animation(n).Flag And 64) Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
' This is the text part, reached after the picture part or by direct jump from modules 0/255
' (built-in 13), 15, 95 and 80. It runs only when flag bit 2 is set.
NextImg:            If Animation(n).Flag And 2 Then
                        LabelL = FNameSelf & "_l" & Format(n, "")
' The TextCase1 label lets module 80 reuse this path with its own "Text_l<n>" id instead of the
' reference-based one.
TextCase1:                  PageData &= SetHTMLText(n, LabelL)
                        ' SetHTMLText leaves the style attribute open, so each branch must end it.
                        ' It is either closed with a quote, or extended with a pointer cursor and
                        ' followed by the handler.
                        If Animation(n).Command = 15 Then
                            fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n)
                            ' Here no line break is appended, so an empty auxiliary command really
                            ' does fall back to a plain closing quote.
                            If fField <> "" Then
                                PageData &= "; cursor:pointer""" & vbCrLf
                                PageData &= fField
                            Else
                                PageData &= """"
                            End If
                        ElseIf (Animation(n).ModuleID = 32) Or (Animation(n).ModuleID = 175) Or (Animation(n).ModuleID = 10) Or (Animation(n).ModuleID = 243) Or (Animation(n).ModuleID = 112) Or (Animation(n).ModuleID = 52) Then
                            Select Case Animation(n).Command
                                Case 1, 2, 3, 4, 14
                                    fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n)
                                Case Else
                                    PageData &= """"
                                    GoTo Label_Text
                            End Select
                            PageData &= "; cursor:pointer""" & vbCrLf
                            PageData &= fField
                        ElseIf Animation(n).ModuleID = 15 Then
                            Animation(n).ZeroValue = 0
                            Animation(n).FieldZeroValue = 0
                            Animation(n).FullScaleValue = 0
                            Animation(n).FieldFullScaleValue = 0
                            ' Ranges by ModulePoint: 1 gives 0-23, 2 or 3 give 0-59, 4 gives 1-7,
                            ' 5 gives 1-31, 6 gives 1-12, and 7 gives 0-99. Any other value leaves
                            ' all four at 0.
                            Select Case Animation(n).ModulePoint
                                Case 1
                                    Animation(n).FullScaleValue = 23
                                    Animation(n).FieldFullScaleValue = 23
                                Case 2, 3
                                    Animation(n).FullScaleValue = 59
                                    Animation(n).FieldFullScaleValue = 59
                                Case 4
                                    Animation(n).ZeroValue = 1
                                    Animation(n).FieldZeroValue = 1
                                    Animation(n).FullScaleValue = 7
                                    Animation(n).FieldFullScaleValue = 7
                                Case 5
                                    Animation(n).ZeroValue = 1
                                    Animation(n).FieldZeroValue = 1
                                    Animation(n).FullScaleValue = 31
                                    Animation(n).FieldFullScaleValue = 31
                                Case 6
                                    Animation(n).ZeroValue = 1
                                    Animation(n).FieldZeroValue = 1
                                    Animation(n).FullScaleValue = 12
                                    Animation(n).FieldFullScaleValue = 12
                                Case 7
                                    Animation(n).FullScaleValue = 99
                                    Animation(n).FieldFullScaleValue = 99
                            End Select
                            ' On the page titled "index" the module-15 text gets no click handler;
                            ' on every other page it is clickable.
                            If LCase(title) <> "index" Then
                                fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n)
                                PageData &= "; cursor:pointer""" & vbCrLf
                                PageData &= fField
                            Else
                                PageData &= """" & vbCrLf
                            End If
                        Else
                            PageData &= """"
                        End If
' Module 80 always writes its stored text. Other modules leave the span empty when UseWaitImage is
' set.
Label_Text:             If Animation(n).ModuleID = 80 Then
                            PageData &= ">" & ByteArrayToString(Animation(n).IconOffText) & "</span>" & vbCrLf
                        Else
                            If UseWaitImage = True Then
                                PageData &= "></span>" & vbCrLf
                            Else
                                PageData &= ">" & ByteArrayToString(Animation(n).IconOffText) & "</span>" & vbCrLf
                            End If
                        End If
                        If (Animation(n).Flag And 64) <> 0 Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
                    ' This ends processing of the entry so execution never runs on into the blink
                    ' block that follows in the source.
                    Continue For
                Case 48, 64, 128, 176
' This is the shared blink/bar/slider block for modules 48, 64, 128 and 176, and for 160 and 243
' when they jump here.
Set_Blink:
                    Label = FNameSelF & "_i" & Format(n, "")
                    LabelL = FNameSelf & "_l" & Format(n, "")
                    If (Animation(n).Flag And 1) Then
                        Label = FNameSelF & "_i" & Format(n, "")
                        PageData &= SetHTMLPicture(n)
                        PageData &= SetHTMLImageSource(n, Label, gName)
                        ' As in the image block, command 15 uses the auxiliary module/command.
                        ' Because a line break is appended, the else branch is reached only if
                        ' that concatenation is empty.
                        If Animation(n).Command = 15 Then
                            fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n) & vbCrLf
                            If fField <> "" Then
                                PageData &= vbCrLf
                                PageData &= fField
                                PageData &= SetImageStyle(n, "pointer")
                            Else
                                PageData &= SetImageStyle(n, "")
                                PageData &= "    </div>" & vbCrLf
                                If (Animation(n).Flag And 64) Then
                                    PageData &= "      </a>" & vbCrLf
                                End If
                                GoTo Off_Blink
                            End If
                        ElseIf (Animation(n).ModuleID = 64) Or (Animation(n).ModuleID = 128) Or (Animation(n).ModuleID = 176) Or (Animation(n).ModuleID = 243) Then
                            Select Case Animation(n).Command
                                ' Blink-type clickable commands are 10-13 and 16. Any other
                                ' command closes the img tag directly and moves on to the built-in
                                ' element at Off_Blink.
                                Case 10, 11, 12, 13, 16
                                    fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n) & vbCrLf
                                Case Else
                                    PageData &= "/>" & vbCrLf
                                    If (Animation(n).Flag And 64) Then
                                        PageData &= "      </a>" & vbCrLf
                                    End If
                                    PageData &= "    </div>" & vbCrLf
                                    GoTo Off_Blink
                            End Select
                            PageData &= vbCrLf
                            PageData &= fField
                            PageData &= SetImageStyle(n, "pointer")
                        Else
                            PageData &= SetImageStyle(n, "")
                        End If
Blink_Img:           If (Animation(n).Flag And 64) Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
Off_Blink:
                    ' A nonzero BuiltInID adds a bar, slider or picker after any picture. The text
                    ' part below follows in either case.
                    If Animation(n).BuiltInID Then
                        Select Case Animation(n).BuiltInID
                            ' Built-ins 1 and 2 write two nested elements: the background bar,
                            ' then the moving bar. Each gets its own cursor and handler so that
                            ' clicking either part triggers the command.
                            Case 1, 2
                                PageData &= SetHTMLBackgroundBar(n, FNameSelF)
                                If Animation(n).Command = 15 Then
                                    fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n) & vbCrLf
                                    If fField <> "" Then
                                        PageData &= " cursor:pointer;""" & vbCrLf
                                        PageData &= fField
                                    Else
                                        PageData &= """"
                                    End If
                                ElseIf (Animation(n).ModuleID = 64) Or (Animation(n).ModuleID = 128) Or (Animation(n).ModuleID = 176) Or (Animation(n).ModuleID = 243) Then
                                    Select Case Animation(n).Command
                                        Case 10, 11, 12, 13, 16
                                            fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n)
                                        Case Else
                                            PageData &= """"
                                            GoTo Slider_Bc
                                    End Select
                                    PageData &= " cursor:pointer;""" & vbCrLf
                                    PageData &= fField
                                Else
                                    PageData &= """"
                                End If
' This closes the opening tag left by SetHTMLBackgroundBar and ends its inner div before the
' second element starts.
Slider_Bc:                      PageData &= ">" & vbCrLf
                                PageData &= "        </div>" & vbCrLf
                                ' Built-in 1 uses SetHTMLVBar and built-in 2 uses SetHTMLHBar; the
                                ' rest of the handling is identical.
                                Select Case Animation(n).BuiltInID
                                    Case 1
                                        PageData &= SetHTMLVBar(n, FNameSelF)
                                    Case 2
                                        PageData &= SetHTMLHBar(n, FNameSelF)
                                End Select
                                If Animation(n).Command = 15 Then
                                    fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n) & vbCrLf
                                    If fField <> "" Then
                                        PageData &= " cursor:pointer;""" & vbCrLf
                                        PageData &= fField
                                    Else
                                        PageData &= """"
                                    End If
                                ElseIf (Animation(n).ModuleID = 64) Or (Animation(n).ModuleID = 128) Or (Animation(n).ModuleID = 176) Or (Animation(n).ModuleID = 243) Then
                                    Select Case Animation(n).Command
                                        Case 10, 11, 12, 13, 16
                                            fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n)
                                        Case Else
                                            PageData &= """"
                                            GoTo Slider_H
                                    End Select
                                    PageData &= " cursor:pointer;""" & vbCrLf
                                    PageData &= fField
                                Else
                                    PageData &= """"
                                End If
Slider_H:                       PageData &= ">" & vbCrLf
                                PageData &= "        </div>" & vbCrLf
                                ' The extra closing div ends the outer container of the two-part
                                ' bar.
                                PageData &= "    </div>" & vbCrLf
                            Case 6
                                ' Slider built-ins map to a size factor (0.5, 1, 1.5 or 2) and an
                                ' orientation argument (0 or 1). For example, 6 gives (0.5, 0) and
                                ' 17 gives (1.5, 1).
                                PageData &= SetHTMLSlider(n, FNameSelF, 0.5, 0)
                            Case 3
                                PageData &= SetHTMLSlider(n, FNameSelF, 1, 0)
                            Case 16
                                PageData &= SetHTMLSlider(n, FNameSelF, 1.5, 0)
                            Case 7
                                PageData &= SetHTMLSlider(n, FNameSelF, 2, 0)
                            Case 11
                                PageData &= SetHTMLSlider(n, FNameSelF, 0.5, 1)
                            Case 10
                                PageData &= SetHTMLSlider(n, FNameSelF, 1, 1)
                            Case 17
                                PageData &= SetHTMLSlider(n, FNameSelF, 1.5, 1)
                            Case 12
                                PageData &= SetHTMLSlider(n, FNameSelF, 2, 1)
                            Case 4
                                ' Pickers 4 and 5 pass 1 and pickers 8 and 9 pass 2, so 4/5 and
                                ' 8/9 produce the same call.
                                PageData &= SetHTMLPicker(n, FNameSelF, 1)
                            Case 8
                                PageData &= SetHTMLPicker(n, FNameSelF, 2)
                            Case 5
                                PageData &= SetHTMLPicker(n, FNameSelF, 1)
                            Case 9
                                PageData &= SetHTMLPicker(n, FNameSelF, 2)
                        End Select
                    End If
                    ' The text part for the blink block follows the same open-style, handler,
                    ' close pattern as the image block's text, with the blink command set.
                    If Animation(n).Flag And 2 Then
                        LabelL = FNameSelf & "_l" & Format(n, "")
                        PageData &= SetHTMLText(n, LabelL)
                        If Animation(n).Command = 15 Then
                            fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n)
                            If fField <> "" Then
                                PageData &= "; cursor:pointer""" & vbCrLf
                                PageData &= fField
                            Else
                                PageData &= """"
                            End If
                        ElseIf (Animation(n).ModuleID = 64) Or (Animation(n).ModuleID = 128) Or (Animation(n).ModuleID = 176) Or (Animation(n).ModuleID = 243) Then
                            Select Case Animation(n).Command
                                Case 10, 11, 12, 13, 16
                                    fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n)
                                Case Else
                                    PageData &= """"
                                    GoTo Slider_Text
                            End Select
                            PageData &= "; cursor:pointer""" & vbCrLf
                            PageData &= fField
                        Else
                            PageData &= """"
                        End If
Slider_Text:
                        If UseWaitImage = True Then
                            PageData &= "></span>" & vbCrLf
                        Else
                            PageData &= ">" & ByteArrayToString(Animation(n).IconOffText) & "</span>" & vbCrLf
                        End If
                        If (Animation(n).Flag And 64) <> 0 Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
                    Continue For
                Case 36
' This is the switch block for module 36, and for 52 (ModulePoint 1) and 10 (commands 5-9) when
' they jump here.
Set_Switch:         Label = FNameSelF & "_i" & Format(n, "")
                    LabelL = FNameSelf & "_l" & Format(n, "")
                    If (Animation(n).Flag And 1) Then
                        Label = FNameSelF & "_i" & Format(n, "")
                        PageData &= SetHTMLPicture(n)
                        PageData &= SetHTMLImageSource(n, Label, gName)
                        ' Unlike the other blocks, each branch here closes its own anchor and div
                        ' instead of sharing a common tail.
                        If Animation(n).Command = 15 Then
                            fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n) & vbCrLf
                            If fField <> "" Then
                                PageData &= vbCrLf
                                PageData &= fField
                                PageData &= SetImageStyle(n, "pointer")
                                If (Animation(n).Flag And 64) Then
                                    PageData &= "      </a>" & vbCrLf
                                End If
                                PageData &= "    </div>" & vbCrLf
                            Else
                                PageData &= SetImageStyle(n, "")
                                If (Animation(n).Flag And 64) Then
                                    PageData &= "      </a>" & vbCrLf
                                End If
                                PageData &= "    </div>" & vbCrLf
                            End If
                        Else
                            ' No module check is made in this branch: any switch entry whose
                            ' command is not 15 is tested against the switch command set.
                            Select Case Animation(n).Command
                                ' For the picture, commands 5-9, 12 and 13 are clickable. Anything
                                ' else is written without a handler and jumps to the text part.
                                Case 5, 6, 7, 8, 9, 12, 13
                                    fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n) & vbCrLf
                                Case Else
                                    PageData &= SetImageStyle(n, "")
                                    If (Animation(n).Flag And 64) Then
                                        PageData &= "      </a>" & vbCrLf
                                    End If
                                    PageData &= "    </div>" & vbCrLf
                                    GoTo Switch_Text
                            End Select
                            PageData &= vbCrLf
                            PageData &= fField
                            PageData &= SetImageStyle(n, "pointer")
                            If (Animation(n).Flag And 64) Then
                                PageData &= "      </a>" & vbCrLf
                            End If
                            PageData &= "    </div>" & vbCrLf
                        End If
                    End If
Switch_Text:
                    ' The text part runs only for flag bit 2. It is reached whether or not a
                    ' picture was written.
                    If Animation(n).Flag And 2 Then
                        LabelL = FNameSelf & "_l" & Format(n, "")
                        PageData &= SetHTMLText(n, LabelL)
                        If Animation(n).Command = 15 Then
                            fField = SetCommandStringAux(Animation(n).ModuleIDAux, Animation(n).CommandAux And &HFFS, n)
                            If fField <> "" Then
                                PageData &= "; cursor:pointer""" & vbCrLf
                            Else
                                PageData &= """"
                            End If
                            PageData &= fField
                            If UseWaitImage = True Then
                                PageData &= "></span>" & vbCrLf
                            Else
                                PageData &= ">" & ByteArrayToString(Animation(n).IconOffText) & "</span>" & vbCrLf
                            End If
                            If (Animation(n).Flag And 64) <> 0 Then
                                PageData &= "      </a>" & vbCrLf
                            End If
                            PageData &= "    </div>" & vbCrLf
                        Else
                            ' The text part accepts only commands 5-9, so commands 12 and 13 make
                            ' the picture clickable but not the text.
                            Select Case Animation(n).Command
                                Case 5, 6, 7, 8, 9
                                    fField = SetCommandString(Animation(n).ModuleID, FNameSelF, Animation(n).Command And &HFFS, n)
                                Case Else
                                    PageData &= """"
                                    GoTo Switch_Text_
                            End Select
                            PageData &= "; cursor:pointer""" & vbCrLf
                            PageData &= fField
' This shared tail writes the span content, which is left empty when UseWaitImage is set, then the
' optional </a> and the closing div.
Switch_Text_:                   If UseWaitImage = True Then
                                PageData &= "></span>" & vbCrLf
                            Else
                                PageData &= ">" & ByteArrayToString(Animation(n).IconOffText) & "</span>" & vbCrLf
                            End If
                            If (Animation(n).Flag And 64) <> 0 Then
                                PageData &= "      </a>" & vbCrLf
                            End If
                            PageData &= "    </div>" & vbCrLf
                        End If
                    End If
                    Continue For
                ' Module 52 is drawn as a switch when ModulePoint is 1, otherwise as an image.
                Case 52
                    If Animation(n).ModulePoint = 1 Then GoTo Set_Switch
                    GoTo Set_Image
                ' Module 10 picks its block by command: 0-4 and 14 go to the image block, 5-9 to
                ' the switch block. Any other command writes nothing for this entry.
                Case 10
                    If (Animation(n).Command = 0) Or (Animation(n).Command = 1) Or (Animation(n).Command = 3) Or (Animation(n).Command = 4) Or (Animation(n).Command = 14) Or (Animation(n).Command = 2) Then GoTo Set_Image
                    If (Animation(n).Command = 5) Or (Animation(n).Command = 6) Or (Animation(n).Command = 7) Or (Animation(n).Command = 8) Or (Animation(n).Command = 9) Then GoTo Set_Switch
                ' Module 243 with ModulePoint 1 uses the blink block, otherwise the image block.
                Case 243
                    If Animation(n).ModulePoint = 1 Then GoTo Set_Blink
                    GoTo Set_Image
                ' Module 15 has no picture part; it goes straight to the text part, where its
                ' value range is set.
                Case 15
                    Label = FNameSelF & "_i" & Format(n, "")
                    LabelL = FNameSelf & "_l" & Format(n, "")
                    GoTo NextImg
                ' Module 95 writes a bare image with the "<ref>_i<n>" id and an empty source, then
                ' continues to the text part.
                Case 95
                    Label = FNameSelF & "_i" & Format(n, "")
                    LabelL = FNameSelf & "_l" & Format(n, "")
                    If (Animation(n).Flag And 1) Then
                        PageData &= SetHTMLPicture(n)
                        PageData &= "      <img id=""" & Label & """ src="""" alt=""""/>" & vbCrLf
                        If (Animation(n).Flag And 64) Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
                    GoTo NextImg
                ' Module 96 writes links. The reference name is turned into a target URL, and both
                ' the picture and the text use it.
                Case 96
                    ' A leading "/n/" is matched in any case, stripped from the target and
                    ' recorded only in bNewWindow, which is passed to SetNewURL.
                    If LCase(LeftStr(FNameSelF, 3)) = "/n/" Then
                        bNewWindow = True
                        FNameSelF = RightStr(FNameSelF, Len(FNameSelF) - 3)
                    Else
                        bNewWindow = False
                    End If

                    If InStr(LCase(FNameSelF), "http://") = 0 And InStr(LCase(FNameSelF), "https://") = 0 Then
                        ' Everything after the last dot is dropped but the dot is kept; a name
                        ' without a dot gets one. This makes "Setup.htm" and "Setup" both become
                        ' "Setup.".
                        If InStr(FNameSelF, ".") Then
                            FNameSelF = LeftStr(FNameSelF, InStrRev(FNameSelF, "."))
                        Else
                            FNameSelF &= "."
                        End If
                        ' These names are matched with their trailing dot and in any case. Most
                        ' map to fixed root pages, "uindex." maps to a relative page, and "<<."
                        ' maps to a browser back step.
                        Select Case LCase(FNameSelF)
                            Case "config."
                                FNameSelF = "/webconfig.htm"
                            Case "upload."
                                FNameSelF = "/webupload.htm"
                            Case "password."
                                FNameSelF = "/webpass.htm"
                            Case "info."
                                FNameSelF = "/webinfo.htm"
                            Case "logout."
                                FNameSelF = "/weblogout.htm"
                            Case "reset."
                                FNameSelF = "/webreset.htm"
                            Case "conn."
                                FNameSelF = "/webconn.htm"
                            Case "diag."
                                FNameSelF = "/webdiag.htm"
                            Case "<<."
                                FNameSelF = "javascript:history.go(-1)"
                            Case "index."
                                FNameSelF = "/index.htm"
                            Case "uindex."
                                FNameSelF = "uindex.htm"
                            Case Else
                                ' A query part is kept after the inserted extension. For example,
                                ' "Page?x=1" becomes "Page?x=1.", then "Page.htm?x=1.", and the
                                ' last character is dropped to give "Page.htm?x=1".
                                If InStr(FNameSelF, "?") Then
                                    FNameSelF = LeftStr(FNameSelF, InStr(FNameSelF, "?") - 1) & ".htm" & RightStr(FNameSelF, Len(FNameSelF) - InStr(FNameSelF, "?") + 1)
                                    FNameSelF = LeftStr(FNameSelF, Len(FNameSelF) - 1)
                                Else
                                    ' With no query, ".htm" is completed from the kept dot; for
                                    ' example, "Setup." becomes "Setup.htm".
                                    FNameSelF &= "htm"
                                End If
                        End Select
                    End If
                    If (Animation(n).Flag And 1) Then
                        PageData &= SetHTMLPicture(n)
                        ' Link images use the id "Page_<n>" rather than the reference-based id.
                        ' The img tag is left open for SetNewURL's attributes.
                        Label = "Page_" & Format(n, "")
                        PageData &= "      <img id=""" & Label & """ src="""" alt=""""" & vbCrLf
                        ' Flag bit 8 adds a command that runs with the link. Its JavaScript is
                        ' built by SetCommandUrl and followed by an expression adding the current
                        ' time from new Date().getTime().
                        If (Animation(n).Flag And 8) Then
                            ' Command packs the target module in the high byte and the command in
                            ' the low byte. For example, &H2003 gives module 32 (&H2003 \ 256) and
                            ' command 3.
                            fField = SetCommandUrl(Animation(n).Command \ 256, SetReference(Animation(n).Command \ 256, n), Animation(n).Command And &HFFS, n)
                            fField &= ";','+ new Date().getTime();"
                        Else
                            fField = ""
                        End If
                        ' SetNewURL gets the stripped target, the new-window choice and the
                        ' optional command text.
                        PageData &= SetNewURL(n, bNewWindow, fField, FNameSelF) & vbCrLf
                        PageData &= "           style=""cursor:pointer""/>" & vbCrLf
                        If (Animation(n).Flag And 64) Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
                    ' The text link uses the same target and optional command as the picture link,
                    ' always with a pointer cursor.
                    If (Animation(n).Flag And 2) Then
                        LabelL = FNameSelf & "_l" & Format(n, "")
                        PageData &= SetHTMLText(n, LabelL)
                        PageData &= "; cursor:pointer""" & vbCrLf
                        If (Animation(n).Flag And 8) Then
                            fField = SetCommandUrl(Animation(n).Command \ 256, SetReference(Animation(n).Command \ 256, n), Animation(n).Command And &HFFS, n)
                            fField &= ";','+ new Date().getTime();"
                        Else
                            fField = ""
                        End If
                        PageData &= SetNewURL(n, bNewWindow, fField, FNameSelF)
                        PageData &= ">" & ByteArrayToString(Animation(n).IconOffText) & "</span>" & vbCrLf
                        If (Animation(n).Flag And 64) Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
                Case 80
                    ' Module 80 takes the generic text path with a fixed "Text_l<n>" id; its
                    ' stored text is always shown at Label_Text.
                    LabelL = "Text_l" & Format(n, "")
                    GoTo TextCase1
                ' Scene entries use the ids "Scene_<n>" and "Scene_l<n>". Both parts are always
                ' clickable when present.
                Case 144
                    If (Animation(n).Flag And 1) Then
                        PageData &= SetHTMLPicture(n)
                        Label = "Scene_" & Format(n, "")
                        PageData &= "      <img id=""" & Label & """ src="""" alt=""""" & vbCrLf
                        ' The reference argument is JavaScript text, so the generated command
                        ' concatenates the result of SceneDir() at run time rather than a fixed
                        ' name.
                        fField = SetCommandString(Animation(n).ModuleID, " + SceneDir() + ", Animation(n).Command And &HFFS, n)
                        PageData &= fField & vbCrLf
                        PageData &= "           style=""cursor:pointer""/>" & vbCrLf
                        If Animation(n).Flag And 64 Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
                    If (Animation(n).Flag And 2) Then
                        ' A scene label whose text is exactly "<>" raises bSceneNames for the rest
                        ' of page generation.
                        If ByteArrayToString(Animation(n).IconOffText) = "<>" Then bSceneNames = True
                        LabelL = "Scene_l" & Format(n, "")
                        PageData &= SetHTMLText(n, LabelL)
                        PageData &= "; cursor:pointer""" & vbCrLf
                        fField = SetCommandString(Animation(n).ModuleID, "+ SceneDir() + ", Animation(n).Command And &HFFS, n)
                        PageData &= fField
                        PageData &= ">" & ByteArrayToString(Animation(n).IconOffText) & "</span>" & vbCrLf
                        If (Animation(n).Flag And 64) <> 0 Then
                            PageData &= "      </a>" & vbCrLf
                        End If
                        PageData &= "    </div>" & vbCrLf
                    End If
            End Select
        Next
        ' The 32-pixel loader image is centred on the background; for an 800x600 picture this is
        ' left 384, top 284.
        PageData &= "    <img id=""loader"" style=""position:absolute; left:" & Format((pBack.Image.Width - 32) \ 2, "") & "px;top:" & Format((pBack.Image.Height - 32) \ 2, "") & "px;z-index:0"" src="""" alt=""""/>" & vbCrLf
        ' These close the three centering divs, and must use the same condition as the one that
        ' opened them.
        If (Info.MapFlag And 2) <> 0 Or UserPageFrame > 0 Then
            PageData &= "    </div>" & vbCrLf
            PageData &= "    </div>" & vbCrLf
            PageData &= "    </div>" & vbCrLf
        End If
        PageData &= "  </body>" & vbCrLf
        PageData &= "</html>" & vbCrLf
        ' The assembled markup is returned; every path that reaches here has closed body and html.
        HTMLPage = PageData
    End Function
End Module
