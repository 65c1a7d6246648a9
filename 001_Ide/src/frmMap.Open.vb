' Loads a binary map file into the form's shared state: the background picture name, the Info
' header and the Animation records, whose count is AnimationNum. The order of the FileGet calls is
' the file layout itself, so a field can only be added, moved or resized if the file format
' changes with it. The header must pass CheckMAP before any record is read, and a rejected header
' makes the function return False. When every record reads cleanly, CheckIcon and CheckPicture run
' and Modified is reset. A failure partway through the records keeps the records read before it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class frmMap
	Inherits System.Windows.Forms.Form


#Region "Event Map"

    '=== MAP OPEN =============================================
    Function OpenMAPFile(ByVal fName As String, Optional ByVal CheckExt As Boolean = True) As Boolean
        ' The picture name is a fixed 32-byte field, read byte by byte and turned into a string by
        ' ByteArrayToString.
        Dim pname(31) As Byte
        Dim buff As Byte
        Dim buff2 As Byte
        Dim I As Short
        Dim j As Short
        Dim Z As Integer

        FileName = fName
        Z = FreeFile
        ' This is the map's folder without the trailing backslash, e.g. "C:\maps\a.map" gives
        ' "C:\maps".
        FilePathName = LeftStr(FileName, InStrRev(FileName, "\") - 1)
        FileOpen(Z, fName, OpenMode.Binary, OpenAccess.Read)
        ' Until the header is checked, a read error jumps to lHeaderErr, which closes the file and
        ' throws the error to the caller instead of returning.
        On Error GoTo lHeaderErr
        'Read Background Picture Name
		For I = 0 To UBound(pname)
			FileGet(Z, pname(I))
		Next I
		BackGroundPicture = ByteArrayToString(pname)

		'Read numbers of animations
		FileGet(Z, AnimationNum)
        'set bites for v.5.8.3
		Info.RotationMap = New Byte(31) {}
		Info.RFU = New Byte(179) {}

		'read header
		FileGet(Z, Info.SoftwareID)   'Read Software identifier
		FileGet(Z, Info.Version)      'Read Version of BD.EXE (2=dos 05=windows)
		FileGet(Z, Info.MajorRelease) 'Read Release version (es. XX.1-YY-ZZ)
		FileGet(Z, Info.MinorRelease) 'Read Release version (es. 3.X-YY-ZZ)
		FileGet(Z, Info.MapFlag)      'Read map flag indicating if map has been created by another program
		For I = 0 To UBound(Info.RotationMap)
			FileGet(Z, Info.RotationMap(I))
		Next I
		'Read screen colours
		FileGet(Z, Info.Backcolor)
		FileGet(Z, Info.RFU)
		'Check if MAP file is correct and compatible
		If Not CheckMAP(Info, CheckExt) Then
			BackGroundPicture = vbNullString
			FileClose(Z)
			Modified = False
			Exit Function
		End If


		'Read animations
		On Error GoTo lMapReadErr
		For I = 0 To AnimationNum - 1
			'==== Module parameters
			ReDim Animation(I).TextFontName(31)
			ReDim Animation(I).Description1(31)
			ReDim Animation(I).Description2(31)
			'-------------v.5.7
			ReDim Animation(I).IconOffName(31)
			ReDim Animation(I).IconOnName(31)
			ReDim Animation(I).IconAltName(31)
			ReDim Animation(I).IconOffText(31)
			ReDim Animation(I).IconOnText(31)
			ReDim Animation(I).IconAltText(31)
			'-------------
            Animation(I).RFU = New Byte(111) {}
			FileGet(Z, Animation(I).ModuleID)
			FileGet(Z, Animation(I).ModuleAdd)
			FileGet(Z, Animation(I).ModuleChannel)
			FileGet(Z, Animation(I).ModulePoint)
			' Command is stored low byte first: a low byte of 52 followed by a high byte of 18
			' gives 18*256+52 = 4660. Mask, CommandAux and MaskAux use the same order.
			FileGet(Z, buff2)
			FileGet(Z, buff)
			Animation(I).Command = buff * 256 + buff2
			FileGet(Z, Animation(I).Flag)
			FileGet(Z, Animation(I).ImageX0)
			FileGet(Z, Animation(I).ImageY0)
			FileGet(Z, Animation(I).ImageX1)
			FileGet(Z, Animation(I).ImageY1)
			FileGet(Z, Animation(I).TextX0)
			FileGet(Z, Animation(I).TextY0)
			FileGet(Z, Animation(I).TextX1)
			FileGet(Z, Animation(I).TextY1)
			FileGet(Z, Animation(I).IconOffPtr)
			FileGet(Z, Animation(I).IconOnPtr)
			FileGet(Z, Animation(I).IconAltPtr)
			FileGet(Z, Animation(I).Value, -1)
			FileGet(Z, Animation(I).ZeroValue)
			FileGet(Z, Animation(I).FullScaleValue)
			FileGet(Z, Animation(I).FieldZeroValue)
			FileGet(Z, Animation(I).FieldFullScaleValue)
			FileGet(Z, buff2)
			FileGet(Z, buff)
			Animation(I).Mask = buff * 256 + buff2
			FileGet(Z, Animation(I).Decimals)
			'--v.4.32
			FileGet(Z, Animation(I).TextFontFlag)
			FileGet(Z, Animation(I).TextColor)
			FileGet(Z, Animation(I).TextFontSize)
			For j = 0 To UBound(Animation(I).TextFontName)
				FileGet(Z, Animation(I).TextFontName(j))
			Next j
			For j = 0 To UBound(Animation(I).Description1)
				FileGet(Z, Animation(I).Description1(j))
			Next j
			'-------------v.5.7
			For j = 0 To UBound(Animation(I).IconOffName)
				FileGet(Z, Animation(I).IconOffName(j))
			Next j
			For j = 0 To UBound(Animation(I).IconOnName)
				FileGet(Z, Animation(I).IconOnName(j))
			Next j
			For j = 0 To UBound(Animation(I).IconAltName)
				FileGet(Z, Animation(I).IconAltName(j))
			Next j
			For j = 0 To UBound(Animation(I).IconOffText)
				FileGet(Z, Animation(I).IconOffText(j))
			Next j
			For j = 0 To UBound(Animation(I).IconOnText)
				FileGet(Z, Animation(I).IconOnText(j))
			Next j
			For j = 0 To UBound(Animation(I).IconAltText)
				FileGet(Z, Animation(I).IconAltText(j))
			Next j
			'-------------
			'-------------v.4.43
			FileGet(Z, Animation(I).BuiltInID)
			FileGet(Z, Animation(I).BuiltInFlag)
			FileGet(Z, Animation(I).BuiltinColor1)
			FileGet(Z, Animation(I).BuiltinColor2)
			FileGet(Z, Animation(I).BuiltinColor3)
			FileGet(Z, Animation(I).BuiltinColor4)
			'-------------
			'-------------v.5.2
			FileGet(Z, Animation(I).ModuleIDAux)
			FileGet(Z, Animation(I).ModuleAddAux)
			FileGet(Z, Animation(I).ModuleChannelAux)
			FileGet(Z, Animation(I).ModulePointAux)
			FileGet(Z, buff2)
			FileGet(Z, buff)
			Animation(I).CommandAux = buff * 256 + buff2
			FileGet(Z, Animation(I).ValueAux)
			FileGet(Z, Animation(I).ZeroValueAux)
			FileGet(Z, Animation(I).FullScaleValueAux)
			FileGet(Z, Animation(I).FieldZeroValueAux)
			FileGet(Z, Animation(I).FieldFullScaleValueAux)
			FileGet(Z, buff2)
			FileGet(Z, buff)
			Animation(I).MaskAux = buff * 256 + buff2
			FileGet(Z, Animation(I).DecimalsAux)
			'-------------
			FileGet(Z, Animation(I).Digits)
			'-------------v.5.4
			For j = 0 To UBound(Animation(I).Description2)
				FileGet(Z, Animation(I).Description2(j))
			Next j
			'-------------
			'-------------
			FileGet(Z, Animation(I).RFU)
			'---end Loop
		Next I

		'Check if file exists
		CheckIcon()
		CheckPicture(fName)
		'end function
		FileClose(Z)
		Modified = False
		OpenMAPFile = True
		Exit Function

lHeaderErr:
		' The error is captured, the file is closed, and the same exception is rethrown, so the
		' caller sees the original read failure.
		Dim hdrErr As Exception = Err.GetException()
		FileClose(Z)
		Throw hdrErr

lMapReadErr:
		FileClose(Z)

        If I < AnimationNum Then
            ' For example, a failure in record index 5 keeps the 5 records read before it.
            AnimationNum = CByte(I)
            MsgBox(LMsg(93), MsgBoxStyle.Critical, "BDGraph")
            Modified = True
			OpenMAPFile = True
		Else
            MsgBox(LMsg(25) & fName, MsgBoxStyle.Critical, "BDGraph")
            Modified = True
			Exit Function
		End If
	End Function

#End Region

End Class
