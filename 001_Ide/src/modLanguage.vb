' Loads translated interface text from per-form language files, and exports empty templates in the
' same format. SetLanguage picks the file from the Language code and falls back to the English
' file. ParseLanguageFile then reads the section named after the form, or the [LMsg] message
' section when no form is given. Each Name.Property="value" entry goes to the first matching item,
' searching the form's controls first, then its menu, toolbar, context menu and status strip.
' ParseForm and ParseControl write the same key format with empty values, and ShowHelp opens the
' compiled help file for the current language.
Option Strict Off
Option Explicit On 

Imports System.Windows.Forms
Imports System.IO
Imports System.Text

Module modLanguage

    ''' <summary>
    ''' Language codes held in Language; SetLanguage and ShowHelp map them, in this order, to the
    ''' suffixes IT, UK, RC, FR, DE and ES.
    ''' </summary>
    Public Const L_ITALIAN As Byte = 0
    Public Const L_ENGLISH As Byte = 1
    Public Const L_CHINESE As Byte = 2
    Public Const L_FRENCH As Byte = 3
    Public Const L_GERMAN As Byte = 4
    Public Const L_SPANISH As Byte = 5

    ''' <summary>
    ''' Property names accepted after the object name in a key; Object_Property_Load compares them
    ''' with the last dot-separated segment of the key.
    ''' </summary>
    Public Const TEXT_OBJECT As String = "Text"
    Public Const HEADERTEXT_OBJECT As String = "HeaderText"
    Public Const TOOLTIPTEXT_OBJECT As String = "ToolTipText"


    ''' <summary>
    ''' Current language code, one of the L_ constants. It is read on each call, so forms already
    ''' translated keep their text until SetLanguage runs again for them.
    ''' </summary>
    Public Language As Byte

    ''' <summary>
    ''' Message table filled from the [LMsg] section. Loading that section resets it to one element
    ''' and grows it to each entry's number, so the initial size of 179 holds only until then.
    ''' </summary>
    Public LMsg(178) As String
    ''' <summary>
    ''' Error and warning text from [LMsg] entries whose key contains _ERR or _WRN, indexed by the
    ''' key's leading number; both stay unallocated until that section is loaded.
    ''' </summary>
    Public Errors() As String
    Public Warnings() As String
    '--------------------------------------------------------------------------------------------------------
    ' Procedura:    SetLanguage
    ' Data:         Creazione: 30/01/2012
    '
    ' Descrizione:  Carica le descrizioni delle interfaccie dal file di lingua del form.
    '               La convenzione del nome del file è "NOMEFORM-LINGUE.txt". Per verificare se esiste 
    '               un file di lingua per uno specifico form, cerchiamo nella cartella "Language", nella 
    '               cartella di installazione, il file "NOMEFORM-LINGUE.txt". Per esempio la lingua italiana
    '               per il form frmLogon avrà come nome:
    '                   frmLogon-IT.txt
    '
    ' Parametri:    file = Nome del file di lingua del form
    '               f = Form da aggiornare
    '               m = Menu del form da aggiornare
    '               t = Toolbar del form da aggiornare
    '--------------------------------------------------------------------------------------------------------
    Public Sub SetLanguage(ByVal file As String, ByRef f As Form, _
                           Optional ByRef m As MenuStrip = Nothing, _
                           Optional ByRef t As ToolStrip = Nothing, _
                           Optional ByRef c As ContextMenuStrip = Nothing, _
                           Optional ByRef ss As StatusStrip = Nothing, _
                           Optional ByRef tt As ToolTip = Nothing)

        Dim FileName As String
        Dim FIFile As FileInfo

        ' The path starts from the install folder, so file frmLogon with Language set to L_GERMAN
        ' resolves to Language\frmLogon-DE.txt there.
        FileName = My.Application.Info.DirectoryPath & "\Language\" & file
        ' A Language value outside the six constants adds no suffix, so the bare name is checked
        ' and the English file is used unless that bare file exists.
        Select Case Language
            Case L_ITALIAN
                FileName &= "-IT.txt"
            Case L_ENGLISH
                FileName &= "-UK.txt"
            Case L_CHINESE
                FileName &= "-RC.txt"
            Case L_FRENCH
                FileName &= "-FR.txt"
            Case L_GERMAN
                FileName &= "-DE.txt"
            Case L_SPANISH
                FileName &= "-ES.txt"
        End Select

        FIFile = New FileInfo(FileName)
        ' A language without its own file falls back to the -UK file; if that is missing too,
        ' ParseLanguageFile returns at once and the form keeps its designer text.
        If Not FIFile.Exists Then
            FileName = My.Application.Info.DirectoryPath & "\Language\" & file & "-UK.txt"
        End If

        Call ParseLanguageFile(FileName, f, m, t, c, ss, tt)

    End Sub


    '--------------------------------------------------------------------------------------------------------
    ' Procedura:    ControlSearch
    ' Data:         Creazione: 21/02/2008
    '
    ' Descrizione:  Ricerca all'interno dell'oggetto o del controllo padre tutti i controlli contenuti
    '               al proprio interno.
    '
    ' Parametri:    o = Oggetto o controllo padre
    '               CtrlName = Nome del controllo o della variabile
    '               CtrlText = Nome dell'attributo da modificare o valore da caricare
    '--------------------------------------------------------------------------------------------------------
    Public Function ControlSearch(ByRef o As Control, ByVal CtrlName As String, ByVal CtrlText As String, ByRef tt As ToolTip) As Boolean
        Dim ctrl As Windows.Forms.Control

        ' Depth-first: each control is tried before its children, and the search stops at the
        ' first control that accepts the key, so when two controls share a name only the first one
        ' found is updated.
        For Each ctrl In o.Controls
            If Object_Property_Load(ctrl, Nothing, CtrlName, CtrlText, tt) Then
                ControlSearch = True
                Exit Function
            End If
            ' Any non-zero child count counts as true here; leaf controls are not recursed into.
            If ctrl.Controls.Count Then
                If ControlSearch(ctrl, CtrlName, CtrlText, tt) Then
                    ControlSearch = True
                    Exit Function
                End If
            End If
        Next
        ' False tells ParseLanguageFile to go on searching the menu, toolbar, context menu and
        ' status strip.
        ControlSearch = False

    End Function

    '--------------------------------------------------------------------------------------------------------
    ' Procedura:    Object_Property_Load
    ' Data:         Creazione: 30/01/2012
    '
    ' Descrizione:  Modifica l'oggetto controllo.
    '
    ' Parametri:    Object_Control = Controllo da modificare
    '--------------------------------------------------------------------------------------------------------
    Public Function Object_Property_Load(ByRef Object_Control As Control, ByRef Menu_Control As ToolStripItem, ByVal CtrlName As String, ByVal CtrlText As String, ByRef tt As ToolTip) As Boolean
        Dim Object_Name As String = ""
        Dim Prop_Name As String = ""
        Dim ColPos As Integer
        Dim Index As Integer

        ' Keys have the form Object.Property or Object.Collection(n).Property; the text before the
        ' first dot is the object name, compared case-insensitively with the control or item Name.
        ColPos = InStr(CtrlName, ".")
        If ColPos Then
            Object_Name = Left(CtrlName, ColPos - 1)

            ' cerchiamo il carattere punto "."
            Prop_Name = Right(CtrlName, Len(CtrlName) - ColPos)

            ' With a second dot, everything up to it is dropped: grid.Column(3).HeaderText gives
            ' Object_Name grid and Prop_Name HeaderText. Only one middle segment is removed, so a
            ' key with three dots leaves a Prop_Name that matches no case.
            If InStr(Prop_Name, ".") Then
                Prop_Name = Right(Prop_Name, Len(Prop_Name) - InStr(Prop_Name, ".")) ' Rimuovo l'indice delle collection
            End If

            ' Callers pass either a control or a menu item, with the other as Nothing. The menu
            ' branch runs only when Object_Control is Nothing, so a control whose name does not
            ' match returns False without looking at Menu_Control.
            If Object_Control IsNot Nothing Then
                If StrComp(Object_Control.Name, Object_Name, CompareMethod.Text) = 0 Then
                    Select Case Prop_Name
                        Case TEXT_OBJECT
                            Object_Control.Text = CtrlText
                            Return True
                        Case HEADERTEXT_OBJECT
                            ' The index is read from the two characters after the first '(':
                            ' Column(3) gives Val("3)") = 3 and Column(12) gives 12, so at most
                            ' two digits are read. It is 1-based in the file and is turned into a
                            ' 0-based index below.
                            Index = CInt(Val(Mid$(CtrlName, InStr(CtrlName, "(") + 1, 2)))

                            ' The cast assumes the matched control is a DataGridView; a HeaderText
                            ' key naming neither Column( nor Row( leaves the Select and returns
                            ' False.
                            If InStr(CtrlName, ".Column(") Then
                                CType(Object_Control, DataGridView).Columns(Index - 1).HeaderText = CtrlText
                                Return True
                            ElseIf InStr(CtrlName, ".Row(") Then
                                ' Setting the header of a row that does not exist yet throws. The
                                ' handler adds a single row and retries, so the retry works only
                                ' when the index is exactly one past the existing rows.
                                Try
                                    CType(Object_Control, DataGridView).Rows(Index - 1).HeaderCell.Value = CtrlText
                                Catch
                                    CType(Object_Control, DataGridView).Rows.Add()
                                    CType(Object_Control, DataGridView).Rows(Index - 1).HeaderCell.Value = CtrlText
                                End Try
                                Return True
                            End If
                        Case TOOLTIPTEXT_OBJECT
                            ' tt must be supplied whenever the file sets ToolTipText on a control,
                            ' because SetToolTip is called on it directly.
                            tt.SetToolTip(Object_Control, CtrlText)
                            Return True
                    End Select
                End If
            Else
                ' Menu items store ToolTipText on the item itself, so no ToolTip component is
                ' involved; HeaderText is not handled for them.
                If Menu_Control IsNot Nothing Then
                    If StrComp(Menu_Control.Name, Object_Name, CompareMethod.Text) = 0 Then
                        Select Case Prop_Name
                            Case TEXT_OBJECT
                                Menu_Control.Text = CtrlText
                                Return True
                            Case TOOLTIPTEXT_OBJECT
                                Menu_Control.ToolTipText = CtrlText
                                Return True
                        End Select
                    End If
                End If
            End If
        End If

        ' Reached for keys without a dot, for names that do not match, and for property names not
        ' handled above.
        Return False
    End Function

    '--------------------------------------------------------------------------------------------------------
    ' Procedura:    ParseLanguageFile
    ' Data:         Creazione: 30/01/2012
    '
    ' Descrizione:  Cerca nel file la parte relativa al form specificato.
    '
    ' Parametri:    FileName = Nome del file lingua
    '               f = Form da parsare
    '               m = Menu strip del form
    '               t = Toolbar del form
    '   
    '--------------------------------------------------------------------------------------------------------
    Public Sub ParseLanguageFile(ByVal FileName As String, _
                                 ByRef f As Form, _
                                 Optional ByRef m As MenuStrip = Nothing, _
                                 Optional ByRef t As ToolStrip = Nothing, _
                                 Optional ByRef c As ContextMenuStrip = Nothing, _
                                 Optional ByRef ss As StatusStrip = Nothing, _
                                 Optional ByRef tt As ToolTip = Nothing)
        Dim Field As String = ""
        Dim Value As String
        Dim Stringa As String
        Dim Pos As Integer

        Dim c1 As Integer
        Dim Riga As String

        Dim ToolStripMenuItems As ToolStripMenuItem
        Dim mnuIndex As Integer


        ' A missing file is not an error: the form keeps the text it already has.
        If Not File.Exists(FileName) Then Exit Sub

        ' The file is decoded with Encoding.Default, so a file saved in a different encoding shows
        ' wrong characters for non-ASCII text.
        Using objReader As New StreamReader(FileName, Encoding.Default)

        ' With no form, the shared message section is loaded instead. The three message arrays are
        ' cut to one element first, so entries from a previously loaded language do not survive.
        If f Is Nothing Then
            Stringa = "[LMsg]"
            ReDim LMsg(0)
            ReDim Errors(0)
            ReDim Warnings(0)
        Else
            ' The header must equal the form's Name in brackets, e.g. [frmLogon].
            Stringa = "[" & f.Name & "]"
        End If
        '---------------------
        ' Cerca la sezione 
        '---------------------
        Do
            ' Lines before the header are skipped; at end of file ReadLine returns Nothing, which
            ' ends both loops.
            Riga = objReader.ReadLine()

            If Riga = Stringa Then
                Do
                    Riga = objReader.ReadLine()
                    ' A line starting with '[' is the next section. Setting Riga to Nothing then
                    ' ends both loops, so only the first matching section is applied. At end of
                    ' file Left of Nothing gives an empty string, so that line is treated as
                    ' having no entry and the loop ends too.
                    If Left(Riga, 1) <> "[" Then

                        ' For btnOk.Text="Conferma" Pos is 11, Field becomes btnOk.Text and Value
                        ' becomes Conferma with the closing quote, which is cut off below. Lines
                        ' without =" are ignored.
                        Pos = InStr(Riga, "=""")
                        If Pos Then
                            Field = Left(Riga, Pos - 1)
                            Value = Right(Riga, Len(Riga) - Pos - 1)
                            ' Value ends at the next double quote, so translated text cannot
                            ' contain one; a line without a closing quote is ignored.
                            Pos = InStr(Value, """")
                            If Pos Then
                                Value = Left(Value, Pos - 1)
                                If StrComp(Stringa, "[LMsg]", CompareMethod.Text) = 0 Then
                                    If InStr(Field, "_ERR") Then
                                        ' Val reads the key's leading number, so 12_ERR is stored
                                        ' in Errors(12). ReDim Preserve sets the upper bound to
                                        ' that number, so within each group entries must come in
                                        ' ascending order; a smaller number later cuts off the
                                        ' higher entries already stored.
                                        ReDim Preserve Errors(CInt(Val(Field)))
                                        Errors(CInt(Val(Field))) = Value
                                    ElseIf InStr(Field, "_WRN") Then
                                        ReDim Preserve Warnings(CInt(Val(Field)))
                                        Warnings(CInt(Val(Field))) = Value
                                    Else
                                        ReDim Preserve LMsg(CInt(Val(Field)))
                                        LMsg(CInt(Val(Field))) = Value
                                    End If
                                Else
                                    ' The reserved key caption, in any letter case, sets the
                                    ' form's title bar text.
                                    If StrComp(Field, "caption", CompareMethod.Text) = 0 Then
                                        f.Text = Value
                                    Else
                                        ' Ricerco fra i controlli quello corrispondente
                                        If ControlSearch(f, Field, Value, tt) Then
                                            ' Continue Do goes straight to the next line once a
                                            ' control took the entry, so the strips are searched
                                            ' only for keys that no control matched.
                                            Continue Do
                                        End If
                                        '----------------------------------------
                                        ' Ricerco dentro il menu
                                        '----------------------------------------
                                        If Not m Is Nothing Then
                                            ' Menus are searched three levels deep: top-level
                                            ' items, their drop-down menu items, and those items'
                                            ' drop-down children. The assignment below assumes
                                            ' every top-level item is a ToolStripMenuItem.
                                            For c1 = 0 To m.Items.Count - 1
                                                ToolStripMenuItems = m.Items.Item(c1)

                                                If Object_Property_Load(Nothing, ToolStripMenuItems, Field, Value, tt) Then
                                                    ' GoTo Loop3 leaves all the nested loops at once and
                                                    ' continues with the next line, like the Continue Do
                                                    ' above.
                                                    GoTo Loop3
                                                End If

                                                For Each o In ToolStripMenuItems.DropDown.Items
                                                    If TypeOf o Is ToolStripMenuItem Then
                                                        ' Load Menu
                                                        If Object_Property_Load(Nothing, CType(o, ToolStripItem), Field, Value, tt) Then
                                                            GoTo Loop3
                                                        End If

                                                        For Each d In CType(o, ToolStripMenuItem).DropDownItems
                                                            If TypeOf d Is ToolStripDropDownItem Then
                                                                If Object_Property_Load(Nothing, CType(d, ToolStripItem), Field, Value, tt) Then
                                                                    GoTo Loop3
                                                                End If
                                                            End If
                                                        Next
                                                    End If

                                                Next
                                            Next
                                        End If

                                        ' Cerco nella toolbar
                                        If Not t Is Nothing Then
                                            ' Toolbar items are checked at top level only,
                                            ' whatever their item type.
                                            For Each i In t.Items
                                                If Object_Property_Load(Nothing, CType(i, ToolStripItem), Field, Value, tt) Then
                                                    GoTo Loop3
                                                End If
                                            Next
                                        End If

                                        ' Cerco nella context-menu
                                        If Not c Is Nothing Then
                                            For Each i In c.Items

                                                If Object_Property_Load(Nothing, CType(i, ToolStripItem), Field, Value, tt) Then
                                                    GoTo Loop3
                                                End If

                                                ' For each top-level item, this loop searches the
                                                ' drop-down menu items of every top-level menu item,
                                                ' one level down; deeper sub-items are not reached.
                                                For mnuIndex = 0 To c.Items.Count - 1
                                                    If TypeOf c.Items(mnuIndex) Is ToolStripMenuItem Then
                                                        ToolStripMenuItems = CType(c.Items(mnuIndex), ToolStripMenuItem)

                                                        For Each amnu In ToolStripMenuItems.DropDown.Items
                                                            If TypeOf amnu Is ToolStripMenuItem Then
                                                                ' Load Menu
                                                                If Object_Property_Load(Nothing, CType(amnu, ToolStripItem), Field, Value, tt) Then
                                                                    GoTo Loop3
                                                                End If
                                                            End If
                                                        Next
                                                    End If

                                                Next
                                            Next
                                        End If

                                        ' Cerco nella status-bar
                                        If Not ss Is Nothing Then
                                            ' The status strip is searched last, also at top level
                                            ' only; an entry that matches nowhere is silently
                                            ' dropped.
                                            For Each i In ss.Items
                                                If Object_Property_Load(Nothing, CType(i, ToolStripItem), Field, Value, tt) Then
                                                    GoTo Loop3
                                                End If
                                            Next
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    Else
                        Riga = Nothing
                    End If
' Target of every GoTo above; the loop ends at end of file or at the next section header.
Loop3:
                Loop Until Riga Is Nothing
            End If
        Loop Until Riga Is Nothing
        End Using

    End Sub

    Public Sub ShowHelp(Topic As String)

        Dim dirs() As String
        Dim strTemp As String
        Dim FIFile As FileInfo
        Dim c1 As Integer
        Dim FileName As String

        strTemp = My.Application.Info.DirectoryPath & "\BDGraph"
        FileName = ""
        dirs = Directory.GetFiles(My.Application.Info.DirectoryPath)
        ' Only paths in the install folder that contain BDGraph_ are candidates; the first one
        ' that also contains the language's help name, such as HDE.chm for German, is used.
        strTemp = "BDGraph_"
        Select Case Language
            Case L_ITALIAN
                FileName = "HIT.chm"
            Case L_ENGLISH
                FileName = "HUK.chm"
            Case L_CHINESE
                FileName = "HRC.chm"
            Case L_FRENCH
                FileName = "HFR.chm"
            Case L_GERMAN
                FileName = "HDE.chm"
            Case L_SPANISH
                FileName = "HES.chm"
        End Select

        For c1 = 0 To dirs.Length - 1
            If InStr(dirs(c1), strTemp) <> 0 Then
                If InStr(dirs(c1), FileName) <> 0 Then
                    FileName = dirs(c1)
                    Exit For
                End If
            End If
        Next

        ' When no candidate matched, FileName is still the bare help name, checked relative to the
        ' current directory; if it does not exist, no help is shown.
        FIFile = New FileInfo(FileName)
        If Not FIFile.Exists Then
            Exit Sub
        End If

        ' Opens the help file at the given topic, with mdiGraphics as the parent window.
        Help.ShowHelp(mdiGraphics, FileName, HelpNavigator.Topic, Topic)

    End Sub

    ' Esporta tutti gli oggetti di un form di BDGraph nella lingua specificata
    Public Function ParseForm(ByRef f As System.Windows.Forms.Form, _
                              Optional ByRef m As MenuStrip = Nothing, _
                              Optional ByRef t As ToolStrip = Nothing, _
                              Optional ByRef c As ContextMenuStrip = Nothing, _
                              Optional ByRef ss As StatusStrip = Nothing, _
                              Optional ByRef tt As ToolTip = Nothing) As String
        Dim c1 As Integer
        Dim stmp As String
        Dim ToolStripMenuItems As ToolStripMenuItem

        ' Builds a section in the format ParseLanguageFile reads: the [Name] header, a caption
        ' line, then one Name.Text="" line per element, each ending in CR LF. Loading such a
        ' section unchanged would set every Text to an empty string, since "" yields an empty
        ' Value.
        stmp = "[" & f.Name & "]" & Chr(13) & Chr(10)

        stmp = stmp & "caption=""""" & Chr(13) & Chr(10)

        ' Cerco prima nei controlli
        For Each ctrl In f.Controls
            ' Controls are written through ParseControl, which goes only one level below each
            ' top-level control, while ControlSearch matches at any depth.
            stmp = stmp & ParseControl(ctrl)
        Next

        ' Cerco dentro il menu
        If Not m Is Nothing Then
            ' Menus are written three levels deep, the same depth ParseLanguageFile searches;
            ' top-level items are assumed to be ToolStripMenuItems.
            For c1 = 0 To m.Items.Count - 1

                ToolStripMenuItems = m.Items.Item(c1)
                stmp = stmp & ToolStripMenuItems.Name & ".Text=""""" & Chr(13) & Chr(10)
                For Each o In ToolStripMenuItems.DropDown.Items
                    If TypeOf o Is ToolStripMenuItem Then
                        ' Si tratta di un menu
                        stmp = stmp & CType(o, ToolStripMenuItem).Name & ".Text=""""" & Chr(13) & Chr(10)
                        ' Su due livelli
                        For Each d In CType(o, ToolStripMenuItem).DropDownItems
                            If TypeOf d Is ToolStripDropDownItem Then
                                stmp = stmp & CType(d, ToolStripDropDownItem).Name & ".Text=""""" & Chr(13) & Chr(10)
                            End If
                        Next
                    End If
                Next
            Next
        End If

        ' Cerco nella toolbar
        If Not t Is Nothing Then
            ' Only .Text keys are generated; ToolTipText and HeaderText entries have to be added
            ' to the file by hand.
            For Each i In t.Items
                stmp = stmp & i.Name & ".Text=""""" & Chr(13) & Chr(10)
            Next
        End If

        ' Cerco nella context menu
        If Not c Is Nothing Then
            For Each i In c.Items
                stmp = stmp & i.Name & ".Text=""""" & Chr(13) & Chr(10)
                ' Aggiorno anche i sotto elementi del menu
                For c1 = c.Items.IndexOf(i) To c.Items.IndexOf(i)
                    If TypeOf c.Items(c1) Is ToolStripMenuItem Then
                        ToolStripMenuItems = c.Items.Item(c1)
                        ' Si tratta di un menu
                        For Each MenuItems In ToolStripMenuItems.DropDown.Items
                            If TypeOf MenuItems Is ToolStripMenuItem Then
                                stmp = stmp & CType(MenuItems, ToolStripMenuItem).Name & ".Text=""""" & Chr(13) & Chr(10)
                            End If
                        Next
                    End If
                Next
            Next
        End If

        ' Cerco nella barra di stato
        If Not ss Is Nothing Then
            For Each i In ss.Items
                stmp = stmp & i.Name & ".Text=""""" & Chr(13) & Chr(10)
            Next
        End If

        Return stmp

    End Function

    ' Esporta il controllo nella lingua specificata
    Public Function ParseControl(ByRef o As System.Windows.Forms.Control) As String
        Dim tc As System.Windows.Forms.Control
        Dim xoname As String

        ' Writes the control and its direct children only; grandchildren get no key. For a
        ' GroupBox grpData holding txtName it returns grpData.Text="" and txtName.Text="" on
        ' separate lines.
        xoname = o.Name & ".Text=""""" & Chr(13) & Chr(10)
        If (o.Controls.Count) Then
            For Each tc In o.Controls
                xoname = xoname & tc.Name & ".Text=""""" & Chr(13) & Chr(10)
            Next
        End If

        Return xoname


    End Function

End Module
