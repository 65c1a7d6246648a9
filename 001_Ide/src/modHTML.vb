' Builds HTML fragments for the animation entries kept in this module's state. SetHTMLEnvironment
' must run first, because every builder indexes the shared Animation array and some read
' FilePathName. Each builder reads the coordinates, colours and flags of Animation(i) and returns
' absolutely positioned markup that starts hidden. Along the way it sets the bVariables, bPopup,
' bSlider and bPicker flags, and nothing here resets them. Builders for entries with a popup call
' GetPopupSize first, which leaves the popup dimensions in pPopupW and pPopupH for the markup they
' emit next.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module modHTML
	''' <summary>
	''' Holds 100 entries indexed by the i argument of each builder. SetHTMLEnvironment replaces
	''' this array with the caller's array reference, so both sides share one array.
	''' </summary>
	Dim Animation(99) As modPublic.t_ANIMATION

	Dim FilePathName As String = ""

	Dim BackGroundPicturePath As String = ""

	Dim BackGroundPicture As String = ""

	Dim AnimationNum As Short = 0
	Dim Info As modPublic.t_INFO
	''' <summary>
	''' Popup frame size in pixels, written by GetPopupSize and read right after it by
	''' SetHTMLPicture and SetHTMLText; 0 when the .bdm file is missing.
	''' </summary>
	Dim pPopupW As Integer
	Dim pPopupH As Integer
	Dim indent As String

	Const ONCLK_AJAX As Integer = 1
	Const ONCLK_TEMP As Integer = 2
	Const ONCLK_SEND2AO As Integer = 3
	Const ONCLK_PROMPT4SEND2AO As Integer = 4
	Const ONCLK_INCAO As Integer = 5
	Const ONCLK_PROMPT4SEND2TP As Integer = 6
	Const ONCLK_PROMPT4SEND2SV As Integer = 7
	Const ONCLK_SETSCENE As Integer = 8
	Const ONCLK_LOCATION As Integer = 9

	Dim imgArray(0) As String
	Dim scriptArray(0) As String
	Dim globalfName As String = ""
	Dim title As String = ""

	''' <summary>
	''' Its Image is the fallback when no source image is found in GetPopupSize, which never
	''' disposes it.
	''' </summary>
	Dim pBack As New System.Windows.Forms.PictureBox

	Dim bVariables As Boolean = False

	Dim bScene As Boolean = False
	Dim bSceneNames As Boolean = False
	Dim bBlink As Boolean = False
	Dim bSlider As Boolean = False
	Dim bPicker As Boolean = False
	Dim bPopup As Boolean = False

	''' <summary>
	''' Stores the caller's settings in module fields, and Animation points at the caller's array
	''' afterwards.
	''' </summary>
	Public Sub SetHTMLEnvironment(ByVal fpn As String, ByVal bgpp As String, ByVal bgp As String, ByVal an As Short, ByVal i As modPublic.t_INFO, ByVal a() As modPublic.t_ANIMATION)
		FilePathName = fpn
		BackGroundPicturePath = bgpp
		BackGroundPicture = bgp
		AnimationNum = an
		Info = i
		Animation = a
	End Sub

	''' <summary>
	''' Finds the .bdm file that goes with fName, reads the image name held in its first 32 bytes,
	''' loads that image, and stores its width and height in pPopupW and pPopupH.
	''' </summary>
	Private Sub GetPopupSize(ByVal fName As String)
		'Reads a programed image and return its height and width to be used in windows frames

		Dim SourceName As String
		Dim ByteBuffer(31) As Byte
		Dim iCount As Integer
		Dim fnum As Integer
		Dim pic As New System.Windows.Forms.PictureBox
		fnum = FreeFile()

		' The project-dir fallback is written into the module field, so it also applies to later
		' calls.
		If FilePathName Is Nothing Or FilePathName = "" Then
			FilePathName = modPublic.GetProjectDir(modPublic.UserMAPDir)
		End If

		' The text after the last dot is replaced by .bdm, so "menu.htm" and "menu" both become
		' FilePathName\menu.bdm.
		If InStr(fName, ".") Then 'file is on the BD5 format
			fName = FilePathName & "\" & modCommon.LeftStr(fName, InStrRev(fName, ".") - 1) & ".bdm"
		Else ' apparently, are on the BD4 format
			fName = FilePathName & "\" & fName & ".bdm"
		End If

		If System.IO.File.Exists(fName) Then
			FileOpen(fnum, fName, OpenMode.Binary, OpenAccess.Read)
			Try
			' Reads the fixed 32-byte header one byte at a time; the trimmed text is taken as the
			' image file name.
			For iCount = 0 To UBound(ByteBuffer)
				FileGet(fnum, ByteBuffer(iCount))
			Next iCount
			SourceName = modPublic.ByteArrayToString(ByteBuffer)
			' Search order: the project's img folder, then FilePathName itself, then the shared
			' pBack image.
			If FileIO.FileSystem.FileExists(modPublic.GetProjectDir(FilePathName) & "\img\" & Trim(SourceName)) Then
				pic.Image = New System.Drawing.Bitmap(PictureFile(modPublic.GetProjectDir(FilePathName) & "\img\" & Trim(SourceName)))
			ElseIf FileIO.FileSystem.FileExists(FilePathName & "\" & Trim(SourceName)) Then
				pic.Image = New System.Drawing.Bitmap(PictureFile(FilePathName & "\" & Trim(SourceName)))
			Else
				pic.Image = pBack.Image
			End If
			pPopupW = pic.Image.Width
			pPopupH = pic.Image.Height
			Finally
				FileClose(fnum)
				' Only bitmaps created here are disposed; the pBack image is shared and must stay
				' alive.
				If pic.Image IsNot Nothing AndAlso pic.Image IsNot pBack.Image Then pic.Image.Dispose()
				pic.Dispose()
			End Try
		Else 'file does not exist
			' A missing .bdm gives a 0x0 size plus an error box, and callers still emit the popup
			' link with those zeros.
			pic.Dispose()
			pPopupW = 0
			pPopupH = 0
			MsgBox(modLanguage.LMsg(153) & fName, MsgBoxStyle.Critical, "BDGraph")
		End If

	End Sub
	''' <summary>
	''' Opens a hidden div sized from the image rectangle; for example, ImageX0=10 and ImageX1=110
	''' give left:10px and width:100px. The div is not closed here.
	''' </summary>
	Private Function SetHTMLPicture(ByVal i As Integer) As String
		bVariables = True
		Dim pct_htm As String
		Dim pct_id As String
		pct_id = "div_i" & VB.Format(i)
		pct_htm = "    <div id=" & Chr(34) & pct_id & Chr(34)
		pct_htm = pct_htm & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).ImageX0) & "px; top:" & VB.Format(Animation(i).ImageY0) & "px; width:" & VB.Format(CShort(Animation(i).ImageX1 - Animation(i).ImageX0)) & "px; height:" & VB.Format(CShort(Animation(i).ImageY1 - Animation(i).ImageY0)) & "px; visibility:hidden; z-index:0 " & Chr(34) & ">" & vbCrLf
		' get the popup if the image has one attached
		If (Animation(i).Flag And &H40) Then
			bPopup = True
			Dim pctString As String
			pctString = modPublic.GetDescription(Animation(i))
			' The case-insensitive check avoids doubling the extension: "Help.HTM" stays as is,
			' and "help" becomes "help.htm".
			If LCase(modCommon.RightStr(pctString, 4)) <> ".htm" Then pctString = pctString & ".htm"
			GetPopupSize(pctString)
			' The title is the text before the first dot, so "help.htm" gives title=help.
			pct_htm = pct_htm & "      <a href=" & Chr(34) & pctString & Chr(34) & " toptions=" & Chr(34) & "type=iframe, effect=fade, width=" & pPopupW & ", height=" & pPopupH & ", overlayClose=1, shaded=1, resizable=0, title=" & modCommon.LeftStr(pctString, InStr(pctString, ".") - 1) & Chr(34) & "/>" & vbCrLf
		End If
		SetHTMLPicture = pct_htm
	End Function

	''' <summary>
	''' Opens an img tag and leaves it open for SetImageStyle to close; i is not used.
	''' </summary>
	Private Function SetHTMLImageSource(ByVal i As Integer, ByRef pct_id As String, ByRef imgpath As String) As String
		Dim pct_htm As String
		pct_htm = "      <img id=" & Chr(34) & pct_id & Chr(34)
		' A source is set only when a wait image is enabled and named; otherwise src and alt are
		' both empty.
		If modPublic.UseWaitImage Then
			If modPublic.WaitImage <> "" Then
				pct_htm = pct_htm & " src=" & Chr(34) & imgpath & modPublic.WaitImage & Chr(34)
			Else
				pct_htm = pct_htm & " src=" & Chr(34) & Chr(34) & " alt=" & Chr(34) & Chr(34)
			End If
		Else
			pct_htm = pct_htm & " src=" & Chr(34) & Chr(34) & " alt=" & Chr(34) & Chr(34)
		End If

		Return pct_htm

	End Function
	''' <summary>
	''' Closes the img tag. Only the emptiness of pointer matters: when it is non-empty,
	''' cursor:pointer is added.
	''' </summary>
	Private Function SetImageStyle(ByVal i As Integer, ByVal pointer As String) As String
		Dim pct_htm As String
		If pointer <> "" Then
			' An explicit width and height are written only when a wait image is enabled but
			' unnamed, which is the case where the img was given an empty src.
			If UseWaitImage And WaitImage = "" Then
				pct_htm = "           style=" & Chr(34) & "width:" & VB.Format(CShort(Animation(i).ImageX1 - Animation(i).ImageX0)) & "px; height:" & VB.Format(CShort(Animation(i).ImageY1 - Animation(i).ImageY0)) & "px; cursor:pointer" & Chr(34) & "/>" & vbCrLf
			Else
				pct_htm = "           style=" & Chr(34) & "cursor:pointer" & Chr(34) & "/>" & vbCrLf
			End If
		Else
			If UseWaitImage And WaitImage = "" Then
				pct_htm = vbCrLf & "           style=" & Chr(34) & "width:" & VB.Format(CShort(Animation(i).ImageX1 - Animation(i).ImageX0)) & "px; height:" & VB.Format(CShort(Animation(i).ImageY1 - Animation(i).ImageY0)) & "px" & Chr(34) & "/>" & vbCrLf
			Else
				pct_htm = "/>" & vbCrLf
			End If
		End If
		Return pct_htm
	End Function
	''' <summary>
	''' Opens a hidden div at TextX0+6 and a span whose style attribute is left open, so the caller
	''' must finish the style and close both elements.
	''' </summary>
	Private Function SetHTMLText(ByVal i As Integer, ByVal lbl_id As String) As String
		bVariables = True
		Dim pct_htm As String
		pct_htm = "    <div id=" & Chr(34) & "div_l" & VB.Format(i) & Chr(34)
		pct_htm = pct_htm & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).TextX0 + 6) & "px; top:" & VB.Format(Animation(i).TextY0) & "px; visibility:hidden; z-index:0 " & Chr(34) & ">" & vbCrLf
		' get the popup if the Text has one attached
		If (Animation(i).Flag And &H40) Then
			bPopup = True
			Dim pctString As String
			pctString = modPublic.GetDescription(Animation(i))
			If LCase(modCommon.RightStr(pctString, 4)) <> ".htm" Then pctString = pctString & ".htm"
			GetPopupSize(pctString)
			pct_htm = pct_htm & "      <a href=" & Chr(34) & pctString & Chr(34) & " toptions=" & Chr(34) & "type=iframe, effect=fade, width=" & pPopupW & ", height=" & pPopupH & ", overlayClose=1, shaded=1, resizable=0, title=" & modCommon.LeftStr(pctString, InStr(pctString, ".") - 1) & Chr(34) & "/>" & vbCrLf
		End If
		pct_htm = pct_htm & "      <span id=" & Chr(34) & lbl_id & Chr(34) & " style=" & Chr(34) & "font-family:"
		pct_htm = pct_htm & modPublic.ByteArrayToString(Animation(i).TextFontName)
		' Converts points to pixels at 96/72; 12 gives 16px, and 10 gives 13.3333333px because Str
		' keeps the fraction.
		pct_htm = pct_htm & "; font-size:" & Trim(Str(96 * Animation(i).TextFontSize / 72)) & "px"
		' TextFontFlag bit 1 selects bold, and bit 2 selects italic.
		If (Animation(i).TextFontFlag And &H1) Then
			pct_htm = pct_htm & "; font-weight:bold"
		Else
			pct_htm = pct_htm & "; font-weight:normal"
		End If
		If (Animation(i).TextFontFlag And &H2) Then
			pct_htm = pct_htm & "; font-style:italic"
		End If
		' Keeps the low 24 bits and left-pads the hex to 6 digits, so &HFF becomes 0000FF.
		pct_htm = pct_htm & "; color:#" & modCommon.RightStr("000000" & Hex(Animation(i).TextColor And &HFFFFFF), 6)
		pct_htm = pct_htm & "; white-space:pre"
		SetHTMLText = pct_htm
	End Function

	''' <summary>
	''' Emits a hidden wrapper div and an inner div with the bar's rectangle; neither the inner
	''' style attribute nor the divs are closed.
	''' </summary>
	Private Function SetHTMLBackgroundBar(ByVal i As Integer, ByVal ref As String) As String

		Dim pct_htm As String
		pct_htm = "    <div id=" & Chr(34) & "div_c" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "visibility:hidden; " & Chr(34) & ">" & vbCrLf
		pct_htm = pct_htm & "        <div id=" & Chr(34) & ref & "_bk" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).ImageX0) & "px; top:" & VB.Format(Animation(i).ImageY0) & "px; width:" & VB.Format(CShort(Animation(i).ImageX1 - Animation(i).ImageX0)) & "px; height:" & VB.Format(CShort(Animation(i).ImageY1 - Animation(i).ImageY0)) & "px; " & vbCrLf
		' Bits 16-23, 8-15 and 0-7 become the three rgba channels, and the top byte becomes
		' alpha/255 with one decimal. The extra And &HFF strips the sign that integer division
		' leaves when the top bit is set, so &H80FF8000 gives rgba(255,128,0,0.5).
		pct_htm = pct_htm & "             background-color:rgba(" & VB.Format((Animation(i).BuiltinColor1 And &HFF0000) \ 65536) & "," & VB.Format((Animation(i).BuiltinColor1 And &HFF00) \ 256) & "," & VB.Format(Animation(i).BuiltinColor1 And &HFF) & "," & modCommon.FormatPoint(((((Animation(i).BuiltinColor1 And &HFF000000) \ 16777216) And &HFF) / 255), "0.0") & "); border-style:solid; border-width:1px; border-color:rgba(" & VB.Format((Animation(i).BuiltinColor3 And &HFF0000) \ 65536) & "," & VB.Format((Animation(i).BuiltinColor3 And &HFF00) \ 256) & "," & VB.Format(Animation(i).BuiltinColor3 And &HFF) & "," & modCommon.FormatPoint(((((Animation(i).BuiltinColor3 And &HFF000000) \ 16777216) And &HFF) / 255), "0.0") & ");"
		SetHTMLBackgroundBar = pct_htm
	End Function
	''' <summary>
	''' Emits a complete slider with a coloured track canvas, a knob div and a value label div, all
	''' inside a hidden wrapper that is closed here. Type 0 lays the track out horizontally, and any
	''' other value vertically.
	''' </summary>
	Private Function SetHTMLSlider(ByVal i As Integer, ByVal ref As String, ByVal scale As Single, ByVal Type As Integer) As String
		Dim W As Integer     'Altura ou LArgura da bola do slider
		Dim L As Integer     'Altura do Slider nas unidades originais (advindas da resolução 96 DPI)
		Dim pct_htm As String

		' With scale 1.5, L=408 and W=48; these become the canvas size and the knob size.
		L = 272 * scale   ' 272= 17 * 16, onde 17 é o número de passos do slider a 96 DPI e 16 representa a matriz de referência padrão para uso com o scale_factor 
		W = 32 * scale    ' 32 é o tamanho padrão da bola à resolução de 96 DPI e referência de scale_factor igual a 1  

		bSlider = True
		bVariables = True
		pct_htm = "    <div id=" & Chr(34) & "div_c" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "visibility:hidden; " & Chr(34) & ">" & vbCrLf
		pct_htm = pct_htm & "       <canvas id=" & Chr(34) & ref & "_c" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).ImageX0) & "px; top:" & VB.Format(Animation(i).ImageY0) & "px; background-color:rgba(" & VB.Format((Animation(i).BuiltinColor1 And &HFF0000) \ 65536) & "," & VB.Format((Animation(i).BuiltinColor1 And &HFF00) \ 256) & "," & VB.Format(Animation(i).BuiltinColor1 And &HFF) & "," & modCommon.FormatPoint((((Animation(i).BuiltinColor1 And &HFF000000) \ 16777216) And &HFF) / 255, "0.0") & ");" & Chr(34)
		' The horizontal track is L wide and W high; the vertical one swaps them.
		If Type = 0 Then
			pct_htm = pct_htm & " width=" & VB.Format(L) & " height=" & VB.Format(W) & "></canvas>" & vbCrLf
		Else
			pct_htm = pct_htm & " width=" & VB.Format(W) & " height=" & VB.Format(L) & "></canvas>" & vbCrLf
		End If

		' The knob starts at the track origin, 10px lower, whatever the scale.
		pct_htm = pct_htm & "       <div id=" & Chr(34) & ref & "_k" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).ImageX0) & "px; top:" & VB.Format(Animation(i).ImageY0 + 10) & "px; width:" & VB.Format(W) & "px; height:" & VB.Format(W) & "px; "
		If Type = 0 Then
			' Only exact scales of 1.0, 1.5 and 2.0 pick the 32, 48 and 64 pixel knob images; any
			' other value uses the 16 pixel image.
			If scale = 1.0 Then
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob32o.png);" & Chr(34) & "></div>" & vbCrLf
			ElseIf scale = 1.5 Then
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob48o.png);" & Chr(34) & "></div>" & vbCrLf
			ElseIf scale = 2.0 Then
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob64o.png);" & Chr(34) & "></div>" & vbCrLf
			Else
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob16o.png);" & Chr(34) & "></div>" & vbCrLf
			End If
		Else
			If scale = 1.0 Then
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob32v.png);" & Chr(34) & "></div>" & vbCrLf
			ElseIf scale = 1.5 Then
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob48v.png);" & Chr(34) & "></div>" & vbCrLf
			ElseIf scale = 2.0 Then
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob64v.png);" & Chr(34) & "></div>" & vbCrLf
			Else
				pct_htm = pct_htm & "background-image:url(" & modPublic.RelativePath & "/img/knob16v.png);" & Chr(34) & "></div>" & vbCrLf
			End If
		End If
		pct_htm = pct_htm & "       <div id=" & Chr(34) & ref & "_v" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; "

		' The label offsets and font size follow the same three scales; other values get the
		' 120/4px offsets and 8px font, while L and W still use the real scale.
		If Type = 0 Then
			If scale = 1.0 Then
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 240) & "px; top:" & VB.Format(Animation(i).ImageY0 + 8) & "px; font-family:Microsoft Sans Serif; font-size:12px; font-weight:bold; "
			ElseIf scale = 1.5 Then
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 360) & "px; top:" & VB.Format(Animation(i).ImageY0 + 14) & "px; font-family:Microsoft Sans Serif; font-size:18px; font-weight:bold; "
			ElseIf scale = 2.0 Then
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 480) & "px; top:" & VB.Format(Animation(i).ImageY0 + 20) & "px; font-family:Microsoft Sans Serif; font-size:24px; font-weight:bold; "
			Else
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 120) & "px; top:" & VB.Format(Animation(i).ImageY0 + 4) & "px; font-family:Microsoft Sans Serif; font-size:8px; font-weight:bold; "
			End If
		Else
			If scale = 1.0 Then
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 8) & "px; top:" & VB.Format(Animation(i).ImageY0 + 240) & "px; font-family:Microsoft Sans Serif; font-size:12px; font-weight:bold; "
			ElseIf scale = 1.5 Then
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 12) & "px; top:" & VB.Format(Animation(i).ImageY0 + 360) & "px; font-family:Microsoft Sans Serif; font-size:18px; font-weight:bold; "
			ElseIf scale = 2.0 Then
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 16) & "px; top:" & VB.Format(Animation(i).ImageY0 + 480) & "px; font-family:Microsoft Sans Serif; font-size:24px; font-weight:bold; "
			Else
				pct_htm = pct_htm & "left:" & VB.Format(Animation(i).ImageX0 + 4) & "px; top:" & VB.Format(Animation(i).ImageY0 + 120) & "px; font-family:Microsoft Sans Serif; font-size:8px; font-weight:bold; "
			End If
		End If
		' BuiltinColor2 gives the label colour as 6 hex digits, padded the same way as the text
		' colour.
		pct_htm = pct_htm & "color:#" & modCommon.RightStr("000000" & Hex(Animation(i).BuiltinColor2 And &HFFFFFF), 6) & Chr(34) & "></div>" & vbCrLf

		pct_htm = pct_htm & "    </div>" & vbCrLf
		SetHTMLSlider = pct_htm
	End Function
	''' <summary>
	''' Emits a hidden wrapper with a square canvas of side 240*scale and a value label, and closes
	''' the wrapper here.
	''' </summary>
	Private Function SetHTMLPicker(ByVal i As Integer, ByVal ref As String, ByVal scale As Single) As String
		Dim W As Integer
		Dim pct_htm As String

		W = 240 * scale

		bPicker = True
		bVariables = True
		pct_htm = "    <div id=" & Chr(34) & "div_c" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "visibility:hidden; " & Chr(34) & ">" & vbCrLf

		' For ModuleID &H80 or &HB0, an extra canvas extends 10px beyond the picker on every side,
		' so it is 20px larger; for a scale of 1 that is 260 by 260 at (X0-10, Y0-10).
		If Animation(i).ModuleID = &H80 Or Animation(i).ModuleID = &HB0 Then 'Color Wheel or Color Wheel HSV
			pct_htm = pct_htm & "       <canvas id=" & Chr(34) & ref & "_b" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).ImageX0 - 10) & "px; top:" & VB.Format(Animation(i).ImageY0 - 10) & "px; " & Chr(34) & " width=" & VB.Format(W + 20) & " height=" & VB.Format(W + 20) & "></canvas>" & vbCrLf
		End If

		pct_htm = pct_htm & "       <canvas id=" & Chr(34) & ref & "_c" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).ImageX0) & "px; top:" & VB.Format(Animation(i).ImageY0) & "px; " & Chr(34) & " width=" & VB.Format(W) & " height=" & VB.Format(W) & "></canvas>" & vbCrLf

		' The label sits near the horizontal centre; with scale 1 and ImageX0=50 its left is
		' 50+120-20=150px. W/2 is floating division, so an odd W gives a .5 value.
		pct_htm = pct_htm & "       <div id=" & Chr(34) & ref & "_v" & VB.Format(i) & Chr(34) & " style=" & Chr(34) & "position:absolute; left:" & VB.Format(Animation(i).ImageX0 + W / 2 - 20) & "px; top:" & VB.Format(Animation(i).ImageY0) & "px; font-family:Microsoft Sans Serif; font-size:12px; font-weight:bold; color:#000000" & Chr(34) & "></div>" & vbCrLf

		pct_htm = pct_htm & "    </div>" & vbCrLf
		SetHTMLPicker = pct_htm
	End Function

End Module
