Option Explicit On

''' <summary>
''' Globals shared by the main window, the map sheets and the dialogs: settings kept in
''' BDGraph.ini, the editor's exchange records, the polling tables and the map file structures.
''' </summary>
Public Module modPublic

#Region " Constants and enums "

    Public Const DQ As String = """"

    ' Command record size: ADDID = SIZECMDADD - 1, ADDOK = SIZECMDADD (modCommon).
    Public Const SIZECMDADD = 15

    ' Flag bits of an element: it shows images, it shows text.
    Public Const FLAG_IMAGES As Integer = &H1
    Public Const FLAG_TEXT As Integer = &H2

    ' Commands as frmIconCfg's command buttons set them; with CMD_AUX the command is in CommandAux.
    Public Const CMD_TOGGLE = 1
    Public Const CMD_TEMPORARY = 2
    Public Const CMD_SET = 3
    Public Const CMD_RESET = 4
    Public Const CMD_PULSE = 14
    Public Const CMD_OPEN = 5
    Public Const CMD_CLOSE = 6
    Public Const CMD_STOP = 7
    Public Const CMD_MANUAL_OPEN = 8
    Public Const CMD_MANUAL_CLOSE = 9
    Public Const CMD_AUX As Integer = &HF

    ' ProjectTarget values, named as the status bar shows the target (0 is WEBS/DFWEB).
    Public Enum Target
        WEBS = 0
        DFTOUCH2 = 1
        DFAPP = 2
        DFCP4 = 3
    End Enum

    Public Enum eFontOptions
        Bold = &H1
        Italic = &H2
    End Enum

    Public Enum eAnimationFlags
        Execute = &H8
    End Enum

    ' Built-in codes that no dialog sets (the others are clsProperty.eBuiltInIDList).
    Public Enum eBuiltInEventTypes
        FunctionsButtons = 14
        FunctionButton = 15
    End Enum

#End Region

#Region " Structures "

    ''' <summary>
    ''' Map file header after the picture name and the element count (222 bytes).
    ''' </summary>
    Public Structure t_INFO
        Dim SoftwareID As Byte
        Dim Version As Byte
        Dim MajorRelease As Byte
        Dim MinorRelease As Byte
        Dim MapFlag As Short
        <VBFixedArray(31)> Dim RotationMap() As Byte
        Dim Backcolor As Integer
        <VBFixedArray(179)> Dim RFU() As Byte
    End Structure

    ''' <summary>
    ''' One map element, a 512-byte record of the map file (frmMap.SaveMAPFile / OpenMAPFile).
    ''' </summary>
    Public Structure t_ANIMATION
        Dim ModuleID As Byte
        Dim ModuleAdd As Byte
        Dim ModuleChannel As Byte
        Dim ModulePoint As Byte
        Dim Command As UShort
        Dim Flag As Integer
        Dim ImageX0 As Short
        Dim ImageY0 As Short
        Dim ImageX1 As Short
        Dim ImageY1 As Short
        Dim TextX0 As Short
        Dim TextY0 As Short
        Dim TextX1 As Short
        Dim TextY1 As Short
        Dim IconOffPtr As Short
        Dim IconOnPtr As Short
        Dim IconAltPtr As Short
        Dim Value As Single
        Dim ZeroValue As Single
        Dim FullScaleValue As Single
        Dim FieldZeroValue As Single
        Dim FieldFullScaleValue As Single
        Dim Mask As UShort
        Dim Decimals As Byte
        Dim TextFontFlag As Byte
        Dim TextColor As Integer
        Dim TextFontSize As Single
        <VBFixedArray(31)> Dim TextFontName() As Byte
        <VBFixedArray(31)> Dim Description1() As Byte
        <VBFixedArray(31)> Dim IconOffName() As Byte
        <VBFixedArray(31)> Dim IconOnName() As Byte
        <VBFixedArray(31)> Dim IconAltName() As Byte
        <VBFixedArray(31)> Dim IconOffText() As Byte
        <VBFixedArray(31)> Dim IconOnText() As Byte
        <VBFixedArray(31)> Dim IconAltText() As Byte
        Dim BuiltInID As Byte
        Dim BuiltInFlag As Byte
        Dim BuiltinColor1 As Integer
        Dim BuiltinColor2 As Integer
        Dim BuiltinColor3 As Integer
        Dim BuiltinColor4 As Integer
        Dim ModuleIDAux As Byte
        Dim ModuleAddAux As Byte
        Dim ModuleChannelAux As Byte
        Dim ModulePointAux As Byte
        Dim CommandAux As UShort
        Dim ValueAux As Single
        Dim ZeroValueAux As Single
        Dim FullScaleValueAux As Single
        Dim FieldZeroValueAux As Single
        Dim FieldFullScaleValueAux As Single
        Dim MaskAux As UShort
        Dim DecimalsAux As Byte
        Dim Digits As Byte
        <VBFixedArray(31)> Dim Description2() As Byte
        <VBFixedArray(111)> Dim RFU() As Byte
    End Structure

    ''' <summary>
    ''' Which fields of PropertyAnimation the property grid has changed.
    ''' </summary>
    Public Structure t_PROPERTYCHANGED
        Dim Description As Boolean
        Dim ModuleID As Boolean
        Dim ModuleAdd As Boolean
        Dim ModuleChannel As Boolean
        Dim ModulePoint As Boolean
        Dim Command As Boolean
        Dim Flag As Boolean
        Dim ImageX0 As Boolean
        Dim ImageY0 As Boolean
        Dim ImageX1 As Boolean
        Dim ImageY1 As Boolean
        Dim TextX0 As Boolean
        Dim TextY0 As Boolean
        Dim TextX1 As Boolean
        Dim TextY1 As Boolean
        Dim IconOffPtr As Boolean
        Dim IconOnPtr As Boolean
        Dim IconAltPtr As Boolean
        Dim IconOffName As Boolean
        Dim IconOnName As Boolean
        Dim IconAltName As Boolean
        Dim Value As Boolean
        Dim ZeroValue As Boolean
        Dim FullScaleValue As Boolean
        Dim FieldZeroValue As Boolean
        Dim FieldFullScaleValue As Boolean
        Dim Mask As Boolean
        Dim Decimals As Boolean
        Dim TextFontName As Boolean
        Dim TextFontSize As Boolean
        Dim TextFontFlag As Boolean
        Dim TextColor As Boolean
        Dim IconOffText As Boolean
        Dim IconOnText As Boolean
        Dim IconAltText As Boolean
        Dim BuiltInID As Boolean
        Dim BuiltInFlag As Boolean
        Dim BuiltinColor1 As Boolean
        Dim BuiltinColor2 As Boolean
        Dim BuiltinColor3 As Boolean
        Dim BuiltinColor4 As Boolean
        Dim ModuleIDAux As Boolean
        Dim ModuleAddAux As Boolean
        Dim ModuleChannelAux As Boolean
        Dim ModulePointAux As Boolean
        Dim CommandAux As Boolean
        Dim ValueAux As Boolean
        Dim ZeroValueAux As Boolean
        Dim FullScaleValueAux As Boolean
        Dim FieldZeroValueAux As Boolean
        Dim FieldFullScaleValueAux As Boolean
        Dim MaskAux As Boolean
        Dim DecimalsAux As Boolean
        Dim Digits As Boolean
    End Structure

    Public Structure t_CLIPANIMATION
        Dim Selected As Boolean
        Dim Animation As t_ANIMATION
    End Structure

    ''' <summary>
    ''' One row of the event table (Events.xml / sysevent.mnu).
    ''' </summary>
    Public Structure t_EVENT
        Dim ModuleID As Byte
        Dim ModuleAdd As Byte
        Dim ModuleChannel As Byte
        Dim ModulePoint As Byte
        Dim Edge As Byte
        Dim Action As Byte
        <VBFixedArray(63)> Dim Destination() As Byte
        <VBFixedArray(31)> Dim Audio() As Byte
    End Structure

    ''' <summary>
    ''' One 64-byte FAT entry of a site image (frmReverseSite).
    ''' </summary>
    Public Structure t_ENTRY
        Dim Address As Integer
        Dim FileLen As Integer
        Dim Flag As Byte
        Dim FileName() As Byte
        Dim FileExt() As Byte
        Dim UnzippedFileLen As Integer
    End Structure

    ''' <summary>
    ''' One point of the project's points list (frmTree, frmDatabase).
    ''' </summary>
    Public Structure t_DATABASE
        Dim AnimationNum As Integer
        Dim ModuleID As Byte
        Dim ModuleAdd As Byte
        Dim ModuleChannel As Byte
        Dim ModulePoint As Byte
        Dim Description As String
        Dim BuiltInID As Byte
        Dim ModuleIDAux As Byte
        Dim ModuleAddAux As Byte
        Dim ModuleChannelAux As Byte
        Dim ModulePointAux As Byte
        Dim FileName As String
    End Structure

    ''' <summary>
    ''' Polled state of a point; ID 0 means not polled.
    ''' </summary>
    Public Structure t_POINTSTATUS
        Dim ID As Byte
        Dim Status As UShort
    End Structure

    Public Structure t_MAP
        Dim Inp As t_POINTSTATUS
        Dim Out As t_POINTSTATUS
    End Structure

    Public Structure t_DFCK
        Dim ID As Byte
        Dim Hours As Byte
        Dim Minutes As Byte
        Dim Seconds As Byte
        Dim DayOfWeek As Byte
        Dim Day As Byte
        Dim Month As Byte
        Dim Year As Byte
        Dim MinuteOfTheWeek As UShort
        Dim DayOfTheCentury As UShort
    End Structure

    Public Structure t_DFCC
        Dim ID As Byte
        Dim Loads As UShort
        Dim PPower As UShort
        Dim QPower As UShort
        Dim APower As UShort
        Dim CosFI As UShort
        Dim MeanPPower As UShort
        Dim MeanQPower As UShort
    End Structure

    Public Structure t_POSITION
        Dim Top As Integer
        Dim Left As Integer
        Dim Width As Integer
        Dim Height As Integer
    End Structure

#End Region

#Region " Settings (BDGraph.ini) "

    Public UserPosition As t_POSITION
    Public UserTimeout As Integer
    Public UserInterface As String = ""
    Public UserIPAddress As String = ""
    Public UserIPPort As Integer
    Public UserIPProtocol As String = ""
    Public UserCOMSettings As String = ""
    Public UserIPEnabled As Boolean
    Public UserHostName As String = ""
    Public UserDNSEnabled As Boolean
    Public UserUSBEnabled As Boolean
    Public UserSnap As Boolean
    Public UserSnapX As Integer
    Public UserSnapY As Integer
    Public UserMAPDir As String = ""
    Public WaitImage As String = ""
    Public UseWaitImage As Boolean
    Public UserImageType As String = "*.*"
    Public UserPollingTime As Integer
    Public UserPageFrame As Integer
    Public UserPageWidth As Boolean
    Public UserCache As Boolean
    Public FullScreen As Boolean
    Public UserHiLiColor As Color = Color.Yellow
    Public ProjectTarget As Integer

#End Region

#Region " Program state "

    ' Command line switches.
    Public Testing As Boolean
    Public Locking As Boolean
    Public EndOfLineTest As Boolean
    Public Proto As Boolean
    Public Leaving As Boolean

    ' Library sub-folders by IconXxxPtr: 1..5 and 7 under the program folder, 6 in the project.
    Public ImageLocation() As String = {"", "\Library\Group1\", "\Library\Group2\", "\Library\Group3\", "\Library\Group4\", "\Library\Group5\", "\img\", "\Library\Group6\"}

    ' Editor exchange records.
    Public NewAnimation As t_ANIMATION
    Public BuiltInAnimation As t_ANIMATION
    Public PropertyAnimation As t_ANIMATION
    Public PropertyChanged As t_PROPERTYCHANGED
    Public ClipAnimation(99) As t_CLIPANIMATION
    Public ClipX As Integer
    Public ClipY As Integer
    Public frmDialogOpener As frmMap
    Public PreviousPage As String = ""
    ' "." or "..": path from an exported page back to the site root.
    Public RelativePath As String = "."
    Public Database() As t_DATABASE
    Public EventItem(63) As t_EVENT
    Public EventCopy(63) As t_EVENT
    Public SceneItems As Integer = 150
    Public ScenesNumber As Integer = 100
    Public UserAnswer As MsgBoxResult
    ' Number typed into frmInput.
    Public sInputValue As Single

    ' Polling tables.
    Public Map(255) As t_MAP
    Public DFCK(8) As t_DFCK
    Public DFCC(9) As t_DFCC
    Public VirtualMap(127) As UShort
    Public RegisterMap(1024) As UShort
    Public MemoryMap(65536) As UShort
    Public VirtualPoll As Boolean
    Public RegisterPoll(7) As Boolean
    Public MemoryPoll(511) As Boolean

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Text of a zero-padded byte field, up to the first 0 byte, one character per byte.
    ''' </summary>
    Public Function ByteArrayToString(ByVal b() As Byte) As String
        Dim s As New System.Text.StringBuilder

        If b Is Nothing Then Return ""
        For Each c As Byte In b
            If c = 0 Then Exit For
            s.Append(ChrW(c))
        Next
        Return s.ToString
    End Function

    ''' <summary>
    ''' Fills the already sized buffer b with the characters of s, cut to its size and padded with 0.
    ''' </summary>
    Public Sub StringToByteArray(ByVal s As String, ByRef b() As Byte)
        Dim i As Integer
        Dim c As Integer

        If s Is Nothing Then s = ""
        For i = 0 To UBound(b)
            If i < s.Length Then
                c = AscW(s.Chars(i))
                If c > 255 Then c = Asc("?")
                b(i) = c
            Else
                b(i) = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Description of an element: Description1 followed by Description2.
    ''' </summary>
    Public Function GetDescription(ByVal a As t_ANIMATION) As String
        Return ByteArrayToString(a.Description1) & ByteArrayToString(a.Description2)
    End Function

    ''' <summary>
    ''' Splits s into the two 32-byte halves of the description.
    ''' </summary>
    Public Sub SetDescription(ByVal s As String, ByRef a As t_ANIMATION)
        If s Is Nothing Then s = ""
        ReDim a.Description1(31)
        ReDim a.Description2(31)
        StringToByteArray(LeftStr(s, 32), a.Description1)
        If Len(s) > 32 Then StringToByteArray(Mid(s, 33), a.Description2) Else StringToByteArray("", a.Description2)
    End Sub

    ''' <summary>
    ''' Project Maps folder of a folder or file path: the per-user folders (usera, user1..user4)
    ''' and what lies below them are dropped.
    ''' </summary>
    Public Function GetProjectDir(ByVal path As String) As String
        Dim p As Integer

        If path Is Nothing Then Return ""
        path = path.Replace("/", "\") ' paths Mono gives (dialogs, FileInfo) use "/"
        For Each u As String In New String() {"\usera", "\user1", "\user2", "\user3", "\user4"}
            p = InStrRev(path, u, -1, CompareMethod.Text)
            If p > 0 AndAlso (Len(path) = p + Len(u) - 1 OrElse Mid(path, p + Len(u), 1) = "\") Then
                Return LeftStr(path, p - 1)
            End If
        Next
        If RightStr(path, 1) = "\" Then path = LeftStr(path, Len(path) - 1)
        Return path
    End Function

#End Region

End Module
