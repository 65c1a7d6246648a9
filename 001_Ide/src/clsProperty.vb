''' <summary>
''' Holds the settings of one display object as a flat set of properties, each tagged with
''' System.ComponentModel attributes that tell a property grid which numbered category to put it in,
''' what label to show, whether to hide it and whether to make it read-only. Most accessors only
''' store and return a backing field. The exceptions keep derived state in step. ImageVisible,
''' TextVisible and the Flag integer mirror each other through bits 0 and 1. Every setter of an
''' image or text corner rebuilds the matching "width;height" size string from all four corners, so
''' the size is correct after the last corner write whatever order the corners were written in.
''' </summary>
Public Class clsProperty
#Region " Types "

    ''' <summary>
    ''' Every member has an explicit hex code that fits in one byte (the largest is &amp;HF3), so
    ''' declaration order does not matter and a new member needs a code no other member uses. Nop is
    ''' the starting value of both the main and the aux module type.
    ''' </summary>
    Public Enum eIDList      ' Id of Zalsaza Objects 
        DigitalInput = &H10
        DigitalOutput = &H20
        AnalogInput = &H30
        AnalogOutput = &H40
        DFTP = &H24              ' TP
        DFTR = &H34              ' TR
        DFDV = &HF3              ' DV
        DFCT = &HAF              ' CX
        DFCC = &H5F              ' CX
        DFCK = &HF
        VirtualPoint = &H70
        Register = &H80
        Map = &H60
        Text = &H50
        Scene = &H90
        Nop = &HA0
    End Enum

    ''' <summary>
    ''' Members are numbered implicitly in declaration order, from None = 0 up to Aux = 15.
    ''' Inserting a member anywhere but the end renumbers every member after it, which changes what
    ''' any stored number means.
    ''' </summary>
    Public Enum eCommandList ' Command 
        None = 0
        Toggle
        Temporary
        ''' <summary>
        ''' The trailing underscore is needed because Set is a Visual Basic keyword and cannot be
        ''' used as a bare member name.
        ''' </summary>
        Set_
        Reset
        Open
        Close
        ''' <summary>
        ''' The trailing underscore is needed because Stop is a Visual Basic keyword.
        ''' </summary>
        Stop_
        ManualOpen
        ManualClose
        Increment
        Decrement
        Preset
        PresetDialog
        Pulse
        Aux
    End Enum

    ''' <summary>
    ''' The values are explicit and not in declaration order: for example, HorizontalSliderX2 = 3 is
    ''' declared after CircularPickerX1 = 5. The number 14 and the number 15 are not used.
    ''' Reordering these lines changes nothing, and a new member must take a number not already
    ''' listed.
    ''' </summary>
    Public Enum eBuiltInIDList
        None = 0
        VerticalBar = 1
        HorizontalBar = 2
        HorizontalSliderX1 = 6
        LinearPickerX1 = 4
        CircularPickerX1 = 5
        HorizontalSliderX2 = 3
        HorizontalSliderX4 = 7
        LinearPickerX2 = 8
        CirculaPickerX2 = 9
        VerticalSliderX2 = 11
        VerticalSliderX1 = 10
        VerticalSliderX4 = 12
        Frame = 13
        HorizontalSliderX3 = 16
        VerticalSliderX3 = 17
    End Enum

    ''' <summary>
    ''' Numbering is implicit and starts at 1, so img gets 6 and Group6 gets 7 purely because of
    ''' where they sit. Moving or inserting a line shifts the values of every member after it. No
    ''' member has 0, so a zero value has no name here.
    ''' </summary>
    Public Enum ePtrList
        Group1 = 1
        Group2
        Group3
        Group4
        Group5
        img
        Group6
    End Enum

    ''' <summary>
    ''' Each role occupies its own bit, from bit 16 (Admin) to bit 20 (User4). These bits do not
    ''' overlap the eCommandEnable bits (24 to 28) or the two Flag bits (0 and 1), so all three sets
    ''' could share one integer without collisions.
    ''' </summary>
    Public Enum eVisibility
        Admin = &H10000
        User1 = &H20000
        User2 = &H40000
        User3 = &H80000
        User4 = &H100000
        ''' <summary>
        ''' All is the five bits combined: &amp;H10000 + &amp;H20000 + &amp;H40000 + &amp;H80000 +
        ''' &amp;H100000 = &amp;H1F0000.
        ''' </summary>
        All = Admin Or User1 Or User2 Or User3 Or User4
    End Enum

    ''' <summary>
    ''' Same pattern as eVisibility, but on bits 24 to 28, so All comes to &amp;H1F000000. Neither
    ''' enum carries a Flags attribute, so a partial combination such as Admin Or User1 has no
    ''' member name and converts to text as its number.
    ''' </summary>
    Public Enum eCommandEnable
        Admin = &H1000000
        User1 = &H2000000
        User2 = &H4000000
        User3 = &H8000000
        User4 = &H10000000
        All = Admin Or User1 Or User2 Or User3 Or User4
    End Enum

#End Region

#Region " Internal Variables "

    ''' <summary>
    ''' The main module reference starts at Nop with address, channel and point all zero, and its
    ''' command starts at None.
    ''' </summary>
    Private _ModuleID As eIDList = eIDList.Nop
    Private _ModuleAdd As Byte = 0
    Private _ModuleChannel As Byte = 0
    Private _ModulePoint As Byte = 0
    Private _Command As eCommandList = eCommandList.None
    ''' <summary>
    ''' Bit 0 mirrors _ImageVisible and bit 1 mirrors _TextVisible. Every other bit is kept exactly
    ''' as last written through the Flag property.
    ''' </summary>
    Private _Flag As Integer = 0
    Private _ImageVisible As Boolean = False
    Private _ImageX0 As Short = 0
    Private _ImageY0 As Short = 0
    Private _ImageX1 As Short = 0
    Private _ImageY1 As Short = 0
    ''' <summary>
    ''' Holds the text "width;height" built by the image corner setters. It stays empty until the
    ''' first corner is written.
    ''' </summary>
    Private _ImageSize As String = ""
    Private _TextVisible As Boolean = False
    Private _TextX0 As Short = 0
    Private _TextY0 As Short = 0
    Private _TextX1 As Short = 0
    Private _TextY1 As Short = 0
    Private _TextSize As String = ""
    ''' <summary>
    ''' All three icon folder pointers start at img (value 6).
    ''' </summary>
    Private _IconOffPtr As ePtrList = ePtrList.img
    Private _IconOnPtr As ePtrList = ePtrList.img
    Private _IconAltPtr As ePtrList = ePtrList.img
    Private _Value As Single = 0
    Private _ZeroValue As Single = 0
    Private _FullScaleValue As Single = 0
    Private _FieldZeroValue As Single = 0
    Private _FieldFullScaleValue As Single = 0
    Private _Mask As UShort = 0
    Private _Decimals As Byte = 0
    ''' <summary>
    ''' Has no initializer, so the font stays Nothing until one is assigned.
    ''' </summary>
    Private _TextFontName As Font
    Private _TextFontSize As Single = 0
    Private _TextFontFlag As Byte = 0
    Private _TextColor As Color = Color.Black
    Private _Description As String = ""
    Private _IconOffName As String = ""
    Private _IconOnName As String = ""
    Private _IconAltName As String = ""
    Private _IconOffText As String = ""
    Private _IconOnText As String = ""
    Private _IconAltText As String = ""
    Private _BuiltInID As eBuiltInIDList = eBuiltInIDList.None
    Private _BuiltInFlag As Byte = 0
    Private _BuiltinColor1 As Color = Color.Black
    Private _BuiltinColor2 As Color = Color.Black
    Private _BuiltinColor3 As Color = Color.Black
    Private _BuiltinColor4 As Color = Color.Black

    ''' <summary>
    ''' These fields describe a second module reference that parallels the main one. They have no
    ''' image, text or digits counterparts.
    ''' </summary>
    Private _ModuleIDAux As eIDList = eIDList.Nop
    Private _ModuleAddAux As Byte = 0
    Private _ModuleChannelAux As Byte = 0
    Private _ModulePointAux As Byte = 0
    Private _CommandAux As eCommandList = eCommandList.None


    Private _ValueAux As Single = 0
    Private _ZeroValueAux As Single = 0
    Private _FullScaleValueAux As Single = 0
    Private _FieldZeroValueAux As Single = 0
    Private _FieldFullScaleValueAux As Single = 0
    Private _MaskAux As UShort = 0
    Private _DecimalsAux As Byte = 0
    Private _Digits As Byte = 0
    ''' <summary>
    ''' Both authorization masks start with all five role bits set.
    ''' </summary>
    Private _Visibility As eVisibility = eVisibility.All
    Private _CommandEnable As eCommandEnable = eCommandEnable.All
#End Region

#Region " Properties "

    ''' <summary>
    ''' The numeric prefixes "0 - " to "8 - " make an alphabetical sort of category names list the
    ''' groups in numeric order.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("0 - Description"),
     System.ComponentModel.DisplayNameAttribute("Description")>
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("1 - Module"),
     System.ComponentModel.DisplayNameAttribute("Module Type")>
    Public Property ModuleID() As eIDList
        Get
            Return _ModuleID
        End Get
        Set(ByVal Value As eIDList)
            _ModuleID = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("1 - Module"),
     System.ComponentModel.DisplayNameAttribute("Module Address")>
    Public Property ModuleAdd() As Byte
        Get
            Return _ModuleAdd
        End Get
        Set(ByVal Value As Byte)
            _ModuleAdd = Value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly only stops editing in the grid. Code can still assign the value through the setter.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("1 - Module"),
     System.ComponentModel.ReadOnly(True),
     System.ComponentModel.DisplayNameAttribute("Module Channel")>
    Public Property ModuleChannel() As Byte
        Get
            Return _ModuleChannel
        End Get
        Set(ByVal Value As Byte)
            _ModuleChannel = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("1 - Module"),
    System.ComponentModel.DisplayNameAttribute("Module Point")>
    Public Property ModulePoint() As Byte
        Get
            Return _ModulePoint
        End Get
        Set(ByVal Value As Byte)
            _ModulePoint = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("1 - Module"),
     System.ComponentModel.DisplayNameAttribute("Command")>
    Public Property Command() As eCommandList
        Get
            Return _Command
        End Get
        Set(ByVal Value As eCommandList)
            _Command = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image Visible")>
    Public Property ImageVisible() As Boolean
        Get
            Return _ImageVisible
        End Get
        Set(ByVal Value As Boolean)
            _ImageVisible = Value
            ' Keeps bit 0 of _Flag equal to this Boolean. Flag's own setter routes back through
            ' here, so whichever side is written, the two end up agreeing.
            If _ImageVisible Then
                _Flag = _Flag Or &H1
            Else
                ' The literal &HFFFFFFFE is the Integer -2, which has every bit set except bit 0.
                ' For example, a _Flag of 3 becomes 2, and the text bit survives.
                _Flag = _Flag And &HFFFFFFFE
            End If
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image X Position")> _
    Public Property ImageX0() As Short
        Get
            Return _ImageX0
        End Get
        Set(ByVal Value As Short)
            _ImageX0 = Value
            ' The size is rebuilt from all four corners through their getters. For example, with
            ' X0 = 10, X1 = 110, Y0 = 20 and Y1 = 70, it becomes "100;50". If X1 is below X0, the
            ' width comes out negative, for example "-5;50".
            ImageSize = Format$(CShort(ImageX1 - ImageX0)) & ";" & Format$(CShort(ImageY1 - ImageY0))
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image Y Position")> _
    Public Property ImageY0() As Short
        Get
            Return _ImageY0
        End Get
        Set(ByVal Value As Short)
            _ImageY0 = Value
            ' The same rebuild runs here, so writing the corners in any order leaves the size
            ' matching the final four values.
            ImageSize = Format$(CShort(ImageX1 - ImageX0)) & ";" & Format$(CShort(ImageY1 - ImageY0))
        End Set
    End Property

    ''' <summary>
    ''' This property shares the label "Image X Position" with ImageX0. Because it is hidden from
    ''' the grid, the user only ever sees one field with that label.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image X Position"),
     System.ComponentModel.ReadOnly(True),
     System.ComponentModel.Browsable(False)>
    Public Property ImageX1() As Short
        Get
            Return _ImageX1
        End Get
        Set(ByVal Value As Short)
            _ImageX1 = Value
            ' This is the same rebuild as in the other corner setters. The intermediate sizes
            ' produced between corner writes are overwritten by the last write.
            ImageSize = Format$(CShort(ImageX1 - ImageX0)) & ";" & Format$(CShort(ImageY1 - ImageY0))
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image Y Position"),
     System.ComponentModel.ReadOnly(True),
     System.ComponentModel.Browsable(False)>
    Public Property ImageY1() As Short
        Get
            Return _ImageY1
        End Get
        Set(ByVal Value As Short)
            _ImageY1 = Value
            ImageSize = Format$(CShort(ImageX1 - ImageX0)) & ";" & Format$(CShort(ImageY1 - ImageY0))
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image Size"),
     System.ComponentModel.ReadOnly(True)>
    Public Property ImageSize() As String
        Get
            Return _ImageSize
        End Get
        Set(ByVal Value As String)
            ' A value written here directly is replaced the next time any image corner is set.
            _ImageSize = Value
            ' posizione 0 larghezza
            ' posizione 1 altezza
        End Set
    End Property

    ''' <summary>
    ''' FileNameEditor gives the grid a browse button. The chosen path is stored here as plain text,
    ''' and no file is opened or checked.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Icon OFF File"),
     System.ComponentModel.Editor(GetType(System.Windows.Forms.Design.FileNameEditor),
                                  GetType(System.Drawing.Design.UITypeEditor))>
    Public Property IconOffName() As String
        Get
            Return _IconOffName
        End Get
        Set(ByVal Value As String)
            _IconOffName = Value
        End Set
    End Property

    ''' <summary>
    ''' The folder pointer defaults to img and is read-only in the grid, so only code changes it.
    ''' The same holds for IconOnPtr and IconAltPtr.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image OFF Folder"),
     System.ComponentModel.ReadOnly(True)>
    Public Property IconOffPtr() As ePtrList
        Get
            Return _IconOffPtr
        End Get
        Set(ByVal Value As ePtrList)
            _IconOffPtr = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Icon ON File"),
     System.ComponentModel.Editor(GetType(System.Windows.Forms.Design.FileNameEditor),
                                  GetType(System.Drawing.Design.UITypeEditor))>
    Public Property IconOnName() As String
        Get
            Return _IconOnName
        End Get
        Set(ByVal Value As String)
            _IconOnName = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image ON Folder"),
     System.ComponentModel.ReadOnly(True)>
    Public Property IconOnPtr() As ePtrList
        Get
            Return _IconOnPtr
        End Get
        Set(ByVal Value As ePtrList)
            _IconOnPtr = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Icon ALT File "),
     System.ComponentModel.Editor(GetType(System.Windows.Forms.Design.FileNameEditor),
                                  GetType(System.Drawing.Design.UITypeEditor))>
    Public Property IconAltName() As String
        Get
            Return _IconAltName
        End Get
        Set(ByVal Value As String)
            _IconAltName = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Image ALT Folder"),
     System.ComponentModel.ReadOnly(True)>
    Public Property IconAltPtr() As ePtrList
        Get
            Return _IconAltPtr
        End Get
        Set(ByVal Value As ePtrList)
            _IconAltPtr = Value
        End Set
    End Property

    ''' <summary>
    ''' This property is hidden from the grid. It is the packed form of the two visibility switches,
    ''' plus any higher bits a caller supplies.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("2 - Image"),
     System.ComponentModel.DisplayNameAttribute("Attributes"),
     System.ComponentModel.ReadOnly(True),
     System.ComponentModel.Browsable(False)>
    Public Property Flag() As Integer
        Get
            Return _Flag
        End Get
        Set(ByVal Value As Integer)
            ' The raw value is stored first, and then bits 0 and 1 are pushed through ImageVisible
            ' and TextVisible. Those setters update the Booleans and rewrite the same two bits, so
            ' nothing changes in _Flag. For example, Flag = 6 gives ImageVisible False and
            ' TextVisible True, and _Flag stays 6 with bit 2 kept.
            _Flag = Value
            ' The masked Integer is used as a condition, so any nonzero result counts as True.
            If (_Flag And &H1) Then
                ImageVisible = True
            Else
                ImageVisible = False
            End If
            ' The second bit drives TextVisible in the same way that the first bit drives
            ' ImageVisible.
            If (_Flag And &H2) Then
                TextVisible = True
            Else
                TextVisible = False
            End If
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Visible")>
    Public Property TextVisible() As Boolean
        Get
            Return _TextVisible
        End Get
        Set(ByVal Value As Boolean)
            _TextVisible = Value
            ' Keeps bit 1 of _Flag equal to this Boolean, mirroring what ImageVisible does for bit
            ' 0.
            If _TextVisible Then
                _Flag = _Flag Or &H2
            Else
                ' The literal &HFFFFFFFD is the Integer -3, which has every bit set except bit 1.
                ' For example, a _Flag of 7 becomes 5.
                _Flag = _Flag And &HFFFFFFFD
            End If
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text X Position")>
    Public Property TextX0() As Short
        Get
            Return _TextX0
        End Get
        Set(ByVal Value As Short)
            _TextX0 = Value
            ' Rebuilds the text size as "width;height" from the four text corners, exactly as the
            ' image corners do. For example, X0 = 0, X1 = 40, Y0 = 5 and Y1 = 17 gives "40;12".
            TextSize = Format$(CShort(TextX1 - TextX0)) & ";" & Format$(CShort(TextY1 - TextY0))
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Y Position")>
    Public Property TextY0() As Short
        Get
            Return _TextY0
        End Get
        Set(ByVal Value As Short)
            _TextY0 = Value
            TextSize = Format$(CShort(TextX1 - TextX0)) & ";" & Format$(CShort(TextY1 - TextY0))
        End Set
    End Property

    ''' <summary>
    ''' Like ImageX1, this property reuses the X0 label but is hidden, so the grid shows only one
    ''' "Text X Position".
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text X Position"),
     System.ComponentModel.ReadOnly(True),
     System.ComponentModel.Browsable(False)>
    Public Property TextX1() As Short
        Get
            Return _TextX1
        End Get
        Set(ByVal Value As Short)
            _TextX1 = Value
            TextSize = Format$(CShort(TextX1 - TextX0)) & ";" & Format$(CShort(TextY1 - TextY0))
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Y Position"),
    System.ComponentModel.ReadOnly(True),
     System.ComponentModel.Browsable(False)>
    Public Property TextY1() As Short
        Get
            Return _TextY1
        End Get
        Set(ByVal Value As Short)
            _TextY1 = Value
            ' Running the rebuild after every corner write means the size is correct once the last
            ' of the four corners has been written.
            TextSize = Format$(CShort(TextX1 - TextX0)) & ";" & Format$(CShort(TextY1 - TextY0))
        End Set
    End Property

    ''' <summary>
    ''' This property is read-only in the grid and is overwritten by every text corner setter. A
    ''' value assigned here by code lasts only until the next corner write.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Size"),
     System.ComponentModel.ReadOnly(True)>
    Public Property TextSize() As String
        Get
            Return _TextSize
        End Get
        Set(ByVal Value As String)
            _TextSize = Value
        End Set
    End Property

    ''' <summary>
    ''' These three strings are the texts for the OFF, ON and ALT states, paired with the three icon
    ''' files in the image category.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("OFF Text")>
    Public Property IconOffText() As String
        Get
            Return _IconOffText
        End Get
        Set(ByVal Value As String)
            _IconOffText = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("ON Text")>
    Public Property IconOnText() As String
        Get
            Return _IconOnText
        End Get
        Set(ByVal Value As String)
            _IconOnText = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("ALT Text")>
    Public Property IconAltText() As String
        Get
            Return _IconAltText
        End Get
        Set(ByVal Value As String)
            _IconAltText = Value
        End Set
    End Property

    ''' <summary>
    ''' FontEditor lets the grid pick a whole Font object. Nothing in this class derives
    ''' TextFontSize or TextFontFlag from it, so those two are stored independently.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Font"),
     System.ComponentModel.Editor(GetType(System.Drawing.Design.FontEditor),
                                  GetType(System.Drawing.Design.UITypeEditor))>
    Public Property TextFontName() As Font
        Get
            Return _TextFontName
        End Get
        Set(ByVal Value As Font)
            _TextFontName = Value
        End Set
    End Property

    ''' <summary>
    ''' This property is hidden and read-only in the grid, so it only changes through code.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Font Size"),
     System.ComponentModel.ReadOnly(True),
     System.ComponentModel.Browsable(False)>
    Public Property TextFontSize() As Single
        Get
            Return _TextFontSize
        End Get
        Set(ByVal Value As Single)
            _TextFontSize = Value
        End Set
    End Property

    ''' <summary>
    ''' This property is hidden like TextFontSize. It is a single byte whose bits are not
    ''' interpreted anywhere in this class.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Font Attributes"),
     System.ComponentModel.ReadOnly(True),
     System.ComponentModel.Browsable(False)>
    Public Property TextFontFlag() As Byte
        Get
            Return _TextFontFlag
        End Get
        Set(ByVal Value As Byte)
            _TextFontFlag = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("3 - Text"),
     System.ComponentModel.DisplayNameAttribute("Text Color")>
    Public Property TextColor() As Color
        Get
            Return _TextColor
        End Get
        Set(ByVal Value As Color)
            _TextColor = Value
        End Set
    End Property

    ''' <summary>
    ''' The analog group only stores the value, its zero and full-scale pair, and its field zero and
    ''' full-scale pair. No scaling between the two ranges is computed here.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("Value")>
    Public Property Value() As Single
        Get
            Return _Value
        End Get
        Set(ByVal Value As Single)
            _Value = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("Zero Value")>
    Public Property ZeroValue() As Single
        Get
            Return _ZeroValue
        End Get
        Set(ByVal Value As Single)
            _ZeroValue = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("Full Scale Value")>
    Public Property FullScaleValue() As Single
        Get
            Return _FullScaleValue
        End Get
        Set(ByVal Value As Single)
            _FullScaleValue = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("Field Zero Value")>
    Public Property FieldZeroValue() As Single
        Get
            Return _FieldZeroValue
        End Get
        Set(ByVal Value As Single)
            _FieldZeroValue = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("Field Full Scale Value")>
    Public Property FieldFullScaleValue() As Single
        Get
            Return _FieldFullScaleValue
        End Get
        Set(ByVal Value As Single)
            _FieldFullScaleValue = Value
        End Set
    End Property

    ''' <summary>
    ''' The mask is a 16-bit unsigned value, so the grid accepts 0 to 65535.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("Mask")>
    Public Property Mask() As UShort
        Get
            Return _Mask
        End Get
        Set(ByVal Value As UShort)
            _Mask = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("No. of Decimals")>
    Public Property Decimals() As Byte
        Get
            Return _Decimals
        End Get
        Set(ByVal Value As Byte)
            _Decimals = Value
        End Set
    End Property

    ''' <summary>
    ''' Digits has no aux counterpart, unlike Decimals.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("4 - Analog"),
     System.ComponentModel.DisplayNameAttribute("No. of Digits")>
    Public Property Digits() As Byte
        Get
            Return _Digits
        End Get
        Set(ByVal Value As Byte)
            _Digits = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at None (0), which is not one of the numbered built-in types.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("5 - BuiltIn"),
     System.ComponentModel.DisplayNameAttribute("Built In Type")>
    Public Property BuiltInID() As eBuiltInIDList
        Get
            Return _BuiltInID
        End Get
        Set(ByVal Value As eBuiltInIDList)
            _BuiltInID = Value
        End Set
    End Property

    ''' <summary>
    ''' The byte is shown in the grid but cannot be edited there, and no bit of it is tested in this
    ''' class.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("5 - BuiltIn"),
     System.ComponentModel.DisplayNameAttribute("Built In Attributes"),
     System.ComponentModel.ReadOnly(True)>
    Public Property BuiltInFlag() As Byte
        Get
            Return _BuiltInFlag
        End Get
        Set(ByVal Value As Byte)
            _BuiltInFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' All four built-in colors start as Black and are stored without validation.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("5 - BuiltIn"),
     System.ComponentModel.DisplayNameAttribute("Built In Color 1")>
    Public Property BuiltinColor1() As Color
        Get
            Return _BuiltinColor1
        End Get
        Set(ByVal Value As Color)
            _BuiltinColor1 = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("5 - BuiltIn"),
     System.ComponentModel.DisplayNameAttribute("Built In Color 2")>
    Public Property BuiltinColor2() As Color
        Get
            Return _BuiltinColor2
        End Get
        Set(ByVal Value As Color)
            _BuiltinColor2 = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("5 - BuiltIn"),
     System.ComponentModel.DisplayNameAttribute("Built In Color 3")>
    Public Property BuiltinColor3() As Color
        Get
            Return _BuiltinColor3
        End Get
        Set(ByVal Value As Color)
            _BuiltinColor3 = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("5 - BuiltIn"),
     System.ComponentModel.DisplayNameAttribute("Built In Color 4")>
    Public Property BuiltinColor4() As Color
        Get
            Return _BuiltinColor4
        End Get
        Set(ByVal Value As Color)
            _BuiltinColor4 = Value
        End Set
    End Property

    ''' <summary>
    ''' The aux module fields mirror the main module fields one to one, and they are all stored
    ''' independently of the main ones.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("6 - Aux Module"),
     System.ComponentModel.DisplayNameAttribute("Aux Module Type")>
    Public Property ModuleIDAux() As eIDList
        Get
            Return _ModuleIDAux
        End Get
        Set(ByVal Value As eIDList)
            _ModuleIDAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("6 - Aux Module"),
     System.ComponentModel.DisplayNameAttribute("Aux Module Address")>
    Public Property ModuleAddAux() As Byte
        Get
            Return _ModuleAddAux
        End Get
        Set(ByVal Value As Byte)
            _ModuleAddAux = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only in the grid, the same as the main ModuleChannel, while address and point stay
    ''' editable.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("6 - Aux Module"),
     System.ComponentModel.DisplayNameAttribute("Aux Module Channel"),
     System.ComponentModel.ReadOnly(True)>
    Public Property ModuleChannelAux() As Byte
        Get
            Return _ModuleChannelAux
        End Get
        Set(ByVal Value As Byte)
            _ModuleChannelAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("6 - Aux Module"),
     System.ComponentModel.DisplayNameAttribute("Aux Module Point")>
    Public Property ModulePointAux() As Byte
        Get
            Return _ModulePointAux
        End Get
        Set(ByVal Value As Byte)
            _ModulePointAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("6 - Aux Module"),
     System.ComponentModel.DisplayNameAttribute("Aux Command")>
    Public Property CommandAux() As eCommandList
        Get
            Return _CommandAux
        End Get
        Set(ByVal Value As eCommandList)
            _CommandAux = Value
        End Set
    End Property

    ''' <summary>
    ''' The aux analog group repeats the main analog fields for the aux module, again without any
    ''' computation.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("7 - Aux Analog"),
     System.ComponentModel.DisplayNameAttribute("Aux Value")>
    Public Property ValueAux() As Single
        Get
            Return _ValueAux
        End Get
        Set(ByVal Value As Single)
            _ValueAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("7 - Aux Analog"),
     System.ComponentModel.DisplayNameAttribute("Aux Zero Value")>
    Public Property ZeroValueAux() As Single
        Get
            Return _ZeroValueAux
        End Get
        Set(ByVal Value As Single)
            _ZeroValueAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("7 - Aux Analog"),
     System.ComponentModel.DisplayNameAttribute("Aux Full Scale Value")>
    Public Property FullScaleValueAux() As Single
        Get
            Return _FullScaleValueAux
        End Get
        Set(ByVal Value As Single)
            _FullScaleValueAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("7 - Aux Analog"),
     System.ComponentModel.DisplayNameAttribute("Aux Field Zero Value")>
    Public Property FieldZeroValueAux() As Single
        Get
            Return _FieldZeroValueAux
        End Get
        Set(ByVal Value As Single)
            _FieldZeroValueAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("7 - Aux Analog"),
     System.ComponentModel.DisplayNameAttribute("Aux Field Full Scale Value")>
    Public Property FieldFullScaleValueAux() As Single
        Get
            Return _FieldFullScaleValueAux
        End Get
        Set(ByVal Value As Single)
            _FieldFullScaleValueAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("7 - Aux Analog"),
     System.ComponentModel.DisplayNameAttribute("Aux Mask")>
    Public Property MaskAux() As UShort
        Get
            Return _MaskAux
        End Get
        Set(ByVal Value As UShort)
            _MaskAux = Value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("7 - Aux Analog"),
     System.ComponentModel.DisplayNameAttribute("Aux No. of Decimals")>
    Public Property DecimalsAux() As Byte
        Get
            Return _DecimalsAux
        End Get
        Set(ByVal Value As Byte)
            _DecimalsAux = Value
        End Set
    End Property

    ''' <summary>
    ''' The grid drop-down offers the named members, so a single role or All can be picked there.
    ''' Any other combination of role bits has to be assigned from code.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("8 - Authorizations"),
     System.ComponentModel.DisplayNameAttribute("Visibility")>
    Public Property Visibility() As eVisibility
        Get
            Return _Visibility
        End Get
        Set(ByVal Value As eVisibility)
            _Visibility = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored the same way as Visibility. The default is all five role bits set (&amp;H1F000000).
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("8 - Authorizations"),
     System.ComponentModel.DisplayNameAttribute("Command Enable")>
    Public Property CommandEnable() As eCommandEnable
        Get
            Return _CommandEnable
        End Get
        Set(ByVal Value As eCommandEnable)
            _CommandEnable = Value
        End Set
    End Property

#End Region

End Class
