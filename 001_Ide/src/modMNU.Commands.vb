' Builds the text of a menu page script made of LOAD, RUN, CALC, IF and FUNC statements. MNUPage
' takes the page file path and sets the module variable title to the file's base name. It then
' copies images and updates include and style files, and joins the output of SetVAR, SetFUNC and
' SetPAGE. SetCommandDown and SetCommandUp write the statements for pressing and releasing item
' Animation(i), and they read title to name objects and functions. CopyMNUImage checks an image
' name and writes the image as a BMP into the output image folder.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports System.Math

Partial Module modMNU

	'
	'

	Private Function SetCommandDown(ByVal i As Integer) As String

		Dim Cmd As UShort
		Dim Module_Id As Byte
		Dim ModuleAddress As Byte
		Dim ModulePoint As Byte
		Dim fValue As Single
		Dim fZeroVal, fFullScale As Single
		Dim fFieldZero, fFieldFS As Single
		Dim Mask As UShort
		Dim BuiltIn As Byte
		SetCommandDown = ""

		' Command 15 means the item's action is stored in the Aux fields, and any other command
		' value reads the main fields. SetCommandUp makes the same choice, so press and release of
		' one item always use the same field set.
		If Animation(i).Command = 15 Then
			'extract down command from flag
			Module_Id = Animation(i).ModuleIDAux
			Cmd = Animation(i).CommandAux
			ModuleAddress = Animation(i).ModuleAddAux
			ModulePoint = Animation(i).ModulePointAux
			fValue = Animation(i).ValueAux
			fZeroVal = Animation(i).ZeroValueAux
			fFullScale = Animation(i).FullScaleValueAux
			fFieldZero = Animation(i).FieldZeroValueAux
			fFieldFS = Animation(i).FieldFullScaleValueAux
			Mask = Animation(i).MaskAux
		Else
			Module_Id = Animation(i).ModuleID
			Cmd = Animation(i).Command
			ModuleAddress = Animation(i).ModuleAdd
			ModulePoint = Animation(i).ModulePoint
			fValue = Animation(i).Value
			fZeroVal = Animation(i).ZeroValue
			fFullScale = Animation(i).FullScaleValue
			fFieldZero = Animation(i).FieldZeroValue
			fFieldFS = Animation(i).FieldFullScaleValue
			Mask = Animation(i).Mask
		End If

		' The labels resetBIN, resetCOMM and resetDOUT are also reached by GoTo from other module
		' ids, so any text added before the jump comes before the label's text. A module id not
		' listed here returns an empty string.
		Select Case Module_Id

			Case 32, 175
				SetCommandDown = SetCommandDown & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandDown = SetCommandDown & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
resetBIN:
				' On press, only BTN_TEMPORARY (2) and BTN_TIMED (14) do anything: they run Set
				' now, and SetCommandUp handles the release. Any other command clears the whole
				' result, including address lines added before a jump, so the item has no press
				' action.
				Select Case Cmd
					Case 2, 14
						SetCommandDown = SetCommandDown & "    RUN(Set);" & vbCrLf
					Case Else
						SetCommandDown = ""
						Exit Function
				End Select

			Case 64
resetCOMM:
				' Module 64 chooses by BuiltInID, not by Cmd. An ID not listed adds nothing, so
				' the result stays empty.
				Select Case Animation(i).BuiltInID
					' The slider's knob, bar, key and text objects are named title plus a tag plus
					' the item index. For example, title "main" and i = 4 give "mainImg4" and
					' "mainKey4D".
					Case 16, 6, 3
						SetCommandDown = SetCommandDown & "    RUN(curPressed);" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(pSlideKnob>" & Chr(34) & title & "Img" & Format(i) & Chr(34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(pSlideBar>" & Chr(34) & title & "Slide" & Format(i) & Chr(34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(pSlideKey>" & Chr(34) & title & "Key" & Format(i) & "D" & Chr(34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(pSlideVal>" & Chr(34) & title & "Txt" & Format(i) & Chr(34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(SlideY," & Format(Animation(i).ImageY0) & ");" & vbCrLf
						' All three sizes follow one pattern: bar height 8, 12 or 18, minimum X0 +
						' 8, 16 or 24, and maximum X0 + 108, 216 or 324. For built-in 6 with
						' ImageX0 = 50 this gives SlideMin 58 and SlideMax 158, a 100 pixel
						' travel. Built-in 3 travels 200 pixels and built-in 16 travels 300.
						Select Case Animation(i).BuiltInID
							Case 6
								SetCommandDown = SetCommandDown & "    LOAD(SlideBarH,8);" & vbCrLf
								SetCommandDown = SetCommandDown & "    LOAD(SlideMin," & Format(Animation(i).ImageX0 + 8) & ");" & vbCrLf
								SetCommandDown = SetCommandDown & "    LOAD(SlideMax," & Format(108 + Animation(i).ImageX0) & ");" & vbCrLf
							Case 3
								SetCommandDown = SetCommandDown & "    LOAD(SlideBarH,12);" & vbCrLf
								SetCommandDown = SetCommandDown & "    LOAD(SlideMin," & Format(Animation(i).ImageX0 + 16) & ");" & vbCrLf
								SetCommandDown = SetCommandDown & "    LOAD(SlideMax," & Format(216 + Animation(i).ImageX0) & ");" & vbCrLf
							Case 16
								'HSLIDER_2x1_LIGHT
								SetCommandDown = SetCommandDown & "    LOAD(SlideBarH,18);" & vbCrLf
								SetCommandDown = SetCommandDown & "    LOAD(SlideMin," & Format(Animation(i).ImageX0 + 24) & ");" & vbCrLf
								SetCommandDown = SetCommandDown & "    LOAD(SlideMax," & Format(324 + Animation(i).ImageX0) & ");" & vbCrLf
						End Select
						' Values are written with four decimals and any comma is replaced by a
						' dot, so the script always gets a dot as the decimal separator whatever
						' the locale. For example, 2.5 is written as "2.5000", never "2,5000".
						SetCommandDown = SetCommandDown & "    LOAD(fOperZ," & Replace(Format(fZeroVal, "0.0000"), ",", ".") & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(fOperFS," & Replace(Format(fFullScale, "0.0000"), ",", ".") & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(fOperFZ," & Replace(Format(fFieldZero, "0.0000"), ",", ".") & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(fOperFFS," & Replace(Format(fFieldFS, "0.0000"), ",", ".") & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(iOperM," & Format(Mask) & ");" & vbCrLf
						' SlideMove is set to 1 here, and SetCommandUp loads 0 on release.
						SetCommandDown = SetCommandDown & "    LOAD(SlideMove,1);" & vbCrLf
					' Built-in 5 points three text objects at the item's red, green and blue
					' fields. It sets the origin to X = ImageX0 + 34 and a fixed Y = 42. The
					' release side converts and sends the colour.
					Case 5
						SetCommandDown = SetCommandDown & "    RUN(curPressed);" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(pDMXRed>" & Chr(34) & title & "TxtR" & Format(i) & Chr(34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(pDMXGreen>" & Chr(34) & title & "TxtG" & Format(i) & Chr(34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(pDMXBlue>" & Chr(34) & title & "TxtB" & Format(i) & Chr(34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(DMXXo," & Format(Animation(i).ImageX0 + 34) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(DMXYo," & Format(42) & ");" & vbCrLf
						SetCommandDown = SetCommandDown & "    LOAD(DMXMove,1);" & vbCrLf
				End Select

			Case 36
' resetDOUT loads the address and point itself, and every jump to it comes before anything else is
' added. On press, command 8 gives Open and 9 gives Close; any other command clears the result.
resetDOUT:
				SetCommandDown = SetCommandDown & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandDown = SetCommandDown & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
				Select Case Cmd
					Case 8 '//DOUT
						SetCommandDown = SetCommandDown & "    RUN(Open);" & vbCrLf
					Case 9
						SetCommandDown = SetCommandDown & "    RUN(Close);" & vbCrLf
					Case Else
						SetCommandDown = ""
						Exit Function
				End Select

			Case 52
				' For id 52, point 1 goes to resetDOUT. Any other point loads the fixed point 3
				' and goes to resetBIN, which on press only adds text for Cmd 2 or 14.
				If ModulePoint = 1 Then GoTo resetDOUT
				SetCommandDown = SetCommandDown & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandDown = SetCommandDown & "    LOAD(ModulePoint,3);" & vbCrLf
				GoTo resetBIN

			Case 10
				' Id 10 routes by command: 1, 2, 3, 4 and 14 take the binary path, and 5 to 9 take
				' resetDOUT. Anything else leaves the Select with an empty result. On press, only
				' 2, 14, 8 and 9 of these produce output.
				If Cmd = 1 Or Cmd = 3 Or Cmd = 4 Or Cmd = 14 Or Cmd = 2 Then GoTo resetBIN
				If Not (Cmd = 5 Or Cmd = 6 Or Cmd = 7 Or Cmd = 8 Or Cmd = 9) Then Exit Select
				GoTo resetDOUT

			Case 243
				' For id 243, point 1 uses the resetCOMM handling. Other points load the fixed
				' point 8 and take the binary path.
				If ModulePoint = 1 Then GoTo resetCOMM
				SetCommandDown = SetCommandDown & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandDown = SetCommandDown & "    LOAD(ModulePoint,8);" & vbCrLf
				GoTo resetBIN

			Case Else
				Exit Function

		End Select

	End Function

	Private Function SetCommandUp(ByVal i As Integer) As String

		Dim Cmd As UShort
		Dim Module_Id As Byte
		Dim ModuleAddress As Byte
		Dim ModulePoint As Byte
		Dim fValue As Single
		Dim fZeroVal, fFullScale As Single
		Dim fFieldZero, fFieldFS As Single
		Dim Mask As UShort
		Dim PageName As String
		Dim BuiltIn As Byte
		SetCommandUp = ""
		Dim aux() As String

		' For the same item this reads the same field set as SetCommandDown. So a Command 15 item
		' uses a single Aux action for both press and release.
		If Animation(i).Command = 15 Then
			'extract Up command from flag
			Module_Id = Animation(i).ModuleIDAux
			Cmd = Animation(i).CommandAux
			ModuleAddress = Animation(i).ModuleAddAux
			ModulePoint = Animation(i).ModulePointAux
			fValue = Animation(i).ValueAux
			fZeroVal = Animation(i).ZeroValueAux
			fFullScale = Animation(i).FullScaleValueAux
			fFieldZero = Animation(i).FieldZeroValueAux
			fFieldFS = Animation(i).FieldFullScaleValueAux
			Mask = Animation(i).MaskAux
		Else
			Module_Id = Animation(i).ModuleID
			Cmd = Animation(i).Command
			ModuleAddress = Animation(i).ModuleAdd
			ModulePoint = Animation(i).ModulePoint
			fValue = Animation(i).Value
			fZeroVal = Animation(i).ZeroValue
			fFullScale = Animation(i).FullScaleValue
			fFieldZero = Animation(i).FieldZeroValue
			fFieldFS = Animation(i).FieldFullScaleValue
			Mask = Animation(i).Mask
		End If

		Select Case Module_Id

			Case 32, 175
resetBIN:
				' Unlike the press side, each case here loads the address and point itself. When
				' the jump comes from id 52 or 243, the fixed point loaded before the jump is
				' followed by a load of the item's own ModulePoint.
				Select Case Cmd
					Case 1 'BTN_TOGGLE 
						SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(Toggle);" & vbCrLf
					Case 3 'BTN_SET 
						SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(Set);" & vbCrLf
					Case 4 'BTN_RESET 
						SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(Reset);" & vbCrLf
					' These commands run no command on release. They load the address and point
					' into the Temporary variables with TemporaryCmd 1; the press side has already
					' run Set.
					Case 2, 14 'BTN_TEMPORARY, BTN_TIMED 
						SetCommandUp = SetCommandUp & "    LOAD(TemporaryAddress," & Format(ModuleAddress) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(TemporaryPoint," & Format(ModulePoint) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(TemporaryCmd,1);" & vbCrLf
					Case Else
						SetCommandUp = ""
						Exit Function
				End Select

			Case 64
resetCOMM:
				' Built-ins 0, 1 and 2 are handled at resetANA, 16, 6 and 3 finish a slider drag,
				' and 5 finishes a colour edit. Any other ID leaves the result empty.
				Select Case Animation(i).BuiltInID
					Case 0, 1, 2
						GoTo resetANA
					Case 16, 6, 3
						' SlideSet is copied into fOperV by a CALC with 0 and "+". It is then sent
						' with SetAnalog and Preset, using the scaling values that the press side
						' loaded.
						SetCommandUp = SetCommandUp & "    CALC(fOperV,SlideSet,0,""+"");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(SetAnalog);" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(Preset);" & vbCrLf
						' When bit 0 of BuiltInFlag is clear, four CALC lines merge bits (reading
						' the operators as AND, XOR and OR). ModuleStatus keeps only the masked
						' bits, the mask is inverted by XOR with 65535, the output word clears the
						' masked bits, and then the kept status bits are ORed in. With mask
						' 0x00F0, bits 4 to 7 come from ModuleStatus and the other bits keep their
						' value.
						If (Animation(i).BuiltInFlag And 1) = 0 Then
							SetCommandUp = SetCommandUp & "    CALC(ModuleStatus,ModuleStatus,ModuleMask,""&"");" & vbCrLf
							SetCommandUp = SetCommandUp & "    CALC(ModuleMask,ModuleMask,65535,""^"");" & vbCrLf
							SetCommandUp = SetCommandUp & "    CALC(pOut.ModuleAddress,pOut.ModuleAddress,ModuleMask,""&"");" & vbCrLf
							SetCommandUp = SetCommandUp & "    CALC(pOut.ModuleAddress,pOut.ModuleAddress,ModuleStatus,""|"");" & vbCrLf
						End If
						SetCommandUp = SetCommandUp & "    LOAD(SlideMove,0);" & vbCrLf
					Case 5
						' ToRGB converts the edited channels and the generated title + "Refresh"
						' function runs. The colour is then sent to the item's address and point.
						SetCommandUp = SetCommandUp & "    RUN(ToRGB);" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(" & title & "Refresh);" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(SetRGB);" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(DMXMove,0);" & vbCrLf
Dmxedit:
				End Select
				' This Exit Select stops the built-in branches from running on into resetANA.
				' resetANA is only entered by the GoTo for built-ins 0 to 2.
				Exit Select

resetANA:
				' Command 13 asks for a value. It loads the input range from the zero and
				' full-scale values, stores the name title + "Fnc" + i + "K" in pFncK and runs
				' Showsyskey09. It then writes a closing brace and a new FUNC header with that
				' name, so every line after it goes into that generated function. Any other
				' command loads the fixed Value.
				Select Case Cmd
					Case 13
						SetCommandUp = SetCommandUp & "    LOAD(InputMin," & Replace(Format(fZeroVal, "0.0000"), ",", ".") & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(InputMax," & Replace(Format(fFullScale, "0.0000"), ",", ".") & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(pFncK>" & Chr(34) & title & "Fnc" & Format(i) & "K" & Chr(34) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(Showsyskey09);" & vbCrLf
						SetCommandUp = SetCommandUp & "}" & vbCrLf
						SetCommandUp = SetCommandUp & "FUNC(" & title & "Fnc" & Format(i) & "K) {" & vbCrLf
						' The generated function exits early when the InputText test is met,
						' before the entered value is used.
						SetCommandUp = SetCommandUp & "    IF(InputText ~= 0 ? [EXIT(" & title & "Fnc" & Format(i) & "K);] );" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(fOperV,InputText);" & vbCrLf
					Case Else
						SetCommandUp = SetCommandUp & "    LOAD(fOperV," & Replace(Format(fValue, "0.0000"), ",", ".") & ");" & vbCrLf
				End Select
				SetCommandUp = SetCommandUp & "    LOAD(fOperZ," & Replace(Format(fZeroVal, "0.0000"), ",", ".") & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(fOperFS," & Replace(Format(fFullScale, "0.0000"), ",", ".") & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(fOperFZ," & Replace(Format(fFieldZero, "0.0000"), ",", ".") & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(fOperFFS," & Replace(Format(fFieldFS, "0.0000"), ",", ".") & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(iOperM," & Format(Mask) & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    RUN(SetAnalog);" & vbCrLf
				' Commands 10 and 11 step the value, and 12 and 13 preset it. Any other command
				' clears everything built so far, including the analog loads.
				Select Case Cmd
					Case 10
						SetCommandUp = SetCommandUp & "    RUN(Increment);" & vbCrLf
					Case 11
						SetCommandUp = SetCommandUp & "    RUN(Decrement);" & vbCrLf
					Case 12 To 13
						SetCommandUp = SetCommandUp & "    RUN(Preset);" & vbCrLf
					Case Else
						SetCommandUp = ""
						Exit Function
				End Select

			Case 36
resetDOUT:
				SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(ModulePoint," & Format(ModulePoint) & ");" & vbCrLf
				' On release, 5 gives Open, 6 gives Close and 7 to 9 give Stop, so press commands
				' 8 and 9 are paired with a Stop. Commands 12 and 13 ask for a value from 0 to 100
				' with the same keypad pattern as resetANA and send it with Goto.
				Select Case Cmd
					Case 5 '//DOUT
						SetCommandUp = SetCommandUp & "    RUN(Open);" & vbCrLf
					Case 6
						SetCommandUp = SetCommandUp & "    RUN(Close);" & vbCrLf
					Case 7 To 9
						SetCommandUp = SetCommandUp & "    RUN(Stop);" & vbCrLf
					Case 12 To 13
						SetCommandUp = SetCommandUp & "    LOAD(InputMin,0.0);" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(InputMax,100.0);" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(pFncK>" & Chr(34) & title & "Fnc" & Format(i) & "K" & Chr(34) & ");" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(Showsyskey09);" & vbCrLf
						SetCommandUp = SetCommandUp & "}" & vbCrLf
						SetCommandUp = SetCommandUp & "FUNC(" & title & "Fnc" & Format(i) & "K) {" & vbCrLf
						SetCommandUp = SetCommandUp & "    IF(InputText ~= 0 ? [EXIT(" & title & "Fnc" & Format(i) & "K);] );" & vbCrLf
						SetCommandUp = SetCommandUp & "    LOAD(ciOperV,InputText);" & vbCrLf
						SetCommandUp = SetCommandUp & "    RUN(Goto);" & vbCrLf
					Case Else
						SetCommandUp = ""
						Exit Function
				End Select

			Case 52
				If ModulePoint = 1 Then GoTo resetDOUT
				SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(ModulePoint,3);" & vbCrLf
				GoTo resetBIN

			Case 243
				If ModulePoint = 1 Then GoTo resetCOMM
				SetCommandUp = SetCommandUp & "    LOAD(ModuleAddress," & Format(ModuleAddress) & ");" & vbCrLf
				SetCommandUp = SetCommandUp & "    LOAD(ModulePoint,8);" & vbCrLf
				GoTo resetBIN

			Case 10
				If Cmd = 1 Or Cmd = 3 Or Cmd = 4 Or Cmd = 14 Or Cmd = 2 Then GoTo resetBIN
				If Not (Cmd = 5 Or Cmd = 6 Or Cmd = 7 Or Cmd = 8 Or Cmd = 9) Then Exit Select
				GoTo resetDOUT

			Case 96
				PageName = GetDescription(Animation(i))
				' A description starting with "sys" may carry a zone number after a space. For
				' "sysdfct 5", PageName becomes "sysdfct", DFCTZone is loaded with 4 and the jump
				' runs Showsysdfct.
				If LCase(LeftStr(LCase(PageName), 3)) = "sys" Then
					aux = PageName.Split()
					If UBound(aux) > 0 Then
						PageName = aux(0)
						' The text after the space replaces Cmd. Val returns 0 for non-numeric
						' text, which is outside both ranges, so no zone is loaded.
						Cmd = CUShort(Val(aux(1)))
						Select Case LCase(LeftStr(LCase(PageName), 7))
							Case "sysdfct"
								If Cmd >= 1 And Cmd <= 32 Then
									SetCommandUp = SetCommandUp & "    LOAD(DFCTZone," & Format(Cmd - 1) & ");" & vbCrLf
								End If
							Case "sysdfck"
								If Cmd >= 1 And Cmd <= 15 Then
									SetCommandUp = SetCommandUp & "    LOAD(DFCKZone," & Format(Cmd - 1) & ");" & vbCrLf
								End If
						End Select
					End If
					' For sys pages, the current page's own Show function is stored in pPage
					' before the jump, whether or not a zone was given.
					SetCommandUp = SetCommandUp & "    LOAD(pPage>" & Chr(34) & "Show" & title & Chr(34) & ");" & vbCrLf
				End If
				' The second byte of Flag is loaded as Authorization. For example, Flag = &H0300
				' gives 3, so pShow gets the page and CheckPassword runs; a value of 0 jumps to
				' the page directly.
				ModuleAddress = CByte((Animation(i).Flag \ 256) And 255)
				If ModuleAddress = 0 Then
					SetCommandUp = SetCommandUp & "    RUN(Show" & PageName & ");" & vbCrLf
				Else
					SetCommandUp = SetCommandUp & "    LOAD(pShow>" & Chr(34) & "Show" & PageName & Chr(34) & ");" & vbCrLf
					SetCommandUp = SetCommandUp & "    LOAD(Authorization," & Format((Animation(i).Flag \ 256) And 255) & ");" & vbCrLf
					SetCommandUp = SetCommandUp & "    RUN(CheckPassword);" & vbCrLf
				End If

			Case 144
				' The generated IF only acts while SceneAct is 255. It then loads the scene as
				' ModuleAdd - 1 (so ModuleAdd 1 gives 0), resets ItemAct and shows the wait image.
				SetCommandUp = SetCommandUp & "    IF( SceneAct == 255 ? [LOAD(SceneAct," & Format(Animation(i).ModuleAdd - 1) & "); LOAD(ItemAct,0); SHOW(sysImgWait);;] );" & vbCrLf

			Case Else
				Exit Function

		End Select

	End Function

	Public Function MNUPage(ByVal fName As String) As String

		Dim buffer As String = ""
		Dim rc As Boolean
		Dim SzChart As Integer

		' Forward slashes become backslashes, so InStrRev on "\" finds the last folder separator
		' whichever style the path used.
		While InStr(fName, "/") <> 0
			fName = Replace(fName, "/", "\")
		End While

		'file root name of page
		title = RightStr(fName, Len(fName) - InStrRev(fName, "\"))
		title = LeftStr(title, InStrRev(title, ".") - 1)

		' A name longer than 8 characters shows a message and returns an empty result.
		' CopyMNUImage uses the same limit for image names.
		If Len(title) > 8 Then
			MsgBox(LMsg(129) & title, vbCritical, "BDGraph")
			MNUPage = buffer
			Exit Function
		End If

		' If CheckFileNames fails, nothing is generated and the empty buffer is returned. Images
		' are copied first, and a failure there returns an empty result before any include or
		' style file is changed.
		If CheckFileNames() Then

			'try to copy images in image folder
			rc = UpdateImagesLIB(fName)
			If Not rc Then
				MNUPage = ""
				Exit Function
			End If

			UpdatePagesINC(fName)

			UpdateTextStyles(fName)
			UpdateBarStyles(fName)

			'add a constant comment for debug
			buffer = buffer & "// Created by BDGraph " & My.Application.Info.Version.ToString & vbCrLf
			buffer = buffer & vbCrLf

			' Variables, functions and the page body are added in that order into one text.
			buffer = buffer & SetVAR()

			buffer = buffer & SetFUNC()

			buffer = buffer & SetPAGE()

		End If

		MNUPage = buffer

	End Function

	'copy ImageFile in img folder

	Private Function CopyMNUImage(ByVal ImageFile As String, ByVal imgPath As String, ByVal imgIndex As Integer) As Boolean

		Dim ImgN As Integer, SzImgN As Integer
		Dim img As System.Drawing.Bitmap
		Dim i As Integer, j As Integer, k As Integer, n As Integer
		Dim fgColor As System.Drawing.Color
		Dim Pixel As System.Drawing.Color
		Dim file As String = ""

		Try
			' An image in the project's img folder is used first. Otherwise the image comes from
			' the application folder under ImageLocation(imgIndex), and that path is only checked
			' and copied when the target is missing or older.
			file = GetProjectDir(FilePathName)
			file = file & "\img\"
			file = file & ImageFile
			If FileIO.FileSystem.FileExists(file) Then
				' The name is cut at the first dot, so "logo.v2.png" is checked as "logo" and
				' saved as "logo.bmp".
				ImageFile = LeftStr(ImageFile, InStr(ImageFile, ".") - 1)

				If Len(ImageFile) > 8 Then
					MsgBox(LMsg(129) & file, vbCritical, "BDGraph")
					Return False
				End If

				'check for reserved words
				For i = 0 To UBound(ReservedWords)
					If LCase(ImageFile) = LCase(ReservedWords(i)) Then
						MsgBox(LMsg(132) & file, vbCritical, "BDGraph")
						Return False
					End If
				Next

				For i = 0 To UBound(ReservedNames)
					If LCase(ImageFile) = LCase(ReservedNames(i)) Then
						MsgBox(LMsg(132) & file, vbCritical, "BDGraph")
						Return False
					End If
				Next

				If Not CheckVars(ImageFile) Then
					MsgBox(LMsg(132) & file, vbCritical, "BDGraph")
					Return False
				End If

				'append bmp
				ImageFile = ImageFile & ".bmp"

				If Not FileIO.FileSystem.FileExists(file) Then
					MsgBox(LMsg(39) & file, vbCritical, "BDGraph")
					Return False
				End If

				img = New System.Drawing.Bitmap(PictureFile(file))

				' Nothing is written when imgPath already holds a BMP at least as new as the
				' source, so unchanged images are not processed again on each build.
				If Not FileIO.FileSystem.FileExists(imgPath & ImageFile) Or FileIO.FileSystem.GetFileInfo(imgPath & ImageFile).LastWriteTime < FileIO.FileSystem.GetFileInfo(file).LastWriteTime Then
					For i = 0 To img.Width - 1
						For k = 0 To img.Height - 1
							Pixel = img.GetPixel(i, k)

							' Pixels with alpha below TransparentThreshold are painted
							' TransparentColor. With a threshold of 128, a pixel with alpha 100
							' gets the key colour and a pixel with alpha 200 keeps its own colour.
							If Pixel.A < TransparentThreshold Then
								img.SetPixel(i, k, TransparentColor)
							End If
						Next
					Next

					'save
					img.Save((imgPath & ImageFile).Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Bmp)
				End If
				' After handling the project image, the application folder is skipped, whether or
				' not the BMP was rewritten.
				GoTo end_function
			End If

			' This source is in the application folder. At this point ImageFile still has its
			' original extension, which the target check below also uses.
			file = My.Application.Info.DirectoryPath & ImageLocation(imgIndex) & ImageFile

			If Not FileIO.FileSystem.FileExists(imgPath & ImageFile) Or FileIO.FileSystem.GetFileInfo(imgPath & ImageFile).LastWriteTime < FileIO.FileSystem.GetFileInfo(file).LastWriteTime Then

				ImageFile = LeftStr(ImageFile, InStr(ImageFile, ".") - 1)

				If Len(ImageFile) > 8 Then
					MsgBox(LMsg(129) & file, vbCritical, "BDGraph")
					Return False
				End If

				'check for reserved WORDS
				For i = 0 To UBound(ReservedWords)
					If LCase(ImageFile) = LCase(ReservedWords(i)) Then
						MsgBox(LMsg(132) & file, vbCritical, "BDGraph")
						Return False
					End If
				Next

				'check for reserved NAMES
				For i = 0 To UBound(ReservedNames)
					If LCase(ImageFile) = LCase(ReservedNames(i)) Then
						MsgBox(LMsg(132) & file, vbCritical, "BDGraph")
						Return False
					End If
				Next

				If Not CheckVars(ImageFile) Then
					MsgBox(LMsg(132) & file, vbCritical, "BDGraph")
					Return False
				End If

				'append bmp
				ImageFile = ImageFile & ".bmp"

				If Not FileIO.FileSystem.FileExists(file) Then
					MsgBox(LMsg(39) & file, vbCritical, "BDGraph")
					Return False
				End If

				img = New System.Drawing.Bitmap(PictureFile(file))

				' In this branch the BMP is written only if no file of that name exists yet.
				If Not FileIO.FileSystem.FileExists(imgPath & ImageFile) Then
					For i = 0 To img.Width - 1
						For k = 0 To img.Height - 1
							Pixel = img.GetPixel(i, k)

							If Pixel.A < TransparentThreshold Then
								img.SetPixel(i, k, TransparentColor)
							End If
						Next k
					Next

					'save
					img.Save((imgPath & ImageFile).Replace("\", "/"), System.Drawing.Imaging.ImageFormat.Bmp)
				End If

			End If

		Catch ex As Exception
			' Any exception, such as an unreadable image or a failed save, reports the file and
			' returns False.
			MsgBox(LMsg(132) & file, vbCritical, "BDGraph")
			Return False
		End Try

end_function:
		Return True
	End Function

End Module
