' Constants and small helpers shared across the driver: module ID bytes and their display names,
' per-module register offsets and command codes, and utilities for timing, keystroke filtering,
' number text, form display and substring access. An ID byte goes through GetModuleNameFromID or
' GetModuleInfoFromID to become display text. A name string goes back through GetModuleIDFromName,
' whose substring search depends on the sDF* constants and on the order of its tests. The Input*
' filters take a key code, the current text and the caret position and answer whether to accept
' the key. CPoint and FormatPoint turn text with either decimal separator into numbers and write
' numbers with a period. WaitFor builds on TickCount and pumps the Windows message queue, so its
' callers must tolerate other event handlers running before it returns.
Imports System.Windows.Forms


''' <summary>
''' Members of a VB Module are shared and reachable without qualification from the rest of the
''' project, so every constant, field and helper below acts as a program-wide global.
''' </summary>
Module modCommon
    Public Const PROD_NAME As String = "BDTools"

    ''' <summary>
    ''' Every member has an explicit value, consecutive from 0 to 9, so a status stored or compared
    ''' as an integer keeps its meaning if members are reordered in the source.
    ''' </summary>
    Public Enum IPConnectionStatus
        CONNECTION_CLOSED = 0
        CONNECTION_OPEN = 1
        WAITING = 2
        CONNECTION_SUSPENDED = 3
        RESOLVING_HOST = 4
        HOST_RESOLVED = 5
        CONNECTING = 6
        CONNECTED = 7
        CLOSED_BY_REMOTE = 8
        HOST_UNREACHABLE = 9
    End Enum
    ''' <summary>
    ''' Two sizes declared on one line; code that picks one must use the matching constant, since
    ''' the two differ by a factor of four (64 versus 256).
    ''' </summary>
    Public Const EESIZE72 As Integer = 64, EESIZE76 As Integer = 256

    ''' <summary>
    ''' Consecutive codes 0 to 4 declared together, so each one can index a five-entry table or
    ''' drive a Select Case without gaps.
    ''' </summary>
    Public Const IS_INP As Integer = 0, IS_OUT As Integer = 1, IS_VIRT As Integer = 2, IS_DFCK As Integer = 3, IS_DFCC As Integer = 4

#Region "Macros IFA"
    ''' <summary>
    ''' Every EQU_ code from 128 to 135 has bit 7 set, so a byte below 128 can never be mistaken for
    ''' one of these codes.
    ''' </summary>
    Public Const EQU_EXTENDED As Byte = 128
    Public Const EQU_LOGIC As Byte = 129
    Public Const EQU_TOGGLE As Byte = 130
    Public Const EQU_DIMMER As Byte = 131
    Public Const EQU_SHUTTER As Byte = 132
    Public Const EQU_TIMER As Byte = 133
    Public Const EQU_CLOCK As Byte = 134
    Public Const EQU_THRESHOLD As Byte = 135

    ''' <summary>
    ''' Module-level field, so a single value is shared by the whole program; as a Boolean it starts
    ''' as False until some caller assigns it.
    ''' </summary>
    Public TextSelect As Boolean


#End Region

#Region "Costanti ID PCINTERFACE"
    ''' <summary>
    ''' Several names share one byte value: ID_NONE and ID_NULL are both 0, ID_COMMAND and ID_TEST
    ''' are both 1, ID_DFDIN16, ID_DFIX16 and ID_DIGINP are all &amp;H10, and ID_MODTYPE equals
    ''' ID_DFCK at &amp;HF. A byte therefore cannot tell these aliases apart, and a Select Case can
    ''' hold only one case for each value. These are the IDCode keys that the lookup functions below
    ''' switch on.
    ''' </summary>
    Public Const ID_NONE As Byte = &H0, ID_NULL As Byte = &H0, ID_COMMAND As Byte = &H1, ID_TEST As Byte = &H1, ID_DFDIN16 As Byte = &H10, ID_DFIX16 As Byte = &H10, ID_DFDOUT16 As Byte = &H20, ID_DFOX16 As Byte = &H20, ID_DFAIN16 As Byte = &H30, ID_DFAOUT16 As Byte = &H40, ID_TEXT As Byte = &H50, ID_MAP As Byte = &H60, ID_DFCPV As Byte = &H70, ID_DFCPR As Byte = &H80, ID_SCENE As Byte = &H90, ID_NOP As Byte = &HA0, ID_WORD As Byte = &HB0, ID_EVENT As Byte = &HC0, ID_CLEVHB As Byte = &HD0, ID_DFH As Byte = &HE0, ID_DFAPP As Byte = &HF0, ID_DF4I As Byte = &H41, ID_DF16I As Byte = &H61, ID_DFCK3 As Byte = &H71, ID_ARCS As Byte = &H81, ID_DF8I As Byte = &H91, ID_DFWRX As Byte = &HA1, ID_DFPW As Byte = &HF1, ID_DF2R As Byte = &H22, ID_DF4R As Byte = &H42, ID_DF4RP As Byte = &H52, ID_DF4RPI As Byte = &H82, ID_DFDM As Byte = &H13, ID_DFDT As Byte = &H23, ID_DFDI As Byte = &H33, ID_DFDI2 As Byte = &H43, ID_DFDI2B As Byte = &H53, ID_DFDIM As Byte = &H63, ID_DFART As Byte = &H83, ID_DFDMX As Byte = &H93, ID_DFDALI As Byte = &HA3, ID_DFDALI64 As Byte = &HB3, ID_DFDALI64I As Byte = &HC3, ID_DF4DVn As Byte = &HD3, ID_DF4DV As Byte = &HE3, ID_DFDV As Byte = &HF3, ID_DFTP As Byte = &H24, ID_DFTR As Byte = &H34, ID_DFTPI As Byte = &H44, ID_DFIR As Byte = &H15, ID_DF4IV As Byte = &H45, ID_DFGSM As Byte = &H55, ID_DF4IL As Byte = &H75, ID_DF8IL As Byte = &H85, ID_DFBR88 As Byte = &H95, ID_DFGSM3 As Byte = &HA5, ID_DF8IT As Byte = &HB5, ID_DF8ITD As Byte = &HC5, ID_DF8ITA As Byte = &HD5, ID_DFANAM As Byte = &HE5, ID_DFANAMn As Byte = &HF5, ID_DFTA As Byte = &H18, ID_DFTE As Byte = &H28, ID_DFTGLASS As Byte = &H38, ID_DFAI As Byte = &H88, ID_DFAM2 As Byte = &H98, ID_DFRHT As Byte = &HE8, ID_DFLUX As Byte = &HF8, ID_DFLSD As Byte = &H19, ID_DFLSA As Byte = &H29, ID_DFCAP6 As Byte = &H39, ID_DFCC2O As Byte = &H49, ID_DFTZD As Byte = &H59, ID_DFTZA As Byte = &H69, ID_DFANAI As Byte = &H79, ID_DFANAO As Byte = &H89, ID_DFCTA As Byte = &H99, ID_DFCC2I As Byte = &HB9, ID_DFIGLASS As Byte = &HD9, ID_DF8RIT As Byte = &HA, ID_DF8RITS As Byte = &H1A, ID_DF8RITD As Byte = &H2A, ID_DF8RITA As Byte = &H3A, ID_DF4RI As Byte = &H4A, ID_DF4RIS As Byte = &H5A, ID_DFIGLASSCTD As Byte = &H6A, ID_DFIGLASSCTA As Byte = &H7A, ID_DFMBCD As Byte = &H8A, ID_DFMBCA As Byte = &H9A, ID_DFCK As Byte = &HF, ID_DFRS As Byte = &H1F, ID_DFTS As Byte = &H2F, ID_DFCL As Byte = &H3F, ID_DFSC As Byte = &H4F, ID_DFCC As Byte = &H5F, ID_DFTOUCH As Byte = &H6F, ID_DFCP As Byte = &H7F, ID_DFPRO As Byte = &H8F, ID_DFCTD As Byte = &H9F, ID_DFMETEO As Byte = &HBF, ID_DFSPY As Byte = &HCF, ID_DFWEB As Byte = &HDF, ID_DFUSB As Byte = &HEF, ID_MODTYPE As Byte = &HF, ID_FF As Byte = &HFF, ID_DIGINP As Byte = &H10, ID_DIGOUT As Byte = &H20, ID_ANAINP As Byte = &H30, ID_ANAOUT As Byte = &H40



    ' INTERFACCE SCP
    Public Const sDF4I As String = "DF4I", sDF4IL As String = "DF4IL", sDF16I As String = "DF16I", sARCS As String = "ARCS-D", sDF8I As String = "DF8I", sDFWRX As String = "DFWRX", sDF2R As String = "DF2R", sDF4R As String = "DF4R", sDF4RP As String = "DF4RP", sDF4RPI As String = "DF4RP/I", sDF4RPRI As String = "DF4RPR/I", sDFDM As String = "DFDM", sDFDI As String = "DFDI", sDFDI2 As String = "DFDI2", sDFDI2B As String = "DFDI2B", sDFDV As String = "DFDV", sDFDT As String = "DFDT", sDFART As String = "DFART", sDFTP As String = "DFTP", sDFTR As String = "DFTR", sDFTPI As String = "DFTP/I", sDFIR As String = "DFIR", sDF4IV As String = "DF4I/V", sDFGSM As String = "DFGSM", sDFGSM3 As String = "DFGSM3", sDF8IL As String = "DF8IL", sDFBR88 As String = "DFBR88", sDFTA As String = "DFTA", sDFTE As String = "DFTE", sDFAI As String = "DFAI", sDFLUX As String = "DFLUX", sDFSUN As String = "DFSUN", sDFDMX As String = "DFDMX", sDFMETEO As String = "DFMETEO", sDFCK As String = "DFCK", sDFCK3 As String = "DFCK3", sDFRS As String = "DFRS", sDFTS As String = "DFTS", sDFCL As String = "DFCL", sDFCT As String = "DFCT", sDFSC As String = "DFSC", sDFCC As String = "DFCC", sDFCC2 As String = "DFCC2", sDFCP As String = "DFCP", sDFDALI As String = "DFDALI", sDFDALI64 As String = "DFDALI64", sDFDALI64N As String = "DFDALI64/N", sDFRHT As String = "DFRHT", sDFANA As String = "DFANA", sDFANAI As String = "DFANA/I", sDFANAO As String = "DFANA/O", sDFANAM As String = "DFANA-M", sDFANAMn As String = "DFANA-M/N", sDFIGLASS As String = "DFIGLASS", sDFTGLASS As String = "DFIGLASS/T", sDFIGLASSCT As String = "DFIGLASS/CT", sDFTZ As String = "DFTZ", sDF4DV As String = "DF4DV", sDF8RIT As String = "DF8RIT", sDF8RITS As String = "DF8RIT/S", sDF8RITCT As String = "DF8RIT/CT", sDF8RITT As String = "DF8RIT/T", sDFLS As String = "DFLS", sDF4RI As String = "DF4RI", sDF4RIS As String = "DF4RI/S", sDF8IT As String = "DF8IT", sDFDIM As String = "DFDIM", sDFAM2 As String = "DFAM2", sDFMBC As String = "DFMB-C"
#End Region

#Region "Macro Controllo"
    '***** POSIZIONI IN EE1 *****
    Public Const VPWMTBE_GENERIC As Byte = &H0, VPWMTBE_CONFIGURE As Byte = &H1, VPWMTBE_SETOUT As Byte = &H10, VPWMTBE_SETOUTLOW As Byte = &H12, VPWMTBE_SETOUTHIGH As Byte = &H13, VPWMTBE_TX3 As Byte = &H20, VPWMTBE_SELFPOLLING As Byte = &H23, VPWMTBE_SYSTEMDATE As Byte = &H2E, VPWMTBE_SYSTEMTIME As Byte = &H2F, VPWMTBE_DRQIN As Byte = &H30, VPWMTBE_DRQOUT As Byte = &H31, VPWMTBE_DRQDFCC As Byte = &H33, VPWMTBE_DFCKXRD As Byte = &H42, VPWMTBE_DFCKXWR As Byte = &H45, VPWMTBE_DFINXRD As Byte = &H46, VPWMTBE_DFINXWR As Byte = &H47, VPWMTBE_DFOUTXRD As Byte = &H48, VPWMTBE_DFOUTXWR As Byte = &H49, VPWMTBE_DFCLXRD As Byte = &H4C, VPWMTBE_DFCLXWR As Byte = &H4D, VPWMTBE_DFINRDRAM As Byte = &H50, VPWMTBE_DFOUTRDRAM As Byte = &H51, VPWMTBE_DFCKRDRAM As Byte = &H52, VPWMTBE_DFCCRDRAM As Byte = &H53, VPWMTBE_DFCCWRRAM As Byte = &H54, VPWMTBE_DFCKWRRAM As Byte = &H55, VPWMTBE_DFINWRRAML As Byte = &H56, VPWMTBE_DFOUTWRRAML As Byte = &H57, VPWMTBE_DFINWRRAMH As Byte = &H58, VPWMTBE_DFOUTWRRAMH As Byte = &H59, VPWMTBE_DFINRDRAM18 As Byte = &H5A, VPWMTBE_DFINWRRAM18 As Byte = &H5B, VPWMTBE_DFCLRDRAM As Byte = &H5C, VPWMTBE_DFCLWRRAM As Byte = &H5D, VPWMTBE_DFOUTRDRAM18 As Byte = &H5E, VPWMTBE_DFOUTWRRAM18 As Byte = &H5F, VPWMTBE_DFINRD As Byte = &H60, VPWMTBE_DFOUTRD As Byte = &H61, VPWMTBE_DFCKRD As Byte = &H62, VPWMTBE_DFCCRD As Byte = &H63, VPWMTBE_DFCCWR As Byte = &H64, VPWMTBE_DFCKWR As Byte = &H65, VPWMTBE_DFINWR As Byte = &H66, VPWMTBE_DFOUTWR As Byte = &H67, VPWMTBE_DATERD As Byte = &H68, VPWMTBE_DATEWR As Byte = &H69, VPWMTBE_TIMERD As Byte = &H6A, VPWMTBE_TIMEWR As Byte = &H6B, VPWMTBE_DFCLRD As Byte = &H6C, VPWMTBE_DFCLWR As Byte = &H6D, VPWMTBE_DFINID As Byte = &H6E, VPWMTBE_DFOUTID As Byte = &H6F, VPWMTBE_DFINBOOT As Byte = &H70, VPWMTBE_DFOUTBOOT As Byte = &H71, VPWMTBE_DFCKBOOT As Byte = &H72, VPWMTBE_DFSCBOOT As Byte = &H73, VPWMTBE_DFCCBOOT As Byte = &H73, VPWMTBE_DFCLBOOT As Byte = &H74, VPWMTBE_DFINACK As Byte = &HB0, VPWMTBE_DFOUTACK As Byte = &HB1, VPWMTBE_DFCCACK As Byte = &HB3, VPWMTBE_DATEACK As Byte = &HE8, VPWMTBE_TIMEACK As Byte = &HEA, VPWMTBE_PROGRAM As Byte = &HF0, VPWMTBE_PROGRAMDFCC As Byte = &HF3, VPWMTBE_SERIALADRQ As Byte = &HF8, VPWMTBE_SERIALACK As Byte = &HF9, VPWMTBE_SERIALWRN As Byte = &HFA, VPWMTBE_SERIALRST As Byte = &HFC, VPWMTBE_RESETIN As Byte = &HFE, VPWMTBE_RESETOUT As Byte = &HFF

    ''' <summary>
    ''' Several of these share values with named codes on the previous line: VPWMTBE_30 equals
    ''' VPWMTBE_DRQIN, VPWMTBE_33 equals VPWMTBE_DRQDFCC, VPWMTBE_F0 equals VPWMTBE_PROGRAM, and
    ''' VPWMTBE_FF equals VPWMTBE_RESETOUT. The previous line also gives VPWMTBE_DFSCBOOT and
    ''' VPWMTBE_DFCCBOOT the same value, &amp;H73.
    ''' </summary>
    Public Const VPWMTBE_03 As Byte = &H3, VPWMTBE_30 As Byte = &H30, VPWMTBE_33 As Byte = &H33, VPWMTBE_50 As Byte = &H50, VPWMTBE_53 As Byte = &H53, VPWMTBE_55 As Byte = &H55, VPWMTBE_AA As Byte = &HAA, VPWMTBE_F0 As Byte = &HF0, VPWMTBE_FF As Byte = &HFF

    ''' <summary>
    ''' Four consecutive positions, 0 to 3, so a record laid out with them has the type first, then
    ''' the address, then the high and low data bytes.
    ''' </summary>
    Public Const VPWMTBE_TYPE As Integer = 0, VPWMTBE_ADDRESS As Integer = &H1, VPWMTBE_DATAH As Integer = &H2, VPWMTBE_DATAL As Integer = &H3
#End Region

#Region "Macro Radiateur"

#End Region


#Region "Macros PCInterface"
    ''' <summary>
    ''' Generic offsets shared by the module layouts; EQUOK is a Byte, unlike the three Integer
    ''' offsets beside it, so comparisons against it work on a single byte value.
    ''' </summary>
    Public Const ADDADD As Integer = &H0, ADDID As Integer = &HE, ADDOK As Integer = &HF, EQUOK As Byte = &HA5

    ''' <summary>
    ''' DFCKADDEQU1 has no As clause, so its type comes from the hex literal. DFCKADDADD and
    ''' DFCKADDS11 are both 0, and DFCK1ADDO4 and DFCKADDID are both &amp;HE, so these names overlap
    ''' in the same map.
    ''' </summary>
    Public Const DFCKADDADD As Integer = &H0, DFCK1ADDVER As Integer = &H3, DFCK1ADDO1 As Integer = &H8, DFCK1ADDO4 As Integer = &HE, DFCKADDID As Integer = &HE, DFCKADDOUT1 As Integer = &H10, DFCKADDS11 As Integer = &H0, DFCKADDEQU1 = &H140

    ' PARAMETRI DFCK3

    Public Const DFCK3ADDID As Integer = &H1, DFCK3ADDENABLE As Integer = &HE0, DFCK3ADDSTATE As Integer = &HEE, DFCK3ADDMODE As Integer = &HEF, DFCK3ADDDESCRIPTION As Integer = &HF0

    ''PARAMETRI DFCL
    Public Const DFCLADDADD As Integer = &H0, DFCL2_VER As Integer = &H40, DFCL4ADDVER As Integer = &HD, DFCL4ADDADD As Integer = &H1C

    ''' <summary>
    ''' The four threshold offsets step by two (3, 5, 7, 9), leaving two positions for each
    ''' threshold. DFCCADDADD sits at &amp;HFF, the top of a 256-position range, rather than at 0 as
    ''' in the other layouts.
    ''' </summary>
    Public Const DFCCADDAVERAGE As Integer = &H0, DFCCADDTPROCESS As Integer = &H1, DFCCADDTSETTLING As Integer = &H2, DFCCADDTHRESHOLD1 = &H3, DFCCADDTHRESHOLD2 = &H5, DFCCADDTHRESHOLD3 = &H7, DFCCADDTHRESHOLD4 = &H9, DFCCADDINP As Integer = &HB, DFCCADDVER As Integer = &HD, DFCCADDID As Integer = &HE, DFCCADDOK As Integer = &HF, DFCCADDOUT1 = &H10, DFCCADDTMINON1 = &H12, DFCCADDTMINOFF1 = &H13, DFCCADDTMAXOFF1 = &H14, DFCCADDPRIO1 = &H15, DFCCADDIN1 = &H16, DFCCADDDESCRIPTION1 = &H18, DFCCADDADD As Integer = &HFF

    ''' <summary>
    ''' Defaults that go with the DFCC offsets above; DFCCTHRESHOLD_DEFAULT is 255, the largest
    ''' value a single byte can hold.
    ''' </summary>
    Public Const DFCCAVERAGE_DEFAULT As Integer = 8, DFCCTHRESHOLD_DEFAULT As Integer = 255
    Public Const DFCCTSETTLING_DEFAULT As Integer = 2, DFCCTPROCESS_DEFAULT As Integer = 3

    ''' <summary>
    ''' The two thresholds sit two positions apart (&amp;H10 and &amp;H12), and the descriptions
    ''' start at &amp;H80, well clear of them.
    ''' </summary>
    Public Const DFCC2ADDADD As Integer = &H0, DFCC2ADDCFG As Integer = &H1, DFCC2ADDTOFF As Integer = &H2, DFCC2ADDTOFFMIN As Integer = &H3, DFCC2ADDBUZZER As Integer = &H9, DFCC2ADDOK As Integer = &HF, DFCC2ADDTHRESHOLD1 As Integer = &H10, DFCC2ADDTHRESHOLD2 As Integer = &H12, DFCC2ADDDESCRIPTION1 As Integer = &H80

    Public Const DFIRADDNUM = &H1, DFIRADDCODE = &H2
    ''' <summary>
    ''' Dimmer offsets and defaults are mixed on one line; the DFDMDEF* values are defaults, not
    ''' addresses, so they must not be used as offsets.
    ''' </summary>
    Public Const DFDI2ADDDELAYIGBT = &H2, DFDMADDONTOUCH = &H3, DFDMADDSETTINGS = &H4, DFDI2ADDDELAYTRIAC = &H6, DFDMADDMIN = &H7, DFDIMADDSETTINGS = &H8, DFDMADDRAMP = &HB, DFDMADDMAX = &HD, DFDMDEFMIN As Integer = 5, DFDMDEFMAX As Integer = 100, DFDMDEFRAMP As Integer = 2, DFDMDEFOUTPUT As Integer = &HE4
    ''' <summary>
    ''' Each of the four channels has its ontouch, ramp, min and max at the group base plus channel
    ''' minus one. For example, the ramp of channel 3 is &amp;H14 + 2 = &amp;H16, and the max of
    ''' channel 4 is &amp;H1C + 3 = &amp;H1F.
    ''' </summary>
    Public Const DF4DVADDSETTINGS As Integer = &HD, DF4DVADDONTOUCH1 As Integer = &H10, DF4DVADDONTOUCH2 As Integer = &H11, DF4DVADDONTOUCH3 As Integer = &H12, DF4DVADDONTOUCH4 As Integer = &H13, DF4DVADDRAMP1 As Integer = &H14, DF4DVADDRAMP2 As Integer = &H15, DF4DVADDRAMP3 As Integer = &H16, DF4DVADDRAMP4 As Integer = &H17, DF4DVADDMIN1 As Integer = &H18, DF4DVADDMIN2 As Integer = &H19, DF4DVADDMIN3 As Integer = &H1A, DF4DVADDMIN4 As Integer = &H1B, DF4DVADDMAX1 As Integer = &H1C, DF4DVADDMAX2 As Integer = &H1D, DF4DVADDMAX3 As Integer = &H1E, DF4DVADDMAX4 As Integer = &H1F
    Public Const DFTAADDOFFSET As Integer = &H7

    ''' <summary>
    ''' The summer block (&amp;H10 to &amp;H1F) and the winter block (&amp;H20 to &amp;H2F) share a
    ''' layout shifted by &amp;H10. For example, SP1 moves from &amp;H10 to &amp;H20 and HYSTL from
    ''' &amp;H18 to &amp;H28. The two program areas are equal in size: &amp;H58 to &amp;HAB and
    ''' &amp;HAC to &amp;HFF each span &amp;H54, or 84, positions.
    ''' </summary>
    Public Const DFCTADDADD As Integer = &H0, DFCTADDSETTING As Integer = &H1, DFCTADDCALM10 As Integer = &H2, DFCTADDCORRECTION As Integer = &H7, DFCTADDTSAMPLING As Integer = &HA, DFCTADDID As Integer = &HE, DFCTADDSP1SUMMER As Integer = &H10, DFCTADDSP2SUMMER As Integer = &H12, DFCTADDSP3SUMMER As Integer = &H14, DFCTADDSPMSUMMER As Integer = &H16, DFCTADDHYSTLSUMMER As Integer = &H18, DFCTADDHYSTHSUMMER As Integer = &H19, DFCTADDD0SUMMER As Integer = &H1A, DFCTADDD1SUMMER As Integer = &H1B, DFCTADDD2SUMMER As Integer = &H1C, DFCTADDD3SUMMER As Integer = &H1D, DFCTADDSPDUTYSUMMER As Integer = &H1E, DFCTADDTREGSUMMER As Integer = &H1F, DFCTADDSP1WINTER As Integer = &H20, DFCTADDSP2WINTER As Integer = &H22, DFCTADDSP3WINTER As Integer = &H24, DFCTADDSPMWINTER As Integer = &H26, DFCTADDHYSTLWINTER As Integer = &H28, DFCTADDHYSTHWINTER As Integer = &H29, DFCTADDD0WINTER As Integer = &H2A, DFCTADDD1WINTER As Integer = &H2B, DFCTADDD2WINTER As Integer = &H2C, DFCTADDD3WINTER As Integer = &H2D, DFCTADDSPDUTYWINTER As Integer = &H2E, DFCTADDTREGWINTER As Integer = &H2F, DFCTADDSP0WINTER As Integer = &H30, DFCTADDDSP As Integer = &H32, DFCTADDIPWM As Integer = &H34, DFCTADDIEXTPROBE As Integer = &H56, DFCTADDPROGW As Integer = &H58, DFCTADDPROGWEND As Integer = &HAB, DFCTADDPROGS As Integer = &HAC, DFCTADDPROGSEND As Integer = &HFF
    ''' <summary>
    ''' The two log areas start &amp;H80 (128) positions apart, above the 256-position parameter
    ''' range.
    ''' </summary>
    Public Const DFCTYESTARDAYLOG As Integer = &H110, DFCTTODAYLOG As Integer = &H190
    Public Const DFAISCALE As Integer = &H1
    ''' <summary>
    ''' DFWRXADDFIRST to DFWRXADDLAST covers 16 positions (&amp;H10 to &amp;H1F), and
    ''' DFWRXADDLASTINI to DFWRXADDLASTEND covers 10 (&amp;HD2 to &amp;HDB).
    ''' </summary>
    Public Const DFWRXADDTXNUM As Integer = &H1, DFWRXADDSTM110 As Integer = &H2, DFWRXADDFIRST As Integer = &H10, DFWRXADDLAST As Integer = &H1F, DFWRXADDLASTINI As Integer = &HD2, DFWRXADDLASTEND As Integer = &HDB

    ''' <summary>
    ''' Each reading is split into a high and a low byte at adjacent offsets (for example TEMPH
    ''' &amp;H6 and TEMPL &amp;H7), so a full value needs both positions.
    ''' </summary>
    Public Const DFMETEOADDCFG As Integer = &H1, DFMETEOADDTEMPT As Integer = &H2, DFMETEOADDLUXT As Integer = &H3, DFMETEOADDWINDT As Integer = &H4, DFMETEOADDDUMMY As Integer = &H5, DFMETEOADDTEMPH As Integer = &H6, DFMETEOADDTEMPL As Integer = &H7, DFMETEOADDLUXH As Integer = &H8, DFMETEOADDLUXL As Integer = &H9, DFMETEOADDWINDH As Integer = &HA, DFMETEOADDWINDL As Integer = &HB

    Public Const DFDMXADDEQU As Integer = &H10, DFDMXADDMASK As Integer = &H80, DFDMXADDFADE As Integer = &H88, DFDMXADDBUFFER As Integer = &H100

    Public Const DFDALIADDCFG As Integer = &H1, DFDALIADDEQU As Integer = &H10, DFDALIADDREG As Integer = &HC0
    ''' <summary>
    ''' The DFDALI64 layout keeps the config and equation offsets of DFDALI (&amp;H1 and &amp;H10)
    ''' but moves its register area from &amp;HC0 to &amp;H182 and adds group and level areas.
    ''' </summary>
    Public Const DFDALI64ADDCFG As Integer = &H1, DFDALI64ADDNUM As Integer = &H2, DFDALI64ADDEQU As Integer = &H10, DFDALI64ADDGRP As Integer = &H100, DFDALI64ADDREG As Integer = &H182, DFDALI64ADDLVL As Integer = &H1F0

    ''' <summary>
    ''' Each threshold is split into H and L bytes at consecutive offsets; DFRHTADDDUMMY at &amp;H6
    ''' fills the gap before the correction byte.
    ''' </summary>
    Public Const DFRHTADDCFG As Integer = &H1, DFRHTADDTHRES1H As Integer = &H2, DFRHTADDTHRES1L As Integer = &H3, DFRHTADDTHRES2H As Integer = &H4, DFRHTADDTHRES2L As Integer = &H5, DFRHTADDDUMMY As Integer = &H6, DFRHTADDCORR As Integer = &H7, DFRHTADDHYST1 As Integer = &H8, DFRHTADDHYST2 As Integer = &H9

    ''' <summary>
    ''' The motor 2 offsets are the motor 1 offsets plus 4 for open and close (&amp;H3 to &amp;H7,
    ''' &amp;H4 to &amp;H8), but plus 1 for the timeouts (&amp;HB to &amp;HC).
    ''' </summary>
    Public Const DFTPADDTOPENM1 As Integer = &H3, DFTPADDTCLOSEM1 As Integer = &H4, DFTPADDTOPENM2 As Integer = &H7, DFTPADDTCLOSEM2 As Integer = &H8, DFTPADDTIMEOUTM1 As Integer = &HB, DFTPADDTIMEOUTM2 As Integer = &HC, DFTPADDCONFIG As Integer = &HD
    Public Const DFARTADDBAUDRATE As Integer = &H1, DFARTADDCFG As Integer = &H3, DFARTADDZONES As Integer = &H4

    ''' <summary>
    ''' The first three names have no As clause, so their type comes from the literal. The equation
    ''' area runs from &amp;H20 to &amp;H9F, which is 128 positions.
    ''' </summary>
    Public Const DFSPIADDISPACE = &H2, DFSPIADDOSPACE = &H3, DFSPIADDMASTER = &H4, DFSPIADDZONES As Integer = &HA, DFSPIADDREMOTE As Integer = &HC, DFSPIADDENABLEREAD As Integer = &H10, DFSPIADDPROGRAMS As Integer = &H12, DFSPIADDEQU As Integer = &H20, DFSPIADDENDEQU As Integer = &H9F

    ''' <summary>
    ''' The trailing comma lets the declaration continue on the next line by implicit line
    ''' continuation, so both lines are one Const statement.
    ''' </summary>
    Public Const DFIGLASSADDSETTINGS As Integer = &H1, DFIGLASSADDOUT As Integer = &H3, DFIGLASSADDKSETTINGS As Integer = &H100, DFIGLASSADDPWM1 As Integer = &H101, DFIGLASSADDPWM2 As Integer = &H102,
        DFIGLASSADDTSETTINGS As Integer = &H108, DFIGLASSADDOFFSET As Integer = &H109, DFIGLASSADDKEYSNUMBER As Integer = &H11A

    Public Const DFIGLASSCTADDDPT1 As Integer = &H2, DFIGLASSCTADDDPT2 As Integer = &H4, DFIGLASSCTADDOFFSET As Integer = &H7, DFIGLASSCTADDDPH1 = &H8, DFIGLASSCTADDDPH2 = &H9

    ''' <summary>
    ''' DFIGLASSADDSENSOR has the same value as DFIGLASSADDKSETTINGS (&amp;H100), and the DFIGLASSCT
    ''' PWM offsets match the DFIGLASS ones, so the two layouts overlap at these positions.
    ''' </summary>
    Public Const DFIGLASSADDSENSOR As Integer = &H100, DFIGLASSCTADDPWM1 As Integer = &H101, DFIGLASSCTADDPWM2 As Integer = &H102, DFIGLASSCTADDBACKLIGHT As Integer = &H103, DFIGLASSCTADDENABLES As Integer = &H108

    ''' <summary>
    ''' Parameters occupy &amp;H10 through DFANAADDLASTPARAM at &amp;H3E, so a loop over them must
    ''' include the last offset.
    ''' </summary>
    Public Const DFANAADDNUM As Integer = &H1, DFANAADDCFG As Integer = &H2, DFANAADDPARAM As Integer = &H10, DFANAADDLASTPARAM As Integer = &H3E

    ''' <summary>
    ''' The first six offsets (ADD, SETTING, CALM10, CORRECTION, TSAMPLING, ID) have the same values
    ''' as in the DFCT layout. The winter hysteresis offsets are the summer ones plus &amp;H10, as
    ''' in DFCT.
    ''' </summary>
    Public Const DFTZADDADD As Integer = &H0, DFTZADDSETTING As Integer = &H1, DFTZADDCALM10 As Integer = &H2, DFTZADDCORRECTION As Integer = &H7, DFTZADDTSAMPLING As Integer = &HA, DFTZADDID As Integer = &HE, DFTZADDCOMSUMMER As Integer = &H10, DFTZADDECOSUMMER As Integer = &H12, DFTZADDHYSTLSUMMER As Integer = &H18, DFTZADDHYSTHSUMMER As Integer = &H19, DFTZADDCOMWINTER As Integer = &H20, DFTZADDECOWINTER As Integer = &H22, DFTZADDHYSTLWINTER As Integer = &H28, DFTZADDHYSTHWINTER As Integer = &H29, DFTZADDLIMITSUMMER As Integer = &H2C, DFTZADDLIMITWINTER As Integer = &H2E, DFTZADDSP0WINTER As Integer = &H30, DFTZADDIEXTPROBE As Integer = &H37, DFTZADDIOFF As Integer = &H38, DFTZADDPROGW As Integer = &H42, DFTZADDRFU As Integer = &H43

    ''' <summary>
    ''' The four timeouts step by two (&amp;H6, &amp;H8, &amp;HA, &amp;HC). The per-motor step bytes
    ''' and the open/close pairs sit high in the map, from &amp;H2F4 to &amp;H2FF, with motor n
    ''' opening at &amp;H2F8 + 2*(n-1).
    ''' </summary>
    Public Const DF8RITADDCONFIG As Integer = &H1, DF8RITADDTIMEOUTM1 As Integer = &H6, DF8RITADDTIMEOUTM2 As Integer = &H8, DF8RITADDTIMEOUTM3 As Integer = &HA, DF8RITADDTIMEOUTM4 As Integer = &HC, DF8RITADDTSTEPM1 As Integer = &H2F4, DF8RITADDTSTEPM2 As Integer = &H2F5, DF8RITADDTSTEPM3 As Integer = &H2F6, DF8RITADDTSTEPM4 As Integer = &H2F7, DF8RITADDTOPENM1 As Integer = &H2F8, DF8RITADDTCLOSEM1 As Integer = &H2F9, DF8RITADDTOPENM2 As Integer = &H2FA, DF8RITADDTCLOSEM2 As Integer = &H2FB, DF8RITADDTOPENM3 As Integer = &H2FC, DF8RITADDTCLOSEM3 As Integer = &H2FD, DF8RITADDTOPENM4 As Integer = &H2FE, DF8RITADDTCLOSEM4 As Integer = &H2FF

    Public Const DF8RITTOFFSET As Integer = &H300, DF8RITTSETTNGS As Integer = &H301, DF8RITTCALIBRATION As Integer = &H306, DF8RITTSAMPLINGTIME As Integer = &H30A

    ''' <summary>
    ''' The two logs start &amp;H60 (96) positions apart, just above the &amp;H300 block on the line
    ''' before.
    ''' </summary>
    Public Const DF8RITYESTARDAYLOG As Integer = &H400, DF8RITTODAYLOG As Integer = &H460

    ''' <summary>
    ''' Each Ki value is split into H and L bytes on adjacent offsets, and the delay likewise
    ''' (&amp;H2 and &amp;H3).
    ''' </summary>
    Public Const DFLSADDCFG As Integer = &H1, DFLSADDTDELAYH As Integer = &H2, DFLSADDTDELAYL As Integer = &H3, DFLSADDTPID As Integer = &H6, DFLSADDDEATHBAND As Integer = &H7, DFLSADDKiZONEH As Integer = &H8, DFLSADDKiZONEL As Integer = &H9, DFLSADDKiSMALLH As Integer = &HA, DFLSADDKiSMALLL As Integer = &HB, DFLSADDKiBIGH As Integer = &HC, DFLSADDKiBIGL As Integer = &HD, DFLSADDCALIBRATION As Integer = &H10, DFLSADDDEATHBANDZERO As Integer = &H13

    ''' <summary>
    ''' The four tables start &amp;H20 (32) positions apart, at &amp;H10, &amp;H30, &amp;H50 and
    ''' &amp;H70. The last one ends at DFMBCADDENDIVTABLE, &amp;H8F, so each spans 32 positions.
    ''' </summary>
    Public Const DFMBCADDADD As Integer = &H0, DFMBCADDCFG As Integer = &H1, DFMBCADDUNITMODEL As Integer = &H2, DFMBCADDUNIT1 As Integer = &H3, DFMBCADDUNIT2 As Integer = &H4, DFMBCADDUNIT3 As Integer = &H5, DFMBCADDUNIT4 As Integer = &H6, DFMBCADDPOLL As Integer = &H7, DFMBCADDRTUADDRESS As Integer = &H8, DFMBCADDIVTABLE1 As Integer = &H10, DFMBCADDIVTABLE2 As Integer = &H30, DFMBCADDIVTABLE3 As Integer = &H50, DFMBCADDIVTABLE4 As Integer = &H70, DFMBCADDENDIVTABLE As Integer = &H8F

#End Region

#Region "Metodi"

    ''' <summary>
    ''' Masking with Integer.MaxValue clears the sign bit, so the result is never negative even
    ''' after Environment.TickCount wraps into negative values. For example, a raw count of -5
    ''' becomes 2147483643.
    ''' </summary>
    Public Function TickCount() As Integer
        Return Environment.TickCount And Integer.MaxValue
    End Function

    ''' <summary>
    ''' Blocks the caller for about msec milliseconds without freezing the UI, by polling TickCount
    ''' and pumping messages in between.
    ''' </summary>
    Public Sub WaitFor(ByVal msec As Integer)
        Dim m As Integer
        m = TickCount()
        ' Elapsed time is the difference from the starting tick; a zero or negative msec fails the
        ' test at once and returns without pumping.
        While TickCount() - m < msec
            Try
                ' DoEvents runs queued window messages, so click, timer and paint handlers
                ' elsewhere in the program can execute during the wait and change shared state
                ' before WaitFor returns.
                Application.DoEvents()
            Catch
            End Try
        End While
    End Sub

    Public Sub HighLight(ByRef tb As TextBox)
        ' Selecting from 0 for the full length marks the whole text, so the next keystroke
        ' replaces it; for an empty box the selection is empty.
        tb.SelectionStart = 0
        tb.SelectionLength = Len(tb.Text)
    End Sub

    ''' <summary>
    ''' Accepts the ASCII digits 48 to 57 ('0' to '9') and 8 (backspace); meant for a KeyPress-style
    ''' code, not a virtual-key code.
    ''' </summary>
    Public Function InputDigit(ByVal key As Integer) As Boolean
        ' And binds tighter than Or, so this reads as (48 to 57) Or 8. Both operators evaluate
        ' every operand, which is harmless here.
        If key >= 48 And key <= 57 Or key = 8 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function InputHexDigit(ByVal key As Integer) As Boolean
        ' Adds 65 to 70 ('A' to 'F') and 97 to 102 ('a' to 'f') to the digits and backspace, so
        ' either case of hex letter is accepted.
        If key >= 48 And key <= 57 Or key >= 65 And key <= 70 Or key >= 97 And key <= 102 Or key = 8 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Filters one keystroke for a field made of a letter prefix followed by a number, using the
    ''' caret position rather than the current text to decide which part is being typed.
    ''' </summary>
    Public Function InputIVOFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        ' Only the caret position is checked, so with the caret at 0 a letter is accepted even
        ' when the text already starts with one.
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "O" Then Return True
            If Chr(key) = "I" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "o" Then Return True
            If Chr(key) = "i" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            ' A period is accepted anywhere after the first position, but only while s has none.
            ' For example, with s = "I1" a period is accepted, giving "I1.", and a second period
            ' is then refused.
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then Return True
                End If
            End If
            ' After the prefix, only digits and backspace are accepted; letters beyond the first
            ' position are refused.
            If key >= 48 And key <= 57 Or key = 8 Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same rules as InputIVOFieldPoint, but the first character may only be V or I, in either
    ''' case.
    ''' </summary>
    Public Function InputIVFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "I" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "i" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then Return True
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True
            Return False
        End If
    End Function

    Public Function InputNotIVFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "I" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "i" Then Return True
            ' A leading "!" is accepted at position 0 as an alternative to the letter.
            If Chr(key) = "!" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            ' When the text starts with "!", position 1 is held to the V/I letter or backspace.
            ' For example, "!" then "V" then "1.5" builds "!V1.5", while "!1" is refused.
            If Left(s, 1) = "!" Then
                If SelectionStart = 1 Then
                    If Chr(key) = "V" Then Return True
                    If Chr(key) = "I" Then Return True
                    If Chr(key) = "v" Then Return True
                    If Chr(key) = "i" Then Return True
                    If key = 8 Then Return True
                    Return False
                End If
            End If
            ' Past the prefix, the same single-period rule as the other field filters applies,
            ' checked against the whole current text.
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then Return True
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same rules as InputIVOFieldPoint, but the first character may only be V or O, in either
    ''' case.
    ''' </summary>
    Public Function InputOVFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "O" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "o" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then Return True
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Like the other field filters, but the first character may be a digit or "!". A period is
    ''' never accepted at position 0, so the text cannot start with one.
    ''' </summary>
    Public Function InputAddressPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If key >= 48 And key <= 57 Then Return True
            If Chr(key) = "!" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then Return True
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Accepts both "." and "," any number of times, because CPoint below normalises the separator
    ''' when the text is converted.
    ''' </summary>
    Public Function InputDecimal(ByVal key As Integer) As Boolean
        If Chr(key) = "." Then Return True
        If Chr(key) = "," Then Return True
        If key >= 48 And key <= 57 Or key = 8 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Val reads only a period as the decimal separator and stops at any other character, so
    ''' Val("0,2") is 0 and commas are turned into periods. For example, "3,5" becomes "3.5" and
    ''' returns 3.5; empty input returns 0.
    ''' </summary>
    Public Function CPoint(ByVal s As String) As Double
        If Val("0.2") = 0 Then s = s.Replace(".", ",")
        If Val("0,2") = 0 Then s = s.Replace(",", ".")
        Return Val(s)
    End Function

    Public Function FormatPoint(ByVal d As Single) As String
        ' Format with an empty pattern uses the current culture, so a comma appears as the
        ' separator on comma locales. The comma is swapped for a period: 2.5 gives "2,5", which
        ' becomes "2.5".
        Dim s As String = Format(d, "")
        ' InStr returns the 1-based position or 0, and a nonzero position converts to True, so the
        ' replace runs only when a comma is present.
        If InStr(s, ",") Then s = s.Replace(",", ".")
        Return s
    End Function

    ''' <summary>
    ''' Shows a form modelessly and returns at once; the caller keeps running while the form stays
    ''' open.
    ''' </summary>
    Public Sub ShowForm(ByRef frm As Form, Optional ByVal LanguageFile As String = "")
        ' With an empty LanguageFile both SetLanguage calls are skipped. Otherwise the first call
        ' passes the form and the second passes Nothing in every target slot.
        If LanguageFile <> "" Then
            SetLanguage(LanguageFile, frm, Nothing, Nothing, Nothing, Nothing, Nothing)
            SetLanguage(LanguageFile, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        frm.Show()
        ' BringToFront raises the form above the others, which matters when Show is called on a
        ' form that is already open behind other windows.
        frm.BringToFront()
    End Sub

    ''' <summary>
    ''' Applies the same optional language step as ShowForm, then opens the form modally. ShowDialog
    ''' does not return until the form closes, and its DialogResult is passed back.
    ''' </summary>
    Public Function ShowDialogForm(ByRef frm As Form, Optional ByVal LanguageFile As String = "") As DialogResult
        If LanguageFile <> "" Then
            SetLanguage(LanguageFile, frm, Nothing, Nothing, Nothing, Nothing, Nothing)
            SetLanguage(LanguageFile, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        Return frm.ShowDialog()
    End Function


    ''' <summary>
    ''' True only for ID_DF4IV, ID_DF8IL and ID_DFBR88; every other byte, including unknown ones,
    ''' gives False.
    ''' </summary>
    Public Function VType(ByVal id As Byte) As Boolean
        If id = ID_DF4IV Then Return True
        If id = ID_DF8IL Then Return True
        If id = ID_DFBR88 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Expands every tab into spaces whose count depends on where the first "=" sits. If there is
    ''' no "=", each tab becomes one space.
    ''' </summary>
    Public Function ReplaceTabs(ByVal t As String) As String
        Dim p1 As Integer
        Dim p2 As Integer

        ' The "=" position is taken once, before any tab is replaced, so every tab in the string
        ' gets the same width of p1 + 1 spaces.
        p1 = InStr(t, "=")
        Do
            p2 = InStr(t, vbTab)
            ' Splits around the first tab: the text before it, p1 + 1 spaces, then the rest. For
            ' example, "ab=c" Tab "d" has p1 = 3 and the tab at 5, giving "ab=c" + 4 spaces + "d".
            ' Each pass removes one tab and adds only spaces, so the loop ends.
            If p2 <> 0 Then t = LeftStr(t, p2 - 1) + Space(p1 + 1) + RightStr(t, Len(t) - p2)
        Loop While p2 <> 0
        ReplaceTabs = t

    End Function

    ''' <summary>
    ''' Builds a display line "NAME - i vH.L" for a module at index i, where H is the high nibble of
    ''' IDVersion and L the low nibble. For example, ID_DF4I with i = 3 and IDVersion &amp;H21 gives
    ''' "DF4I - 3 v2.1".
    ''' </summary>
    Public Function GetModuleInfoFromID(ByVal i As Integer, ByVal IDCode As Byte, ByVal IDVersion As Byte) As String
        ' With On Error Resume Next, a failing statement is skipped. If the assignment in the
        ' chosen branch fails, the function returns Nothing instead of raising.
        On Error Resume Next
        ' Select Case takes the first matching branch, so IDs that share a byte value are shown
        ' with the label of whichever case comes first.
        Select Case IDCode

            Case ID_DF4I
                GetModuleInfoFromID = "DF4I - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF8I
                GetModuleInfoFromID = "DF8I - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF16I
                GetModuleInfoFromID = "DF16I - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_ARCS
                GetModuleInfoFromID = "ARCS-D - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFTA
                GetModuleInfoFromID = "DFTA - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFTGLASS
                GetModuleInfoFromID = "DFIGLASS/T - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFTE
                GetModuleInfoFromID = "DFTE - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFAI
                GetModuleInfoFromID = "DFAI - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFAM2
                GetModuleInfoFromID = "DFAM2 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFLUX
                GetModuleInfoFromID = "DFLUX - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFIR
                GetModuleInfoFromID = "DFIR - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFWRX
                GetModuleInfoFromID = "DFWRX - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF2R
                GetModuleInfoFromID = "DF2R - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DF4R
                GetModuleInfoFromID = "DF4R - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DF4RP
                GetModuleInfoFromID = "DF4RP - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DF4RPI
                GetModuleInfoFromID = "DF4RP/I - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DF4IL
                GetModuleInfoFromID = "DF4IL - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF4IV
                GetModuleInfoFromID = "DF4I/V - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF8IL
                GetModuleInfoFromID = "DF8IL - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFBR88
                GetModuleInfoFromID = "DFBR88 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFIGLASS
                GetModuleInfoFromID = "DFIGLASS - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFCAP6
                GetModuleInfoFromID = "DFCAP6 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF8IT
                GetModuleInfoFromID = "DF8IT - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF8RIT
                GetModuleInfoFromID = "DF8RIT - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DF4RI
                GetModuleInfoFromID = "DF4RI - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFDM
                GetModuleInfoFromID = "DFDM - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFDT
                GetModuleInfoFromID = "DFDT - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFDI
                GetModuleInfoFromID = "DFDI - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFDI2
                GetModuleInfoFromID = "DFDI2 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFDI2B
                GetModuleInfoFromID = "DFDI2B - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFDIM
                GetModuleInfoFromID = "DFDIM - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFART
                GetModuleInfoFromID = "DFART - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFTP
                GetModuleInfoFromID = "DFTP - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFTPI
                GetModuleInfoFromID = "DFTP/I - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFTR
                GetModuleInfoFromID = "DFTR - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFDV
                GetModuleInfoFromID = "DFDV - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DF4DV
                GetModuleInfoFromID = "DF4DV - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFDMX
                GetModuleInfoFromID = "DFDMX - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFDALI
                GetModuleInfoFromID = "DFDALI - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            ' Both DALI64 IDs share one label, so the display does not tell them apart; the same
            ' holds for the DFCT, DFIGLASS/CT, DFTZ, DFLS and DFANA-M pairs further down.
            Case ID_DFDALI64, ID_DFDALI64I
                GetModuleInfoFromID = "DFDALI64 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFCK
                ' A DFCK reporting version 0 gets a fixed label with no index or version and
                ' leaves early; any nonzero version uses the normal format.
                If IDVersion = 0 Then
                    GetModuleInfoFromID = "DFCK - 1.x/2.x"
                    Exit Function
                End If
                GetModuleInfoFromID = "DFCK - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFCK3
                GetModuleInfoFromID = "DFCK III - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFCC2I
                GetModuleInfoFromID = "DFCC II /I - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFCC2O
                GetModuleInfoFromID = "DFCC II /O - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFSC
                GetModuleInfoFromID = "DFSC - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFCL
                GetModuleInfoFromID = "DFCL - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFCC
                ' Unlike the other branches, DFCC has no index and no " v", so it yields just the
                ' nibbles, for example "DFCC - 1.3" for &H13.
                GetModuleInfoFromID = "DFCC - " + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFGSM
                GetModuleInfoFromID = "DFGSM - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFGSM3
                GetModuleInfoFromID = "DFGSM3 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFCTA, ID_DFCTD
                GetModuleInfoFromID = "DFCT - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFIGLASSCTD, ID_DFIGLASSCTA
                GetModuleInfoFromID = "DFIGLASS/CT - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFTZD, ID_DFTZA
                GetModuleInfoFromID = "DFTZ - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFLSD, ID_DFLSA
                GetModuleInfoFromID = "DFLS - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFANAI
                GetModuleInfoFromID = "DFANA /I - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFANAO
                GetModuleInfoFromID = "DFANA /O - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFANAM, ID_DFANAMn
                GetModuleInfoFromID = "DFANA-M - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFIX16
                GetModuleInfoFromID = "DFIX16 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")
            Case ID_DFOX16
                GetModuleInfoFromID = "DFOX16 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFAIN16
                GetModuleInfoFromID = "DFAIN16 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case ID_DFAOUT16
                GetModuleInfoFromID = "DFAOUT16 - " + Format(i, "") + " v" + Format(IDVersion \ 16, "") + "." + Format(IDVersion Mod 16, "")

            Case Else
                ' Unknown IDs, including ones GetModuleNameFromID can name such as ID_DF8RITS,
                ' ID_DF4RIS or ID_DFMBCA, show the ID and version as two hex digits each. For
                ' example, IDCode &H07 and IDVersion &H12 at index 5 give "DF?? - 5 v0712".
                GetModuleInfoFromID = "DF?? - " + Format(i, "") + " v" + RightStr("00" + Hex(IDCode), 2) + RightStr("00" + Hex(IDVersion), 2)

        End Select
    End Function

    ''' <summary>
    ''' Maps an ID byte to its short name, mostly through the sDF* constants, so GetModuleIDFromName
    ''' can turn the name back into a byte.
    ''' </summary>
    Public Function GetModuleNameFromID(ByVal IDCode As Byte) As String
        On Error Resume Next
        Select Case IDCode
            ' A zero byte (ID_NONE/ID_NULL) gets "-" rather than "DF??", so an empty slot reads
            ' differently from an unrecognised ID.
            Case &H0
                GetModuleNameFromID = "-"
            Case ID_DF4I
                GetModuleNameFromID = sDF4I
            Case ID_DF8I
                GetModuleNameFromID = sDF8I
            Case ID_DF16I
                GetModuleNameFromID = sDF16I
            Case ID_ARCS
                GetModuleNameFromID = sARCS
            Case ID_DFTA
                GetModuleNameFromID = sDFTA

            Case ID_DFTGLASS
                GetModuleNameFromID = sDFTGLASS
            Case ID_DFTE
                GetModuleNameFromID = sDFTE
            Case ID_DFAI
                GetModuleNameFromID = sDFAI
            Case ID_DFAM2
                GetModuleNameFromID = sDFAM2
            Case ID_DFLUX
                GetModuleNameFromID = sDFLUX

            ' The literals &H19 and &H29 are the values of ID_DFLSD and ID_DFLSA, so both variants
            ' share one name.
            Case &H19, &H29
                GetModuleNameFromID = sDFLS

            Case &H15
                GetModuleNameFromID = sDFIR
            Case ID_DFWRX
                GetModuleNameFromID = sDFWRX

            Case ID_DF2R
                GetModuleNameFromID = sDF2R
            Case ID_DF4R
                GetModuleNameFromID = sDF4R
            Case ID_DF4RP
                GetModuleNameFromID = sDF4RP
            Case ID_DF4RPI
                GetModuleNameFromID = sDF4RPI

            Case ID_DF4IL
                GetModuleNameFromID = sDF4IL
            Case ID_DF4IV
                GetModuleNameFromID = sDF4IV
            Case ID_DF8IL
                GetModuleNameFromID = sDF8IL
            Case ID_DFBR88
                GetModuleNameFromID = sDFBR88

            Case ID_DFIGLASS
                GetModuleNameFromID = sDFIGLASS

            ' DFCAP6 is given the DFIGLASS name, so converting this name back yields ID_DFIGLASS,
            ' not ID_DFCAP6.
            Case ID_DFCAP6
                GetModuleNameFromID = sDFIGLASS

            Case ID_DF8RIT
                GetModuleNameFromID = sDF8RIT
            Case ID_DF8RITS
                GetModuleNameFromID = sDF8RITS

            Case ID_DF8RITD
                GetModuleNameFromID = sDF8RITCT
            Case ID_DF8RITA
                GetModuleNameFromID = sDF8RITT

            Case ID_DF8IT
                GetModuleNameFromID = sDF8IT
            Case ID_DF8ITD
                GetModuleNameFromID = "DF8IT/CT"
            Case ID_DF8ITA
                GetModuleNameFromID = "DF8IT/T"

            Case ID_DF4RI
                GetModuleNameFromID = sDF4RI
            Case ID_DF4RIS
                GetModuleNameFromID = sDF4RIS

            Case ID_DFDM
                GetModuleNameFromID = sDFDM
            Case ID_DFDT
                GetModuleNameFromID = sDFDT
            Case ID_DFDI
                GetModuleNameFromID = sDFDI
            Case ID_DFDI2
                GetModuleNameFromID = sDFDI2
            Case ID_DFDI2B
                GetModuleNameFromID = sDFDI2B
            Case ID_DFDIM
                GetModuleNameFromID = sDFDIM
            Case ID_DFART
                GetModuleNameFromID = sDFART
            Case ID_DFTP
                GetModuleNameFromID = sDFTP
            Case ID_DFTPI
                GetModuleNameFromID = sDFTPI
            Case ID_DFTR
                GetModuleNameFromID = sDFTR
            Case ID_DFDV
                GetModuleNameFromID = sDFDV
            Case ID_DF4DV
                GetModuleNameFromID = sDF4DV
            Case ID_DFDMX
                GetModuleNameFromID = sDFDMX
            Case ID_DFDALI
                GetModuleNameFromID = sDFDALI
            Case ID_DFDALI64
                GetModuleNameFromID = sDFDALI64
            Case ID_DFDALI64I
                GetModuleNameFromID = sDFDALI64
            ' &HF is the value of ID_DFCK (and of ID_MODTYPE).
            Case &HF
                GetModuleNameFromID = sDFCK
            Case ID_DFCK3
                GetModuleNameFromID = sDFCK3
            ' Both DFCC2 variants share the name sDFCC2, and GetModuleIDFromName maps that name
            ' back to ID_DFCC2I. The same happens to the O variant of the DFANA pair below, which
            ' comes back as ID_DFANAI.
            Case ID_DFCC2I
                GetModuleNameFromID = sDFCC2
            Case ID_DFCC2O
                GetModuleNameFromID = sDFCC2

            Case ID_DFSC
                GetModuleNameFromID = sDFSC

            Case ID_DFCL
                GetModuleNameFromID = sDFCL

            Case ID_DFCP
                GetModuleNameFromID = sDFCP

            Case ID_DFCC
                GetModuleNameFromID = sDFCC

            Case ID_DFGSM
                GetModuleNameFromID = sDFGSM
            Case ID_DFGSM3
                GetModuleNameFromID = sDFGSM3
            Case ID_DFCTA, ID_DFCTD
                GetModuleNameFromID = sDFCT
            Case ID_DFMBCA, ID_DFMBCD
                GetModuleNameFromID = sDFMBC
            Case ID_DFIGLASSCTA, ID_DFIGLASSCTD
                GetModuleNameFromID = sDFIGLASSCT

            Case ID_DFTZA, ID_DFTZD
                GetModuleNameFromID = sDFTZ

            Case ID_DFRHT
                GetModuleNameFromID = sDFRHT
            Case ID_DFMETEO
                GetModuleNameFromID = sDFMETEO
            Case ID_DFANAI
                GetModuleNameFromID = sDFANA
            Case ID_DFANAO
                GetModuleNameFromID = sDFANA
            Case ID_DFANAM
                GetModuleNameFromID = sDFANAM
            Case ID_DFANAMn
                GetModuleNameFromID = sDFANAM
            Case ID_DFAPP
                GetModuleNameFromID = "DFAPP"
            Case ID_DFH
                GetModuleNameFromID = "DFH"
            ' ID_COMMAND shares the byte value 1 with ID_TEST, so either name reaching this
            ' function returns this label.
            Case ID_COMMAND
                GetModuleNameFromID = "COLLAUDO"
            Case ID_DFIX16
                GetModuleNameFromID = "DFIX16"
            Case ID_DFOX16
                GetModuleNameFromID = "DFOX16"
            Case ID_DFAIN16
                GetModuleNameFromID = "DFAIN16"
            Case ID_DFAOUT16
                GetModuleNameFromID = "DFAOUT16"

            ' Any byte without a case, for example ID_DF4RPI's neighbour ID_DFPW, returns "DF??".
            Case Else
                GetModuleNameFromID = "DF??"
        End Select
    End Function

    ''' <summary>
    ''' Finds the ID byte for a name by substring search, so extra text around the name, such as " -
    ''' 3 v2.1", still matches. Tests run in order and the first hit wins, so a longer name must
    ''' come before any shorter name it contains.
    ''' </summary>
    Public Function GetModuleIDFromName(ByVal s As String) As Byte
        ' DFIX16 returns ID_DFDIN16 and DFOX16 returns ID_DFDOUT16, which have the same byte
        ' values as ID_DFIX16 and ID_DFOX16.
        If InStr(s, "DFIX16") Then Return ID_DFDIN16
        If InStr(s, "DFOX16") Then Return ID_DFDOUT16
        If InStr(s, "DFAIN16") Then Return ID_DFAIN16
        If InStr(s, "DFAOUT16") Then Return ID_DFAOUT16

        If InStr(s, "DFDIN16") Then Return ID_DFDIN16
        If InStr(s, "DFDOUT16") Then Return ID_DFDOUT16

        ' "DF4I/V" and "DF4IL" both contain "DF4I", so they are tested first; otherwise both would
        ' come back as ID_DF4I.
        If InStr(s, sDF4IV) Then Return ID_DF4IV
        If InStr(s, sDF4IL) Then Return ID_DF4IL
        If InStr(s, sDF4I) Then Return ID_DF4I
        If InStr(s, sDF16I) Then Return ID_DF16I
        If InStr(s, sARCS) Then Return ID_ARCS
        If InStr(s, sDFIR) Then Return ID_DFIR
        If InStr(s, sDFWRX) Then Return ID_DFWRX

        ' The suffixed DF8IT names are tested before plain "DF8IT", which is a substring of both.
        If InStr(s, "DF8IT/CT") Then Return ID_DF8ITD
        If InStr(s, "DF8IT/T") Then Return ID_DF8ITA
        If InStr(s, sDF8IT) Then Return ID_DF8IT

        If InStr(s, sDF8IL) Then Return ID_DF8IL
        If InStr(s, sDF8I) Then Return ID_DF8I
        If InStr(s, sDFBR88) Then Return ID_DFBR88
        If InStr(s, sDFTA) Then Return ID_DFTA
        ' "DFIGLASS/T" and "DFIGLASS/CT" are tested before plain "DFIGLASS", which both contain.
        If InStr(s, sDFTGLASS) Then Return ID_DFTGLASS
        If InStr(s, sDFTE) Then Return ID_DFTE
        If InStr(s, sDFAI) Then Return ID_DFAI
        If InStr(s, sDFAM2) Then Return ID_DFAM2
        If InStr(s, sDFLUX) Then Return ID_DFLUX
        If InStr(s, sDFLS) Then Return ID_DFLSD
        If InStr(s, sDFIGLASSCT) Then Return ID_DFIGLASSCTD
        If InStr(s, sDFIGLASS) Then Return ID_DFIGLASS
        If InStr(s, "DFCAP6") Then Return ID_DFCAP6

        If InStr(s, sDFTPI) Then Return ID_DFTPI
        If InStr(s, sDFTP) Then Return ID_DFTP
        If InStr(s, sDFTR) Then Return ID_DFTR
        ' The DF8RIT variants with suffixes, then the DF4RI ones, are tested before their bare
        ' names, which are substrings of them.
        If InStr(s, sDF8RITCT) Then Return ID_DF8RITD
        If InStr(s, sDF8RITT) Then Return ID_DF8RITA
        If InStr(s, sDF8RITS) Then Return ID_DF8RITS
        If InStr(s, sDF8RIT) Then Return ID_DF8RIT
        If InStr(s, sDF4RIS) Then Return ID_DF4RIS
        If InStr(s, sDF4RI) Then Return ID_DF4RI
        If InStr(s, sDF2R) Then Return ID_DF2R
        ' "DF4RPR/I" and "DF4RP/I" both contain "DF4RP", so they are tested before it, and "DF4RP"
        ' is tested before "DF4R" for the same reason.
        If InStr(s, sDF4RPRI) Then Return ID_DF4RPI
        If InStr(s, sDF4RPI) Then Return ID_DF4RPI
        If InStr(s, sDF4RP) Then Return ID_DF4RP
        If InStr(s, sDF4R) Then Return ID_DF4R
        If InStr(s, sDFDMX) Then Return ID_DFDMX
        ' The literal "DFDALI64I" and then "DFDALI64" are tested before "DFDALI". A name like
        ' "DFDALI64/N" matches "DFDALI64" and returns ID_DFDALI64.
        If InStr(s, "DFDALI64I") Then Return ID_DFDALI64I
        If InStr(s, sDFDALI64) Then Return ID_DFDALI64
        If InStr(s, sDFDALI) Then Return ID_DFDALI
        If InStr(s, sDFDM) Then Return ID_DFDM
        If InStr(s, sDFDT) Then Return ID_DFDT
        ' The "DFDI" family runs from longest to shortest ("DFDI2B", "DFDI2", "DFDIM", "DFDI") so
        ' that each name is caught by its own test.
        If InStr(s, sDFDI2B) Then Return ID_DFDI2B
        If InStr(s, sDFDI2) Then Return ID_DFDI2
        If InStr(s, sDFDIM) Then Return ID_DFDIM
        If InStr(s, sDFDI) Then Return ID_DFDI
        If InStr(s, sDFDV) Then Return ID_DFDV
        If InStr(s, sDF4DV) Then Return ID_DF4DV
        If InStr(s, sDFGSM3) Then Return ID_DFGSM3
        If InStr(s, sDFGSM) Then Return ID_DFGSM

        If InStr(s, sDFCK3) Then Return ID_DFCK3
        If InStr(s, "DFCC2+O") Then Return ID_DFCC2O
        If InStr(s, sDFCC2) Then Return ID_DFCC2I
        If InStr(s, sDFCK) Then Return ID_DFCK
        If InStr(s, sDFCC) Then Return ID_DFCC
        If InStr(s, sDFART) Then Return ID_DFART
        If InStr(s, sDFCL) Then Return ID_DFCL
        If InStr(s, sDFCP) Then Return ID_DFCP

        ' Names shared by two variant IDs resolve to one fixed variant: DFCT to ID_DFCTD, DFTZ to
        ' ID_DFTZD, DFLS (above) to ID_DFLSD, DFMB-C to ID_DFMBCD.
        If InStr(s, sDFCT) Then Return ID_DFCTD
        If InStr(s, sDFTZ) Then Return ID_DFTZD
        If InStr(s, sDFRHT) Then Return ID_DFRHT
        If InStr(s, sDFMETEO) Then Return ID_DFMETEO
        If InStr(s, sDFANAI) Then Return ID_DFANAI
        If InStr(s, sDFANAO) Then Return ID_DFANAO
        If InStr(s, sDFANAM) Then Return ID_DFANAM
        ' The bare "DFANA" test comes after the /I, /O and -M forms it is contained in, and
        ' resolves to ID_DFANAI.
        If InStr(s, sDFANA) Then Return ID_DFANAI
        ' If nothing matches, the function ends without a Return and yields the default Byte, 0,
        ' which equals ID_NONE.
        If InStr(s, sDFMBC) Then Return ID_DFMBCD

    End Function

    ''' <summary>
    ''' Right throws on a negative length, so negative values are clamped to 0. For example,
    ''' RightStr("abc", -2) returns "" instead of failing, which ReplaceTabs and Val_ rely on.
    ''' </summary>
    Public Function RightStr(ByVal s As String, ByVal l As Integer) As String
        If l < 0 Then l = 0
        RightStr = Right(s, l)
    End Function

    ''' <summary>
    ''' Same clamp as RightStr for Left; LeftStr("abc", -1) returns "".
    ''' </summary>
    Public Function LeftStr(ByVal s As String, ByVal l As Integer) As String
        If l < 0 Then l = 0
        LeftStr = Left(s, l)
    End Function

    ''' <summary>
    ''' Mid needs Start of at least 1, so Start 0 or past the end returns "" without calling it.
    ''' Length -1 means "to the end": MidStr("abcdef", 3) gives "cdef", because Mid stops at the end
    ''' of the string.
    ''' </summary>
    Public Function MidStr(ByVal str As String, ByVal Start As Integer, Optional ByVal Length As Integer = -1) As String
        If Length = -1 Then Length = Len(str)
        If Start = 0 Then Return ""
        If Start > Len(str) Then Return ""
        If Length = 0 Then Return ""
        Return Mid(str, Start, Length)
    End Function

    ''' <summary>
    ''' Trims trailing characters until the last one is a digit, then parses with Val. For example,
    ''' "12.5V" becomes "12.5" and returns 12.5, and "3." becomes "3". Text with no digit shrinks to
    ''' "" and returns 0.
    ''' </summary>
    Public Function Val_(ByVal s As String) As Double
        While Len(s) > 0
            If RightStr(s, 1) Like "[0-9]" Then Exit While
            s = LeftStr(s, Len(s) - 1)
        End While
        Return Val(s)

    End Function
#End Region

#Region "Macros from PCScript"
    ''' <summary>
    ''' Explicit values 1 to 7, stored as Byte, so no member equals 0.
    ''' </summary>
    Public Enum DFCKPoint As Byte : DFCK_HH = 1 : DFCK_MM = 2 : DFCK_SS = 3 : DFCK_DW = 4 : DFCK_DD = 5 : DFCK_MN = 6 : DFCK_YY = 7 : End Enum
    ''' <summary>
    ''' With no initialisers the members count up from 0 in declaration order: DFCC_LOADS is 0 and
    ''' DFCC_MQ is 6, so inserting a member shifts every later value.
    ''' </summary>
    Public Enum DFCCPoint As Byte : DFCC_LOADS : DFCC_P : DFCC_Q : DFCC_A : DFCC_COSFI : DFCC_MP : DFCC_MQ : End Enum
#End Region

End Module
