' Shared constants and small helpers: byte IDs for each module kind, I/O-type and command codes,
' and byte offsets into module memory images, followed by independent routines for timing,
' keystroke filtering, decimal-separator handling, form display, file comparison, map-header
' checking, picture loading and path rewriting. The routines keep no state of their own. Each key
' filter takes a character code, plus the current text or caret position where it needs them, and
' returns True when the key should be accepted, so one call judges one keystroke against the text
' as it stands before it.
Option Explicit On
Imports System.IO

Module modCommon

#Region " Constant "

 Public Const EESIZE72 = 64
 Public Const EESIZE76 = 256

 '=================================================
 ' definizione nome file di comando ricezione seriale
 '=================================================
 Public Const IS_INP = 0
 Public Const IS_OUT = 1
 Public Const IS_VIRT = 2
 Public Const IS_DFCK = 3
 Public Const IS_DFCC = 4
 Public Const IS_DFCPV = 5
 Public Const IS_DFCPR = 6
 Public Const IS_DFCPW = 7

 '=================================================
 ' Address and command definition
 '=================================================

 Public Const ID_NONE As Byte = &H0
 ''' <summary>
 ''' ID_NULL repeats ID_NONE and ID_TEST repeats ID_COMMAND; each pair compares equal, so a Select
 ''' Case cannot tell its two names apart.
 ''' </summary>
 Public Const ID_NULL As Byte = &H0
 Public Const ID_COMMAND As Byte = &H1
 Public Const ID_TEST As Byte = &H1
 Public Const ID_DFDIN16 As Byte = &H10                  ' IX16/32
 Public Const ID_DFIX16 As Byte = &H10                   ' IX16/32
 Public Const ID_DFDOUT16 As Byte = &H20                 ' OX16/A
 Public Const ID_DFOX16 As Byte = &H20                   ' OX16/A
 Public Const ID_DFAIN16 As Byte = &H30                  ' AIN16
 Public Const ID_DFAOUT16 As Byte = &H40                 ' AOUT16
 Public Const ID_TEXT As Byte = &H50
 Public Const ID_MAP As Byte = &H60
 Public Const ID_DFCPV As Byte = &H70
 Public Const ID_DFCPR As Byte = &H80
 Public Const ID_SCENE As Byte = &H90
 Public Const ID_NOP As Byte = &HA0
 Public Const ID_DFCPW As Byte = &HB0
 Public Const ID_DFH As Byte = &HE0
 Public Const ID_DFAPP As Byte = &HF0

 ' Use 0001
 Public Const ID_DF4I As Byte = &H41                     ' IR2
 ''' <summary>
 ''' From here, the IDs in most blocks share their low hex digit and differ in the high one, e.g.
 ''' &amp;H41, &amp;H61, &amp;H71 all end in 1, while &amp;H22, &amp;H42, &amp;H52 end in 2; ID_DFIR
 ''' (&amp;H15) is the exception, sitting in the 0014 block with low digit 5.
 ''' </summary>
 Public Const ID_DF16I As Byte = &H61                    ' IR16
 Public Const ID_DFCK3 As Byte = &H71
 Public Const ID_ARCS As Byte = &H81                     ' QT12
 Public Const ID_DF8I As Byte = &H91                     ' DUMMY 8 input

 ' Use 0002
 Public Const ID_DFWRX As Byte = &HA1                     ' DFC02

 ' Use 0011
 Public Const ID_DF2R As Byte = &H22
 Public Const ID_DF4R As Byte = &H42
 Public Const ID_DF4RP As Byte = &H52
 Public Const ID_DF4RPI As Byte = &H82

 ' Use 0012
 Public Const ID_DFDM As Byte = &H13                     ' D8x
 Public Const ID_DFDT As Byte = &H23                     ' DT4
 Public Const ID_DFDI As Byte = &H33                     ' I8x
 Public Const ID_DFDI2 As Byte = &H43                    ' I16x
 Public Const ID_DFDI2B As Byte = &H53                   ' I16xB
 Public Const ID_DFDIM As Byte = &H63                    ' IMx
 Public Const ID_DFART As Byte = &H83                    ' ART
 Public Const ID_DFDMX As Byte = &H93
 Public Const ID_DFDALI As Byte = &HA3

 ' DV
 Public Const ID_DF4DVn As Byte = &HD3
 Public Const ID_DF4DV As Byte = &HE3
 Public Const ID_DFDV As Byte = &HF3

 ' Use 0014
 Public Const ID_DFTP As Byte = &H24                     ' TP
 Public Const ID_DFTR As Byte = &H34                     ' TR-TRD
 Public Const ID_DFTPI As Byte = &H44                    ' TPID
 Public Const ID_DFIR As Byte = &H15                     ' IRx

 ' Use 0100
 Public Const ID_DF4IV As Byte = &H45                    ' I4vx
 Public Const ID_DFGSM As Byte = &H55                    ' GSM PROTOCOL OUT
 Public Const ID_DF4IL As Byte = &H75                    ' I4xL
 Public Const ID_DF8IL As Byte = &H85                    ' I8xL
 Public Const ID_DFBR88 As Byte = &H95                   ' BRC88
 Public Const ID_DFGSM3 As Byte = &HA5                   ' NO USE GSM PROTOCOL IN
 Public Const ID_DF8IT As Byte = &HB5                    ' I8xL TOUCH
 Public Const ID_DF8ITT As Byte = &HC5                   ' I8xL TOUCH TEST
 ''' <summary>
 ''' ID_DF8ITA has the same value as ID_DF8ITT (&amp;HC5), so a comparison against either name
 ''' matches both.
 ''' </summary>
 Public Const ID_DF8ITA As Byte = &HC5                   ' I8xL TOUCH TEST

 ' Use 0101
 Public Const ID_DFTA As Byte = &H18                     ' TA
 Public Const ID_DFTE As Byte = &H28                     ' TE
 Public Const ID_DFAI As Byte = &H88
 Public Const ID_DFRHT As Byte = &HE8                    ' RHT
 Public Const ID_DFLUX As Byte = &HF8                    ' LUX

 ' Use 0102
 Public Const ID_DFLS As Byte = &H19                     ' LS
 Public Const ID_DFLSA As Byte = &H29                    ' LSA
 Public Const ID_DFCAP6 As Byte = &H39                   ' CAP6
 Public Const ID_DFCC2O As Byte = &H49                   ' CC2CO
 Public Const ID_DFTZD As Byte = &H59                    ' TZD
 Public Const ID_DFTZA As Byte = &H69                    ' TZA
 Public Const ID_DFANAI As Byte = &H79
 Public Const ID_DFANAO As Byte = &H89
 Public Const ID_DFCTA As Byte = &H99                    ' CTA
 ''' <summary>
 ''' ID_DFCTAI equals ID_DFCTA (&amp;H99), just as ID_DFCTDI below equals ID_DFCTD (&amp;H9F).
 ''' </summary>
 Public Const ID_DFCTAI As Byte = &H99                   ' CTA
 Public Const ID_DFCTAO As Byte = &HA9
 Public Const ID_DFCC2I As Byte = &HB9                    ' CC2CI
 Public Const ID_DFSPIO As Byte = &HC9
 Public Const ID_DFIGLASS As Byte = &HD9
 Public Const ID_DFSPII As Byte = &HE9

 ''' <summary>
 ''' This block uses low digit A (&amp;H0A to &amp;H5A), and the next uses low digit F (&amp;H0F to
 ''' &amp;HEF), with the high digit picking the module.
 ''' </summary>
 Public Const ID_DF8RIT As Byte = &HA                    ' DF8Rx Termostato
 Public Const ID_DF8RITS As Byte = &H1A
 Public Const ID_DF8RITT As Byte = &H2A                  ' inutilizzato
 Public Const ID_DF8RITA As Byte = &H3A
 Public Const ID_DF4RI As Byte = &H4A
 Public Const ID_DF4RIS As Byte = &H5A

 ''' <summary>
 ''' ID_DFCK shares &amp;H0F with ID_MODTYPE and ID_CLOCK below.
 ''' </summary>
 Public Const ID_DFCK As Byte = &HF                      ' ID_DFCK
 Public Const ID_DFRS As Byte = &H1F
 Public Const ID_DFTS As Byte = &H2F                     ' Termosifone
 Public Const ID_DFCL As Byte = &H3F
 Public Const ID_DFSC As Byte = &H4F
 Public Const ID_DFCC As Byte = &H5F
 Public Const ID_DFTOUCH As Byte = &H6F
 Public Const ID_DFCP As Byte = &H7F
 Public Const ID_DFPRO As Byte = &H8F
 Public Const ID_DFCTD As Byte = &H9F
 Public Const ID_DFCTDI As Byte = &H9F
 Public Const ID_DFCTDO As Byte = &HAF
 Public Const ID_DFMETEO As Byte = &HBF
 Public Const ID_DFSPY As Byte = &HCF
 Public Const ID_DFWEB As Byte = &HDF
 Public Const ID_DFUSB As Byte = &HEF

 '=================================================
 ' I/O DIRECTION
 '=================================================

 ' SOFTWARE
 Public Const ID_MODTYPE As Byte = &HF
 Public Const ID_FF As Byte = 255 'MOD computer ID

 ' TYPE
 Public Const ID_DIGINP As Byte = &H10
 ''' <summary>
 ''' With ID_DIGINP, these equal ID_DFDIN16, ID_DFDOUT16, ID_DFAIN16 and ID_DFAOUT16. ID_VIRT,
 ''' ID_REGS and ID_WORD below equal ID_DFCPV, ID_DFCPR and ID_DFCPW. A type test and a base-ID test
 ''' on the same byte therefore agree.
 ''' </summary>
 Public Const ID_DIGOUT As Byte = &H20
 Public Const ID_ANAINP As Byte = &H30
 Public Const ID_ANAOUT As Byte = &H40

 Public Const ID_VIRT As Byte = &H70
 Public Const ID_REGS As Byte = &H80

 Public Const ID_WORD As Byte = &HB0
 Public Const ID_CLOCK As Byte = &HF

#End Region

#Region " public "

 Public TextSelect As Boolean

 Public Enum IPConnectionStatus As Integer
  CONNECTION_CLOSED = 0   ' No connection is associated with URL. 
  CONNECTION_OPEN = 1     ' The connection associated with URL is open. 
  WAITING = 2      ' The request is waiting in the queue. 
  CONNECTION_SUSPENDED = 3    ' The connection associated with URL is suspended. 
  RESOLVING_HOST = 4     ' The host name is being resolved. 
  HOST_RESOLVED = 5     ' The host name is resolved. 
  CONNECTING = 6     ' The connection is being opened. 
  CONNECTED = 7     ' The connection associated with URL is open and authenticated. 
  CLOSED_BY_REMOTE = 8     ' The connection is closed by the remote host. 
  HOST_UNREACHABLE = 9     ' The remote host unreachable. 
 End Enum

 Public Enum DFCCPoint As Byte
  DFCC_LOADS = 0
  DFCC_P = 1
  DFCC_Q = 2
  DFCC_A = 3
  DFCC_COSFI = 4
  DFCC_MP = 5
  DFCC_MQ = 6
 End Enum

 Public Enum CLOCKPoint As Byte
  ''' <summary>
  ''' Only CLOCK_HH is given a value and the rest count up from it, so CLOCK_MM is 2 and CLOCK_YY is
  ''' 7; no member is 0, the default of an unset variable of this type.
  ''' </summary>
  CLOCK_HH = 1
  CLOCK_MM
  CLOCK_SS
  CLOCK_DW
  CLOCK_DD
  CLOCK_MN
  CLOCK_YY
 End Enum

 ' VPWM_TYPE_BOARD_EXTERNAL
 Public Const VPWMTBE_GENERIC As Byte = &H0

 ' VPWM_TYPE_BOARD_FG (FASTGATE u2/u3)
 Public Const VPWMTBE_SETOUT As Byte = &H10
 Public Const VPWMTBE_SETOUTLOW As Byte = &H12    ' set output low (uscita su state=0 forzata a 0)
 Public Const VPWMTBE_SETOUTHIGH As Byte = &H13   ' set output high (uscita su state=0 forzata a 1)
 Public Const VPWMTBE_TX3 As Byte = &H20
 Public Const VPWMTBE_SELFPOLLING As Byte = &H23
 Public Const VPWMTBE_SYSTEMDATE As Byte = &H2E
 Public Const VPWMTBE_SYSTEMTIME As Byte = &H2F

 ' VPWM_TYPE_BOARD_PROGRAM
 Public Const VPWMTBE_DRQIN As Byte = &H30
 Public Const VPWMTBE_DRQOUT As Byte = &H31
 Public Const VPWMTBE_DRQDFCC As Byte = &H33
 Public Const VPWMTBE_DFCKXRD As Byte = &H42
 Public Const VPWMTBE_DFCKXWR As Byte = &H45
 Public Const VPWMTBE_DFINXRD As Byte = &H46
 Public Const VPWMTBE_DFINXWR As Byte = &H47
 Public Const VPWMTBE_DFOUTXRD As Byte = &H48
 Public Const VPWMTBE_DFOUTXWR As Byte = &H49
 Public Const VPWMTBE_DFCLXRD As Byte = &H4C
 Public Const VPWMTBE_DFCLXWR As Byte = &H4D

 ''' <summary>
 ''' RAM read/write codes sit in the &amp;H50 range, the plain read/write, date and time codes in
 ''' &amp;H60, and the boot codes in &amp;H70.
 ''' </summary>
 Public Const VPWMTBE_DFINRDRAM As Byte = &H50
 Public Const VPWMTBE_DFOUTRDRAM As Byte = &H51
 Public Const VPWMTBE_DFCKRDRAM As Byte = &H52
 Public Const VPWMTBE_DFCCRDRAM As Byte = &H53
 Public Const VPWMTBE_DFCCWRRAM As Byte = &H54
 Public Const VPWMTBE_DFCKWRRAM As Byte = &H55
 Public Const VPWMTBE_DFINWRRAML As Byte = &H56
 Public Const VPWMTBE_DFOUTWRRAML As Byte = &H57
 Public Const VPWMTBE_DFINWRRAMH As Byte = &H58
 Public Const VPWMTBE_DFOUTWRRAMH As Byte = &H59
 Public Const VPWMTBE_DFINRDRAM18 As Byte = &H5A
 Public Const VPWMTBE_DFINWRRAM18 As Byte = &H5B
 Public Const VPWMTBE_DFCLRDRAM As Byte = &H5C
 Public Const VPWMTBE_DFCLWRRAM As Byte = &H5D
 Public Const VPWMTBE_DFOUTRDRAM18 As Byte = &H5E
 Public Const VPWMTBE_DFOUTWRRAM18 As Byte = &H5F

 Public Const VPWMTBE_DFINRD As Byte = &H60
 Public Const VPWMTBE_DFOUTRD As Byte = &H61
 Public Const VPWMTBE_DFCKRD As Byte = &H62
 Public Const VPWMTBE_DFSCRD As Byte = &H63
 ''' <summary>
 ''' Three pairs share a value: DFSCRD and DFCCRD (&amp;H63), DFCCWR and DFSCWR (&amp;H64), and,
 ''' below, DFSCBOOT and DFCCBOOT (&amp;H73).
 ''' </summary>
 Public Const VPWMTBE_DFCCRD As Byte = &H63
 Public Const VPWMTBE_DFCCWR As Byte = &H64
 Public Const VPWMTBE_DFSCWR As Byte = &H64
 Public Const VPWMTBE_DFCKWR As Byte = &H65
 Public Const VPWMTBE_DFINWR As Byte = &H66
 Public Const VPWMTBE_DFOUTWR As Byte = &H67
 Public Const VPWMTBE_DATERD As Byte = &H68
 Public Const VPWMTBE_DATEWR As Byte = &H69
 Public Const VPWMTBE_TIMERD As Byte = &H6A
 Public Const VPWMTBE_TIMEWR As Byte = &H6B
 Public Const VPWMTBE_DFCLRD As Byte = &H6C
 Public Const VPWMTBE_DFCLWR As Byte = &H6D
 Public Const VPWMTBE_DFINID As Byte = &H6E
 Public Const VPWMTBE_DFOUTID As Byte = &H6F
 Public Const VPWMTBE_DFINBOOT As Byte = &H70
 Public Const VPWMTBE_DFOUTBOOT As Byte = &H71
 Public Const VPWMTBE_DFCKBOOT As Byte = &H72
 Public Const VPWMTBE_DFSCBOOT As Byte = &H73
 Public Const VPWMTBE_DFCCBOOT As Byte = &H73
 Public Const VPWMTBE_DFCLBOOT As Byte = &H74


 Public Const VPWMTBE_DFINACK As Byte = &HB0
 Public Const VPWMTBE_DFOUTACK As Byte = &HB1
 Public Const VPWMTBE_DFCCACK As Byte = &HB3
 Public Const VPWMTBE_DATEACK As Byte = &HE8
 Public Const VPWMTBE_TIMEACK As Byte = &HEA
 Public Const VPWMTBE_PROGRAM As Byte = &HF0
 Public Const VPWMTBE_PROGRAMDFCC As Byte = &HF3
 Public Const VPWMTBE_RESETIN As Byte = &HFE
 Public Const VPWMTBE_RESETOUT As Byte = &HFF

 ''' <summary>
 ''' These are named after their own values, so five of them equal codes above: VPWMTBE_30 is
 ''' VPWMTBE_DRQIN, VPWMTBE_33 is VPWMTBE_DRQDFCC, VPWMTBE_50 is VPWMTBE_DFINRDRAM, VPWMTBE_53 is
 ''' VPWMTBE_DFCCRDRAM, VPWMTBE_F0 is VPWMTBE_PROGRAM, and VPWMTBE_FF is VPWMTBE_RESETOUT.
 ''' </summary>
 Public Const VPWMTBE_03 As Byte = &H3
 Public Const VPWMTBE_30 As Byte = &H30
 Public Const VPWMTBE_33 As Byte = &H33
 Public Const VPWMTBE_50 As Byte = &H50
 Public Const VPWMTBE_53 As Byte = &H53
 Public Const VPWMTBE_F0 As Byte = &HF0
 Public Const VPWMTBE_FF As Byte = &HFF

 Public Const DXPP_READ As Byte = &H98

 ' Const byte address: SIZECMDADD = 15
 Public Const ADDADD = 0
 Public Const ADDONETOUCHON = 3
 Public Const ADDDFDILOAD = 4
 ''' <summary>
 ''' SIZECMDADD is defined outside this module; with the 15 noted above, ADDID is byte 14 and ADDOK
 ''' byte 15. The per-module *ADDID and *ADDOK constants below inherit those positions.
 ''' </summary>
 Public Const ADDID = SIZECMDADD - 1
 Public Const ADDOK = SIZECMDADD

 Public Const EQUOK As Byte = &HA5

#Region " DFCK address definition"

 Public Const DFCKADDADD = 0
 Public Const DFCK1ADDVER = 3
 Public Const DFCK1ADDO1 = 8
 Public Const DFCK1ADDO4 = 14
 Public Const DFCKADDID = ADDID
 Public Const DFCKADDOUT1 = SIZECMDADD + 1
 Public Const DFCKADDS11 = 0
 ''' <summary>
 ''' 32 * 10 gives offset 320.
 ''' </summary>
 Public Const DFCKADDEQU1 = 32 * 10

#End Region

#Region "DFCK3 address definition"

 Public Const DFCK3ADDID = 1
 ''' <summary>
 ''' 7 * 2 ^ 5 is 224, so ENABLE is 224, STATE 238, MODE 239 and DESCRIPTION (8 * 2 ^ 5) 256. The ^
 ''' result is a Double and is narrowed to Integer by the As clause.
 ''' </summary>
 Public Const DFCK3ADDENABLE As Integer = 7 * 2 ^ 5
 Public Const DFCK3ADDSTATE As Integer = 7 * 2 ^ 5 + 14
 Public Const DFCK3ADDMODE As Integer = 7 * 2 ^ 5 + 15
 Public Const DFCK3ADDDESCRIPTION As Integer = 8 * 2 ^ 5

#End Region

#Region " DFCL address definition"

 Public Const DFCLADDADD = 0
 ''' <summary>
 ''' 2 ^ 6 gives 64.
 ''' </summary>
 Public Const DFCL2_VER As Integer = 2 ^ 6

 Public Const DFCL4ADDVER = 13
 Public Const DFCL4ADDADD = 28

#End Region

#Region " DFCC address definition"

 ''' <summary>
 ''' The thresholds step by 2 (3, 5, 7, 9), leaving two bytes for each, and DFCCADDINP at 11 leaves
 ''' two bytes before DFCCADDVER at 13.
 ''' </summary>
 Public Const DFCCADDAVERAGE = 0
 Public Const DFCCADDTPROCESS = 1
 Public Const DFCCADDTSETTLING = 2
 Public Const DFCCADDTHRESHOLD1 = 3
 Public Const DFCCADDTHRESHOLD2 = 5
 Public Const DFCCADDTHRESHOLD3 = 7
 Public Const DFCCADDTHRESHOLD4 = 9
 Public Const DFCCADDINP = 11
 Public Const DFCCADDVER = 13
 Public Const DFCCADDID = ADDID
 Public Const DFCCADDOK = ADDOK

 ''' <summary>
 ''' Offsets relative to DFCCADDOUT1 are: OUT1 0, TMINON1 2, TMINOFF1 3, TMAXOFF1 4, PRIO1 5, IN1 6,
 ''' DESCRIPTION1 8. Changing one step shifts every field after it.
 ''' </summary>
 Public Const DFCCADDOUT1 = SIZECMDADD + 1
 Public Const DFCCADDTMINON1 = DFCCADDOUT1 + 2
 Public Const DFCCADDTMINOFF1 = DFCCADDTMINON1 + 1
 Public Const DFCCADDTMAXOFF1 = DFCCADDTMINOFF1 + 1
 Public Const DFCCADDPRIO1 = DFCCADDTMAXOFF1 + 1
 Public Const DFCCADDIN1 = DFCCADDPRIO1 + 1
 Public Const DFCCADDDESCRIPTION1 = DFCCADDIN1 + 2
 Public Const DFCCADDADD = &HFF 'And byte

 Public Const DFCCAVERAGE_DEFAULT = 8
 Public Const DFCCTHRESHOLD_DEFAULT = 255
 Public Const DFCCTSETTLING_DEFAULT = 2
 Public Const DFCCTPROCESS_DEFAULT = 3

#End Region

#Region " DFIR address definition"

 Public Const DFIRADDNUM = 1
 Public Const DFIRADDCODE = 2

#End Region

#Region " DFDM address definition"

 Public Const DFDMADDONTOUCH = 3
 Public Const DFDMADDSETTINGS = 4
 Public Const DFDMADDMIN = 7
 Public Const DFDMADDRAMP = 11
 Public Const DFDMADDMAX = 13

#End Region

#Region " DFTA address definition"

 Public Const DFTAADDOFFSET = 7

#End Region

#Region " DFCT address definition"

 Public Const DFCTADDADD = 0
 Public Const DFCTADDSETTING = 1
 Public Const DFCTADDCALM10 = 2
 Public Const DFCTADDCORRECTION = 7
 Public Const DFCTADDTSAMPLING = 10
 Public Const DFCTADDID = ADDID
 ''' <summary>
 ''' Relative to DFCTADDSP1SUMMER, SP1, SP2, SP3 and SPM take two bytes each (0, 2, 4, 6), then
 ''' HYSTL, HYSTH, D0 to D3, SPDUTY and TREG take one byte each (8 to 15). With SIZECMDADD at 15,
 ''' SP1SUMMER is 16.
 ''' </summary>
 Public Const DFCTADDSP1SUMMER = SIZECMDADD + 1
 Public Const DFCTADDSP2SUMMER = DFCTADDSP1SUMMER + 2
 Public Const DFCTADDSP3SUMMER = DFCTADDSP2SUMMER + 2
 Public Const DFCTADDSPMSUMMER = DFCTADDSP3SUMMER + 2
 Public Const DFCTADDHYSTLSUMMER = DFCTADDSPMSUMMER + 2
 Public Const DFCTADDHYSTHSUMMER = DFCTADDHYSTLSUMMER + 1
 Public Const DFCTADDD0SUMMER = DFCTADDHYSTHSUMMER + 1
 Public Const DFCTADDD1SUMMER = DFCTADDD0SUMMER + 1
 Public Const DFCTADDD2SUMMER = DFCTADDD1SUMMER + 1
 Public Const DFCTADDD3SUMMER = DFCTADDD2SUMMER + 1
 Public Const DFCTADDSPDUTYSUMMER = DFCTADDD3SUMMER + 1
 Public Const DFCTADDTREGSUMMER = DFCTADDSPDUTYSUMMER + 1
 ''' <summary>
 ''' The winter block repeats the summer layout 16 bytes later, so SP1WINTER is 32 and SP0WINTER
 ''' follows TREGWINTER at 48 when SIZECMDADD is 15.
 ''' </summary>
 Public Const DFCTADDSP1WINTER = DFCTADDTREGSUMMER + 1
 Public Const DFCTADDSP2WINTER = DFCTADDSP1WINTER + 2
 Public Const DFCTADDSP3WINTER = DFCTADDSP2WINTER + 2
 Public Const DFCTADDSPMWINTER = DFCTADDSP3WINTER + 2
 Public Const DFCTADDHYSTLWINTER = DFCTADDSPMWINTER + 2
 Public Const DFCTADDHYSTHWINTER = DFCTADDHYSTLWINTER + 1
 Public Const DFCTADDD0WINTER = DFCTADDHYSTHWINTER + 1
 Public Const DFCTADDD1WINTER = DFCTADDD0WINTER + 1
 Public Const DFCTADDD2WINTER = DFCTADDD1WINTER + 1
 Public Const DFCTADDD3WINTER = DFCTADDD2WINTER + 1
 Public Const DFCTADDSPDUTYWINTER = DFCTADDD3WINTER + 1
 Public Const DFCTADDTREGWINTER = DFCTADDSPDUTYWINTER + 1
 Public Const DFCTADDSP0WINTER = DFCTADDTREGWINTER + 1
 Public Const DFCTADDIAUTO = 56
 ''' <summary>
 ''' Unlike the decimal 56 above, this is hex &amp;H56, i.e. 86, two below DFCTADDPROGW.
 ''' </summary>
 Public Const DFCTADDIPOT = &H56
 Public Const DFCTADDPROGW = 88
 ''' <summary>
 ''' Each program area is 84 bytes: PROGW covers 88 to 171 and PROGS covers 172 to 255, ending where
 ''' a 256-byte image ends.
 ''' </summary>
 Public Const DFCTADDPROGWEND = DFCTADDPROGW + 84 - 1
 Public Const DFCTADDPROGS = 172
 Public Const DFCTADDPROGSEND = DFCTADDPROGS + 84 - 1

#End Region

#Region " DFAI address definition"

 Public Const DFAISCALE = 1

#End Region

#Region " DFWRX address definition"

 Public Const DFWRXADDTXNUM = 1
 Public Const DFWRXADDSTM110 = 2
 Public Const DFWRXADDFIRST = &H10
 ''' <summary>
 ''' &amp;H10 + &amp;H1F gives &amp;H2F, so FIRST to LAST spans 32 addresses.
 ''' </summary>
 Public Const DFWRXADDLAST = DFWRXADDFIRST + &H1F
 Public Const DFWRXADDLASTINI = &HD2
 Public Const DFWRXADDLASTEND = &HDB

#End Region

#Region " DFMETEO address definition"

 Public Const DFMETEOADDCFG = 1
 Public Const DFMETEOADDTEMPT = 2
 Public Const DFMETEOADDLUXT = 3
 Public Const DFMETEOADDWINDT = 4
 Public Const DFMETEOADDDUMMY = 5
 Public Const DFMETEOADDTEMPH = 6
 Public Const DFMETEOADDTEMPL = 7
 Public Const DFMETEOADDLUXH = 8
 Public Const DFMETEOADDLUXL = 9
 Public Const DFMETEOADDWINDH = 10
 Public Const DFMETEOADDWINDL = 11

#End Region

#Region " DFDMX address definition"

 Public Const DFDMXADDEQU = 16
 Public Const DFDMXADDMASK = 128
 Public Const DFDMXADDFADE = 136
 Public Const DFDMXADDBUFFER = 256

#End Region

#End Region

#Region " Ritorna i Ticks"

 Public Function TickCount() As Integer
  ' Environment.TickCount turns negative once the system has run long enough to pass
  ' Integer.MaxValue milliseconds; masking with Integer.MaxValue clears the sign bit, so the
  ' result always lies between 0 and Integer.MaxValue.
  TickCount = Environment.TickCount And Integer.MaxValue
 End Function

#End Region

#Region " Attende un certo tempo "

 Public Sub WaitFor(ByVal msec As Integer)
  Dim t0 As Integer

  t0 = TickCount()
  ' The wait is a polling loop. DoEvents keeps processing window messages, so event handlers,
  ' including ones that call back into this code, can run before WaitFor returns.
  Do While TickCount() - t0 < msec
   Application.DoEvents()
  Loop
 End Sub

#End Region

#Region " HighLight"

 Public Sub HighLight(ByRef tb As TextBox)
  tb.SelectionStart = 0
  tb.SelectionLength = Len(tb.Text)
 End Sub

#End Region

#Region " Check if is a digit"

 Public Function InputDigit(ByVal key As Integer) As Boolean
  ' 48 to 57 are the characters 0 to 9 and 8 is Backspace, which every filter here accepts so the
  ' user can still delete.
  If (key >= 48 And key <= 57) Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " Check if is a hex digit"

 ''' <summary>
 ''' Accepts 0 to 9, A to F (65 to 70), a to f (97 to 102) and Backspace.
 ''' </summary>
 Public Function InputHexDigit(ByVal key As Integer) As Boolean
  If (key >= 48 And key <= 57) _
  Or (key >= 65 And key <= 70) _
  Or (key >= 97 And key <= 102) _
  Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " Check if is a signed digit"

 Public Function InputSignedDigit(ByVal key As Integer, ByRef txt As TextBox) As Boolean
  ' A minus sign (45) is accepted only when the caret is at position 0.
  If txt.SelectionStart = 0 AndAlso key = 45 Then
   Return True
  End If
  If (key >= 48 And key <= 57) _
  Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " Check if is a IVO field point "

 Public Function InputIVOFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean

  ' first char
  If SelectionStart = 0 Then
   ' At position 0 only the letters V, O or I, in either case, or Backspace are accepted. A digit
   ' or "." there is rejected, because this block returns before the later checks.
   Select Case Chr(key)
    Case "V"
     Return True
    Case "O"
     Return True
    Case "I"
     Return True
    Case "v"
     Return True
    Case "o"
     Return True
    Case "i"
     Return True
    Case Else
     If key = 8 Then
      Return True
     Else
      Return False
     End If
   End Select
  End If

  ' A "." is accepted only after the first character and only if s holds none yet. For example,
  ' with s "I1", "." is accepted; with s "I1.2", it is not.
  If Chr(key) = "." AndAlso SelectionStart <> 0 AndAlso InStr(s, ".") = 0 Then
   Return True
  End If

  If (key >= 48 And key <= 57) _
  Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " Check if is a IV field point "

 Public Function InputIVFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean

  ' first char
  If SelectionStart = 0 Then
   Select Case Chr(key)
    Case "V"
     Return True
    Case "I"
     Return True
    Case "v"
     Return True
    Case "i"
     Return True
    Case Else
     If key = 8 Then
      Return True
     Else
      Return False
     End If
   End Select
  End If

  If Chr(key) = "." AndAlso SelectionStart <> 0 AndAlso InStr(s, ".") = 0 Then
   Return True
  End If

  If (key >= 48 And key <= 57) _
  Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " Check if is a Address Point "

 Public Function InputAddressPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean

  ' first char
  If SelectionStart = 0 Then
   ' Here the first character may be a digit or "!" rather than a letter; after it the rules match
   ' the field-point filters above.
   If (key >= 48 And key <= 57) Then
    Return True
   End If
   If Chr(key) = "!" Then
    Return True
   End If
   If key = 8 Then
    Return True
   Else
    Return False
   End If
  End If

  If Chr(key) = "." AndAlso SelectionStart <> 0 AndAlso InStr(s, ".") = 0 Then
   Return True
  End If

  If (key >= 48 And key <= 57) _
  Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " Check if is a decimal "

 Public Function InputDecimal(ByVal key As Integer, ByRef txt As TextBox) As Boolean
  ' Only one separator is allowed, whichever of "." or "," comes first. Once "3," is typed, a
  ' later "." is refused as well.
  If Chr(key) = "." AndAlso (InStr(txt.Text, ".") = 0 And InStr(txt.Text, ",") = 0) Then
   Return True
  End If
  If Chr(key) = "," AndAlso (InStr(txt.Text, ".") = 0 And InStr(txt.Text, ",") = 0) Then
   Return True
  End If
  If (key >= 48 And key <= 57) _
  Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " Check if is a signed decimal "

 ''' <summary>
 ''' Combines the caret-0 minus rule of InputSignedDigit with the single-separator rule of
 ''' InputDecimal.
 ''' </summary>
 Public Function InputSignedDecimal(ByVal key As Integer, ByRef txt As TextBox) As Boolean
  If txt.SelectionStart = 0 AndAlso key = 45 Then
   Return True
  End If
  If Chr(key) = "." AndAlso (InStr(txt.Text, ".") = 0 And InStr(txt.Text, ",") = 0) Then
   Return True
  End If
  If Chr(key) = "," AndAlso (InStr(txt.Text, ".") = 0 And InStr(txt.Text, ",") = 0) Then
   Return True
  End If
  If (key >= 48 And key <= 57) _
  Or (key = 8) Then
   Return True
  Else
   Return False
  End If
 End Function

#End Region

#Region " RISOLVE IL PROBLEMA DEL CHAR 'PUNTO' CHE UCCIDE LA VAL() "

 Public Function CPoint(ByVal s As String) As Double
  Dim d As Double

  ' The two Val probes pick the direction of the swap. Val reads only a period as decimal point
  ' and stops at a comma, so "0,2" yields 0 and commas are turned into periods: "1,5" becomes
  ' "1.5" and the result is 1.5.
  If Val("0.2") = 0 Then
   s = s.Replace(".", ",")
  End If
  If Val("0,2") = 0 Then
   s = s.Replace(",", ".")
  End If

  d = Val(s)
  Return d

 End Function
 Public Function FormatPoint(ByVal d As Single, Optional ByVal style As String = "") As String
  Dim s As String

  ' Format follows the current culture, so 1.5 with style "0.00" can come out as "1,50"; the
  ' replacement then returns "1.50". InStr returns a position, and any nonzero value counts as
  ' True.
  s = Format(d, style)
  If InStr(s, ",") Then
   s = s.Replace(",", ".")
  End If
  Return s

 End Function

#End Region

#Region " ShowForm "

 Public Sub ShowForm(ByRef frm As Form, Optional ByVal LanguageFile As String = "")
  If LanguageFile <> "" Then
   ' SetLanguage is called first with the form and then with every target Nothing, both before the
   ' form is shown, so whatever text it sets is already in place on first display.
   SetLanguage(LanguageFile, frm, Nothing, Nothing, Nothing, Nothing, Nothing)
   SetLanguage(LanguageFile, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
  End If
  ' BringToFront after Show raises the form even when it was already open behind others.
  frm.Show()
  frm.BringToFront()
 End Sub

#End Region

#Region " ShowDialogForm "

 Public Function ShowDialogForm(ByRef frm As Form, Optional ByVal LanguageFile As String = "") As DialogResult
  If LanguageFile <> "" Then
   SetLanguage(LanguageFile, frm, Nothing, Nothing, Nothing, Nothing, Nothing)
   SetLanguage(LanguageFile, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
  End If

  ' ShowDialog blocks until the form closes and returns its DialogResult.
  Return frm.ShowDialog()

 End Function

#End Region

#Region " Verify if type V "

 Public Function VType(ByVal id As Byte) As Boolean

  Select Case id
   ' True only for ID_DF4IV (&H45), ID_DF8IL (&H85) and ID_DFBR88 (&H95); every other ID,
   ' including ID_DF4IL, gives False.
   Case ID_DF4IV, ID_DF8IL, ID_DFBR88
    Return True
  End Select

  Return False
 End Function

#End Region

#Region " Sostituisce i Tab "

 Public Function ReplaceTabs(ByVal t As String) As String
  Dim i As Integer
  Dim e As Integer

  ' i is the 1-based position of the first "=", or 0 if there is none. It is read once, before any
  ' tab is replaced.
  i = InStr(t, "=")
  Do
   e = InStr(t, vbTab)
   If e <> 0 Then
    ' Each tab becomes i + 1 spaces. For "ab=" & vbTab & "c", i is 3, so the tab becomes four
    ' spaces. The loop ends because the inserted spaces hold no tabs.
    t = Left(t, e - 1) _
    & Space(i + 1) _
    & Right(t, Len(t) - e)
   End If
  Loop While e <> 0

  Return t
 End Function

#End Region

#Region " Ritorna da destra "

 Public Function RightStr(ByVal s As String, ByVal l As Integer) As String
  ' Right and Left throw on a negative length, so the length is clamped to 0; a length past the
  ' end returns the whole string.
  If l < 0 Then l = 0
  Return Right(s, l)
 End Function

#End Region

#Region " Ritorna da sinistra "

 Public Function LeftStr(ByVal s As String, ByVal l As Integer) As String
  If l < 0 Then l = 0
  Return Left(s, l)
 End Function

#End Region

#Region " confronta 2 file "

 Public Function FileCompare(ByVal file1 As String, ByVal file2 As String) As Boolean
  Dim b1, b2 As Integer

  ' Identical path strings count as equal without opening anything, even if the file does not
  ' exist.
  If file1 = file2 Then Return True

  If File.Exists(file1) = False Then Return False
  If File.Exists(file2) = False Then Return False

  Dim fs1 As FileStream = Nothing
  Dim fs2 As FileStream = Nothing
  Try
   ' Opening a file that is locked or unreadable throws; the Catch below swallows the error, and
   ' the function reaches the final Return False.
   fs1 = New FileStream(file1, FileMode.Open, FileAccess.Read)
   fs2 = New FileStream(file2, FileMode.Open, FileAccess.Read)

   ' Check the file sizes.  If they are not the same, the files 
   ' are not the same.
   If fs1.Length <> fs2.Length Then
    ' Close the file
    fs1.Close()
    ' Files of different length are reported as different without reading any bytes.
    fs2.Close()

    ' Return false to indicate files are different
    Return False
   End If

   ' Read and compare a byte from each file until either a
   ' non-matching set of bytes is found or until the end of
   ' file1 is reached.
   Do
    ' Read one byte from each file.
    b1 = fs1.ReadByte()
    ' ReadByte returns -1 at end of file. Since both lengths are equal, the loop ends either at
    ' the first differing byte or with both at -1, and the final test is zero only in the second
    ' case.
    b2 = fs2.ReadByte()
   Loop While b1 = b2 And b1 <> -1

   ' Close the files.
   fs1.Close()
   fs2.Close()

   ' Return the success of the comparison.
   Return (b1 - b2) = 0

  Catch
   ' Do nothing
  Finally
   ' Close runs again here even after the explicit closes above; calling it on a stream that is
   ' already closed has no effect.
   If fs1 IsNot Nothing Then fs1.Close()
   If fs2 IsNot Nothing Then fs2.Close()
  End Try

  Return False
 End Function

#End Region

#Region " Controllo file MAP "

 Public Function CheckMAP(ByVal Info As t_INFO, Optional ByVal CheckExt As Boolean = True) As Boolean

  ' Outside testing mode CheckExt is forced to True, so a caller's False takes effect only while
  ' Testing is set.
  If Testing = False Then CheckExt = True

  ' SoftwareID is compared with the character codes of "B", "M" and "D"; any other ID falls
  ' through and returns True without a message.
  Select Case Info.SoftwareID
   Case Asc("B")
    ' A version below 8 only shows an error; the function still returns True.
    If Info.Version < 8 Then
     MsgBox(LMsg(25), MsgBoxStyle.Critical, "BDGraph")
    End If
   Case Asc("M")
    If 1 <= Info.Version Then
     If CheckExt = True Then
      ' The Yes/No prompt shows the version as Version.MajorRelease.MinorRelease between two
      ' localized texts. Answering No is the only path that returns False.
      If MsgBox(LMsg(42) + "MCPGraph " + CStr(Info.Version) + "." + CStr(Info.MajorRelease) + "." + CStr(Info.MinorRelease) + LMsg(43), MsgBoxStyle.YesNo, "BDGraph") = MsgBoxResult.No Then
       Return (False)
      End If
     End If
    Else
     MsgBox(LMsg(25), MsgBoxStyle.Critical, "BDGraph")
    End If

   Case Asc("D")
    If 1 <= Info.Version Then
     If CheckExt = True Then
      If MsgBox(LMsg(42) + "DCPGraph" + CStr(Info.Version) + "." + CStr(Info.MajorRelease) + "." + CStr(Info.MinorRelease) + LMsg(43), MsgBoxStyle.YesNo, "BDGraph") = MsgBoxResult.No Then
       Return (False)
      End If
     End If
    Else
     MsgBox(LMsg(25), MsgBoxStyle.Critical, "BDGraph")
    End If
  End Select

  ' Reached on every path except a No answer, including after an error box for a version below 1.
  Return (True)
 End Function

#End Region

#Region " Immagine da file "

 ''' <summary>
 ''' The picture file read whole into memory, for New Bitmap(): the file is not held open (it can be
 ''' copied or deleted at once), and a path with backslashes is read through the file system, which
 ''' maps it under Mono, where the image loader itself does not.
 ''' </summary>
 Public Function PictureFile(ByVal path As String) As Stream
  ' File.ReadAllBytes throws if the path is missing or unreadable, and nothing here catches it.
  ' The caller receives a new MemoryStream each time.
  Return New MemoryStream(File.ReadAllBytes(path))
 End Function

#End Region

#Region " Cambia dir "

 Public Function ChangeDir(ByVal dir As String, ByVal s1 As String, ByVal s2 As String) As String
  Dim p As Integer
  Dim s As String

  s = dir
  ' InStrRev finds the last occurrence of s1, so only that one is replaced. A result of 0 (not
  ' found) leaves dir unchanged.
  p = InStrRev(dir, s1)
  If p Then
   If RightStr(s1, 1) = "\" AndAlso (p + Len(s1) - 1 <= Len(dir)) AndAlso Mid(dir, p + Len(s1) - 1, 1) <> "\" Then
    Return s
   End If
   ' Joins the text before the match, s2, and the text after it. For dir "C:\a\bin\x", s1 "\bin\"
   ' and s2 "\obj\": p is 5, the left part is "C:\a", the right part is "x", and the result is
   ' "C:\a\obj\x".
   s = LeftStr(dir, p - 1) + s2 + RightStr(dir, Len(dir) - p - Len(s1) + 1)

  End If

  Return s

 End Function

#End Region


End Module
