' Builds the inline JavaScript block for a generated HTML page as one string, with each
' JSFunction_ helper returning a fragment that Scripts concatenates in a fixed order. At runtime
' the emitted code runs as a chain: LoadScripts loads each external script in turn, then
' HideElements and LoadImages run, images are preloaded one by one with ImageLoaded wiring them
' into the page, and LoadCompleted finally hides the loader and starts polling. The helpers share
' the module-level indent string and the imgArray and scriptArray lists. JSFunction_LoadImages
' must run before JSFunction_LoadCompleted, because the latter looks up icon positions in
' imgArray.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Drawing.Color
Imports Microsoft.Win32
Imports System.Security.AccessControl

Partial Module modHTML

#Region "Scripts"

    ' creates the script lines for the file being created
    Public Function Scripts(fName As String) As String
        Dim Myscripts As String, Pos As Integer
        Dim RotationMapName As String

        Myscripts = ""
        ' The JSFunction_ helpers below read this shared indent, so it has to be set before any of
        ' them is called.
        indent = "    "

        ' start scripts area
        Myscripts = Myscripts & vbNewLine
        Myscripts = Myscripts & "<script type=" & Chr(34) & "text/javascript" & Chr(34) & ">" & vbNewLine
        Myscripts = Myscripts & "<!--" & vbNewLine

        ' Order matters here: LoadImages rebuilds imgArray, and LoadCompleted then maps each icon
        ' to its position in that array to build the ImageLoaded switch.
        Myscripts = Myscripts & JSFunction_LoadScripts()

        Myscripts = Myscripts & JSFunction_LoadImages()

        Myscripts = Myscripts & JSFunction_LoadCompleted()

        ' With scene names enabled, JSFunction_UpdateNames supplies the names part; otherwise
        ' StartPolling is emitted here around SetPollingTask, because LoadCompleted always ends
        ' with a call to StartPolling().
        If bSceneNames Then
            Myscripts = Myscripts & JSFunction_UpdateNames(fName)
        Else
            ' to poll for status change
            Myscripts = Myscripts & "function StartPolling() {" & vbNewLine
            Myscripts = Myscripts & SetPollingTask(fName)
            Myscripts = Myscripts & "}" & vbNewLine
        End If

        Myscripts = Myscripts & JSFunction_UpdateStatus()

        If bSlider Then Myscripts = Myscripts & JSFunction_UpdateSliders()

        If bSlider Then Myscripts = Myscripts & JSFunction_LoadSlider()

        If bPicker Then Myscripts = Myscripts & JSFunction_LoadPicker()

        Myscripts = Myscripts & JSFunction_HideElements()

        ' to change the orientation
        Myscripts = Myscripts & "function SetOrientation() {" & vbNewLine

        ' SetOrientation is always emitted, but when no rotation map is set the jump below leaves
        ' its body empty, so orientation changes do nothing.
        RotationMapName = modPublic.ByteArrayToString(Info.RotationMap)
        If RotationMapName = "" Then GoTo Cont_Scripts

        ' Only the part before the first dot is kept, so a rotation map stored as "plan.htm"
        ' becomes "plan" and is given the .htm suffix again below.
        Pos = InStr(RotationMapName, ".")
        If Pos Then RotationMapName = LeftStr(RotationMapName, Pos - 1)

        Myscripts = Myscripts & "    ChangeOrientation('"

        ' Bit 1 of MapFlag swaps the argument order: when it is set, the rotation map page is
        ' passed first and this page's title second; otherwise this page comes first.
        If (Info.MapFlag And 1) Then
            Myscripts = Myscripts & RotationMapName & ".htm', '" & title & ".htm');" & vbNewLine
        Else
            Myscripts = Myscripts & title & ".htm', '" & RotationMapName & ".htm');" & vbNewLine
        End If

Cont_Scripts:
        Myscripts = Myscripts & "}" & vbNewLine

        ' Emitted only when a user page width is set, and runs at the top level as soon as the
        ' script is parsed. On iPad, iPhone or iPod platforms it sets the viewport initial-scale
        ' so that the background image fills the screen.
        If (modPublic.UserPageWidth) Then
            Myscripts = Myscripts & "var Scale;" & vbNewLine
            Myscripts = Myscripts & "var orientation = window.orientation;" & vbNewLine

            Myscripts = Myscripts & "var iDevices = ['iPad','iPhone','iPod'];" & vbNewLine
            Myscripts = Myscripts & "if (!!navigator.platform) {" & vbNewLine
            Myscripts = Myscripts & "    while (iDevices.length) {" & vbNewLine
            Myscripts = Myscripts & "        if (navigator.platform === iDevices.pop()) {" & vbNewLine
            Myscripts = Myscripts & "            if ( (orientation == 90) || (orientation == -90) ) {" & vbNewLine
            ' A rotated device (orientation 90 or -90) divides by screen.height; otherwise
            ' screen.width is used. For example, a 1024 px wide background on a 768 px wide screen
            ' gives Scale = 0.75.
            Myscripts = Myscripts & "                Scale = (screen.height/" & Format(pBack.Image.Width, "") & ");" & vbNewLine
            Myscripts = Myscripts & "            } else {" & vbNewLine
            Myscripts = Myscripts & "                Scale = (screen.width/" & Format(pBack.Image.Width, "") & ");" & vbNewLine
            Myscripts = Myscripts & "            }" & vbNewLine
            Myscripts = Myscripts & "            document.querySelector(" & Chr(34) & "meta[name=viewport]" & Chr(34) & ").setAttribute('content','initial-scale=' + Scale);" & vbNewLine
            Myscripts = Myscripts & "        }" & vbNewLine
            Myscripts = Myscripts & "    }" & vbNewLine
            Myscripts = Myscripts & "}" & vbNewLine
        End If

        ' Only language 1 adds the setWarningMsg call; any other language value emits nothing
        ' here.
        Select Case modLanguage.Language
            Case 1
                Myscripts = Myscripts & "setWarningMsg('User not authorized!');" & vbNewLine
        End Select

        ' end scripts area
        Myscripts = Myscripts & "-->" & vbNewLine
        Myscripts = Myscripts & "</script>" & vbNewLine

        ' The popup library is loaded as a separate external script tag after the inline block,
        ' and its images path is passed in the query string.
        If bPopup Then Myscripts = Myscripts & "<script type=" & _
                                               Chr(34) & "text/javascript" & _
                                               Chr(34) & " src=" & _
                                               Chr(34) & modPublic.RelativePath & _
                                               "/js/top_up-min.js?images_path=" & _
                                               modPublic.RelativePath & "/topup/" & _
                                               Chr(34) & "></script>" & vbNewLine
        Scripts = Myscripts

        Exit Function
    End Function

    ' creates the javascript code to load images when page opens
    '-----------------------------------------------------------
    Private Function JSFunction_LoadImages() As String
        ' Rebuilds imgArray and emits the sequential image preloader. Slot 0 is always the loader
        ' gif and slot 1 is always the background, which NextImage and ImageLoaded depend on.
        Dim i As Integer
        Dim iconOffName As String, iconImage As String, albtxt As String, IconOnName As String
        Dim myscripts As String, path As String, index As Integer

        myscripts = ""

        path = modPublic.RelativePath & "/img/"

        ' ReDim Preserve down to one element throws away any list left over from an earlier page,
        ' so every call starts fresh.
        ReDim Preserve imgArray(0)
        imgArray(0) = path & "ajax-loader.gif"

        ReDim Preserve imgArray(UBound(imgArray) + 1)
        imgArray(UBound(imgArray)) = path & Trim(BackGroundPicture)

        ' Only animations with bit 1 of Flag set contribute images. Their off, on and alt names
        ' are each added once, with Array.IndexOf skipping paths already in the list; the loader,
        ' background, popup and picker entries are added without that check.
        For i = 0 To AnimationNum - 1
            If (Animation(i).Flag And 1) Then
                iconOffName = modPublic.ByteArrayToString(Animation(i).IconOffName)
                IconOnName = modPublic.ByteArrayToString(Animation(i).IconOnName)
                albtxt = modPublic.ByteArrayToString(Animation(i).IconAltName)

                If iconOffName <> "" Then
                    iconImage = path & iconOffName
                    index = Array.IndexOf(imgArray, iconImage)
                    If index < 0 Then
                        ReDim Preserve imgArray(UBound(imgArray) + 1)
                        imgArray(UBound(imgArray)) = iconImage
                    End If
                End If
                If IconOnName <> "" Then
                    iconImage = path & IconOnName
                    index = Array.IndexOf(imgArray, iconImage)
                    If index < 0 Then
                        ReDim Preserve imgArray(UBound(imgArray) + 1)
                        imgArray(UBound(imgArray)) = iconImage
                    End If
                End If
                If albtxt <> "" Then
                    iconImage = path & albtxt
                    index = Array.IndexOf(imgArray, iconImage)
                    If index < 0 Then
                        ReDim Preserve imgArray(UBound(imgArray) + 1)
                        imgArray(UBound(imgArray)) = iconImage
                    End If
                End If
            End If
        Next i

        If (bPopup) Then
            ' add loader images
            iconImage = modPublic.RelativePath & "/topup/loader.gif"
            ReDim Preserve imgArray(UBound(imgArray) + 1)
            imgArray(UBound(imgArray)) = iconImage

            iconImage = modPublic.RelativePath & "/topup/dashboard/sprite.png"
            ReDim Preserve imgArray(UBound(imgArray) + 1)
            imgArray(UBound(imgArray)) = iconImage

            iconImage = modPublic.RelativePath & "/topup/dashboard/middle.png"
            ReDim Preserve imgArray(UBound(imgArray) + 1)
            imgArray(UBound(imgArray)) = iconImage

            iconImage = modPublic.RelativePath & "/topup/dashboard/close_link.png"
            ReDim Preserve imgArray(UBound(imgArray) + 1)
            imgArray(UBound(imgArray)) = iconImage
        End If

        If (bPicker) Then
            ' add color picker images
            iconImage = path & "ccPicker.png"
            ReDim Preserve imgArray(UBound(imgArray) + 1)
            imgArray(UBound(imgArray)) = iconImage

            iconImage = path & "lcPicker.png"
            ReDim Preserve imgArray(UBound(imgArray) + 1)
            imgArray(UBound(imgArray)) = iconImage
        End If

        ' The loop leaves a trailing comma, so an empty '' entry closes the array. The loaded
        ' count below is UBound + 1, so that empty entry is never requested.
        myscripts = myscripts & "window.image = ["
        For i = 0 To UBound(imgArray)
            myscripts = myscripts & "'" & imgArray(i) & "',"
        Next i
        myscripts = myscripts & "''];" & vbNewLine

        myscripts = myscripts & "var images = new Array(" & Format(UBound(imgArray) + 1, "") & ");" & vbNewLine
        myscripts = myscripts & "var imgIndex = 0;" & vbNewLine
        myscripts = myscripts & "function LoadImages() {" & vbNewLine
        myscripts = myscripts & indent & "var img = new Image();" & vbNewLine
        ' onerror advances exactly like onload, so a missing image does not stop the chain. The
        ' failed Image object is still stored in images.
        myscripts = myscripts & indent & "img.onload = function() {NextImage(img);}" & vbNewLine
        myscripts = myscripts & indent & "img.onerror = function() {NextImage(img);}" & vbNewLine
        myscripts = myscripts & indent & "img.src = window.image[imgIndex];" & vbNewLine
        myscripts = myscripts & "}" & vbNewLine
        myscripts = myscripts & "function NextImage(img) {" & vbNewLine
        myscripts = myscripts & indent & "images[imgIndex] = img;" & vbNewLine
        ' Index 0 is the loader gif, which is shown as soon as it arrives. Every later index is
        ' handed to ImageLoaded to place it on the page.
        myscripts = myscripts & indent & "if ( imgIndex == 0 ) {" & vbNewLine
        myscripts = myscripts & indent & indent & "document.getElementById(" & Chr(39) & "loader" & Chr(39) & ").src = images[0].src;" & vbNewLine
        myscripts = myscripts & indent & "} else {" & vbNewLine
        myscripts = myscripts & indent & indent & "ImageLoaded(imgIndex);" & vbNewLine
        myscripts = myscripts & indent & "}" & vbNewLine
        myscripts = myscripts & indent & "imgIndex++;" & vbNewLine
        ' The count is fixed when the page is generated. For example, 10 list entries produce
        ' "imgIndex >= 10", so LoadCompleted runs once the 10th image has finished or failed.
        myscripts = myscripts & indent & "if ( imgIndex >= " & Format(UBound(imgArray) + 1, "") & " ) {" & vbNewLine
        myscripts = myscripts & indent & indent & "LoadCompleted();" & vbNewLine
        myscripts = myscripts & indent & "} else {" & vbNewLine
        myscripts = myscripts & indent & indent & "LoadImages();" & vbNewLine
        myscripts = myscripts & indent & "}" & vbNewLine
        myscripts = myscripts & "}" & vbNewLine

        JSFunction_LoadImages = myscripts

    End Function

    ' creates the javascript code to load scripts when page opens
    '------------------------------------------------------------
    Private Function JSFunction_LoadScripts() As String
        Dim i As Integer
        Dim myscripts As String

        myscripts = ""

        ' Resets the list to the three base scripts on every call. Slider, picker and scene
        ' scripts are then appended according to the page's flags.
        ReDim Preserve scriptArray(2)
        scriptArray(0) = modPublic.RelativePath & "/js/ajaxrequest.js"
        scriptArray(1) = modPublic.RelativePath & "/js/commands.js"
        scriptArray(2) = modPublic.RelativePath & "/js/events.js"

        If (bSlider) Then
            ReDim Preserve scriptArray(UBound(scriptArray) + 1)
            scriptArray(UBound(scriptArray)) = modPublic.RelativePath & "/js/slider.js"
        End If

        If (bPicker) Then
            ReDim Preserve scriptArray(UBound(scriptArray) + 1)
            scriptArray(UBound(scriptArray)) = modPublic.RelativePath & "/js/colorpicker.js"
        End If

        If (bScene) Then
            ReDim Preserve scriptArray(UBound(scriptArray) + 1)
            scriptArray(UBound(scriptArray)) = modPublic.RelativePath & "/js/scenes.js"
        End If

        myscripts = myscripts & "window.javascript = ["
        For i = 0 To UBound(scriptArray)
            myscripts = myscripts & "'" & scriptArray(i) & "',"
        Next i
        myscripts = myscripts & "''];" & vbNewLine

        myscripts = myscripts & "var javascriptIndex = 0;" & vbNewLine
        myscripts = myscripts & "function LoadScripts() {" & vbNewLine
        myscripts = myscripts & indent & "var head = document.getElementsByTagName('head')[0];" & vbNewLine
        myscripts = myscripts & indent & "var script = document.createElement('script');" & vbNewLine

        ' As with images, a script that fails to load still moves on to the next one, so one bad
        ' file does not block the rest.
        myscripts = myscripts & indent & "script.onload = function() {NextScript();}" & vbNewLine
        myscripts = myscripts & indent & "script.onerror = function() {NextScript();}" & vbNewLine
        myscripts = myscripts & indent & "script.src = window.javascript[javascriptIndex];" & vbNewLine
        myscripts = myscripts & indent & "script.type = 'text/javascript';" & vbNewLine
        myscripts = myscripts & indent & "head.appendChild(script);" & vbNewLine
        myscripts = myscripts & "}" & vbNewLine
        myscripts = myscripts & "function NextScript() {" & vbNewLine
        myscripts = myscripts & indent & "javascriptIndex++;" & vbNewLine
        ' After the last script, HideElements runs and then image preloading starts. Images
        ' therefore only begin loading once all the scripts have been requested in turn.
        myscripts = myscripts & indent & "if ( javascriptIndex == " & Format(UBound(scriptArray) + 1, "") & " ) {" & vbNewLine
        myscripts = myscripts & indent & indent & "HideElements();" & vbNewLine
        myscripts = myscripts & indent & indent & "LoadImages();" & vbNewLine
        myscripts = myscripts & indent & "} else {" & vbNewLine
        myscripts = myscripts & indent & indent & "LoadScripts();" & vbNewLine
        myscripts = myscripts & indent & "}" & vbNewLine
        myscripts = myscripts & "}" & vbNewLine

        JSFunction_LoadScripts = myscripts

    End Function

    ''' <summary>
    ''' Emits ImageLoaded, a switch on the image index that copies each preloaded image into the
    ''' elements that use it, plus LoadCompleted, which runs once every image has finished.
    ''' </summary>
    Private Function JSFunction_LoadCompleted() As String
        Dim tag As Integer
        Dim iconOffName As String, Ref As String, ControlName As String, index As Integer, pos As Integer
        Dim myscripts As String, path As String

        myscripts = ""

        path = modPublic.RelativePath & "/img/"

        myscripts = myscripts & "function ImageLoaded(index) {" & vbNewLine
        myscripts = myscripts & indent & "switch(index) {" & vbNewLine

        ' Case 1 is emitted unconditionally because imgArray slot 1 always holds the background
        ' picture.
        myscripts = myscripts & indent & indent & "case 1:" & vbNewLine
        myscripts = myscripts & indent & indent & indent & "document.getElementById('backimg').src = images[1].src;" & vbNewLine
        myscripts = myscripts & indent & indent & indent & "break;" & vbNewLine

        For tag = 0 To AnimationNum - 1

            ' The element id depends on the module: 96 gives Page_<tag>, 144 gives Scene_<tag>,
            ' and any other module uses the SetReference prefix, as in <ref>_i<tag>.
            Select Case Animation(tag).ModuleID
                Case 96
                    ControlName = "Page_" & Format(tag, "")
                Case 144
                    ControlName = "Scene_" & Format(tag, "")
                Case Else
                    Ref = SetReference(Animation(tag).ModuleID, tag)
                    ControlName = Ref & "_i" & Format(tag, "")
            End Select

            ' Only the off icon is wired into ImageLoaded. On and alt images are preloaded but not
            ' assigned here.
            If (Animation(tag).Flag And 1) Then
                iconOffName = path & modPublic.ByteArrayToString(Animation(tag).IconOffName)
                index = Array.IndexOf(imgArray, iconOffName)

                If (index >= 0) Then
                    ' Several controls can share one icon. If a case for that index already
                    ' exists, the new assignment is spliced in right after the case label's line.
                    ' For example, tags 3 and 5 both using the icon at index 2 end up as two lines
                    ' under a single "case 2:".
                    pos = InStr(myscripts, "case " & Format(index, "") & ":")
                    If (pos) Then
                        ' The left part keeps everything up to the end of the "case n:" line, and
                        ' the right part is the rest of the text. The new statement therefore
                        ' lands first in the case, ahead of the earlier ones and its break.
                        myscripts = LeftStr(myscripts, pos + Len("case " & Format(index, "") & ":" & vbNewLine) - 1) & _
                                    indent & indent & indent & "document.getElementById('" & _
                                    ControlName & "').src = images[" & Format(index, "") & "].src;" & vbNewLine & _
                                    RightStr(myscripts, Len(myscripts) - pos - Len("case " & Format(index, "") & ":" & vbNewLine) + 1)
                    Else
                        ' When no case exists yet for this index, a new one is appended with its
                        ' own break.
                        myscripts = myscripts & indent & indent & "case " & Format(index, "") & ":" & vbNewLine
                        myscripts = myscripts & indent & indent & indent & "document.getElementById('" & _
                                    ControlName & "').src = images[" & Format(index, "") & "].src;" & vbNewLine
                        myscripts = myscripts & indent & indent & indent & "break;" & vbNewLine
                    End If
                End If
            End If
        Next tag

        myscripts = myscripts & indent & "}" & vbNewLine
        myscripts = myscripts & "}" & vbNewLine

        ' LoadCompleted hides the loader, initialises browser detection, hooks SetOrientation to
        ' orientation changes, and starts the slider and picker only when those features are
        ' present.
        myscripts = myscripts & "function LoadCompleted() {" & vbNewLine
        myscripts = myscripts & indent & "document.getElementById('loader').style.visibility = 'hidden';" & vbNewLine
        myscripts = myscripts & indent & "BrowserDetect.init();" & vbNewLine
        myscripts = myscripts & indent & "window.onorientationchange = SetOrientation;" & vbNewLine

        If (bSlider) Then myscripts = myscripts & indent & "LoadSlider();" & vbNewLine
        If (bPicker) Then myscripts = myscripts & indent & "LoadPicker();" & vbNewLine

        ' The polling time is used both as the argument and as the delay. For example, 2000 emits
        ' setTimeout('pollAJAX(2000)',2000).
        myscripts = myscripts & indent & "setTimeout('pollAJAX(" & Format(modPublic.UserPollingTime, "") & ")'," & Format(modPublic.UserPollingTime, "") & ");" & vbNewLine

        ' StartPolling has to exist in the page; Scripts emits it in its non-scene-names branch.
        myscripts = myscripts & indent & "StartPolling();" & vbNewLine
        myscripts = myscripts & "}" & vbNewLine

        JSFunction_LoadCompleted = myscripts

    End Function

#End Region


End Module
