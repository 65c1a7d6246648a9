' Loads, edits and saves the input/output module configuration kept in the shared ConfInp and
' ConfOut tables, indexed by address 1 to 255. The same configuration is mirrored in the
' two-column dgvConf grid, with inputs in column 0 and outputs in column 1. ProjectTarget picks
' one of two file formats: 0 means an XML-like DFWebCfg.xml, and any other value means a
' sysmap.mnu made of LOAD(...) statements. Before parsing, the load button clears the tables and
' the grid through btnClearAll_Click, so a loaded file replaces the current state instead of
' merging with it. Grid clicks change the tables through SetCell and ClearCell and then redraw the
' affected rows; OK and Cancel only set DialogResult and hide the form.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Partial Public Class frmDFWEBCfg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses sysmap.mnu text by scanning for each LOAD( and dispatching on the keyword right after
    ''' it. Keyword checks and value offsets are fixed character counts, so statements must be
    ''' written without spaces, the way SaveDFTouch2Configuration writes them. The check boxes and
    ''' alarm text boxes are reset first, so only statements present in the file turn them back on.
    ''' </summary>
    Private Sub LoadDFTouch2Configuration(ByVal fName As String)
        Dim ptrF As System.IO.StreamReader
        Dim sxml As String

        Dim index As Integer
        Dim bOutput As Byte
        Dim Address As Byte
        Dim ModuleType As Byte
        Dim Start As Integer

        ptrF = New System.IO.StreamReader(fName)
        sxml = ptrF.ReadToEnd()
        ptrF.Close()

        chkDFCC1.Checked = False
        chkDFCC2.Checked = False
        chkDFCC3.Checked = False
        chkEnergy.Checked = False
        chkAlarm.Checked = False

        txtAddress.Text = "1"
        txtPoint.Text = "1"

        ' Master is chosen only when the exact text LOAD(DFTouchMode,1); appears somewhere in the
        ' file. InStr's nonzero position converts to True here, and any other value or a missing
        ' statement selects slave.
        If InStr(sxml, "LOAD(DFTouchMode,1);") Then
            optMaster.Checked = True
        Else
            optSlave.Checked = True
        End If

        Start = 0

        Do
            ' Start is a 1-based position, and searching from Start + 1 moves past the current
            ' match. InStr returns 0 when no further LOAD( exists, which ends the scan.
            Start = InStr(Start + 1, sxml, "LOAD(")
            If Start = 0 Then
                Exit Do
            End If

            ' Example: in LOAD(ICfg.12,69); the keyword begins at Start + 5 and the address at
            ' Start + 10. Val reads "12," as 12 because it stops at the comma. Only three
            ' characters are read, so longer addresses are cut off, and a value over 255 raises an
            ' overflow error on the conversion to the Byte Address.
            If Mid(sxml, Start + 5, 5) = "ICfg." Then
                bOutput = 0
                Address = Val(Mid(sxml, Start + 10, 3))
            ElseIf Mid(sxml, Start + 5, 5) = "OCfg." Then
                bOutput = 1
                Address = Val(Mid(sxml, Start + 10, 3))
            ElseIf Mid(sxml, Start + 5, 8) = "DFCCCfg," Then
                Address = Val(Mid(sxml, Start + 13, 3))
                If (Address And &H1) <> 0 Then
                    chkDFCC1.Checked = True
                End If
                If (Address And &H2) <> 0 Then
                    chkDFCC2.Checked = True
                End If
                If (Address And &H4) <> 0 Then
                    chkDFCC3.Checked = True
                End If
                GoTo NexStart
            ElseIf Mid(sxml, Start + 5, 8) = "DFANAkW," Then
                ' Energy and alarm statements only fill their text boxes. Format(Val(...))
                ' rewrites the number, so non-numeric text after the comma shows as 0.
                chkEnergy.Checked = True
                txtAddressKw.Text = Format(Val(Mid(sxml, Start + 13, 3)))
                GoTo NexStart
            ElseIf Mid(sxml, Start + 5, 7) = "DFANAW," Then
                chkEnergy.Checked = True
                txtAddressW.Text = Format(Val(Mid(sxml, Start + 12, 3)))
                GoTo NexStart
            ElseIf Mid(sxml, Start + 5, 10) = "OAlarmAdd," Then
                chkAlarm.Checked = True
                txtAddress.Text = Format(Val(Mid(sxml, Start + 15, 3)))
                GoTo NexStart
            ElseIf Mid(sxml, Start + 5, 12) = "OAlarmPoint," Then
                chkAlarm.Checked = True
                txtPoint.Text = Format(Val(Mid(sxml, Start + 17, 3)))
                GoTo NexStart
            Else
                ' Unknown keywords, including DFTouchMode, are skipped without touching the
                ' tables.
                GoTo NexStart
            End If

            ' The module type follows the first comma after the statement start; in the example,
            ' Val("69)") gives 69. Start now points at that comma, so the next search resumes
            ' after it.
            Start = InStr(Start, sxml, ",")
            ModuleType = Val(Mid(sxml, Start + 1, 3))

            If bOutput = 0 Then 'Input
                ' Addresses are expected in the range 1 to 255. The tables are indexed by the
                ' address directly, while the grid row is address - 1.
                ConfInp(Address) = ModuleType
                dgvConf.Item(0, Address - 1).Value = DFName(ModuleType)
                ' For these three module types, an input entry is also copied into the output
                ' column at the same address, so one ICfg statement fills both sides.
                If ConfInp(Address) = 69 Then 'RaisePod 
                    ConfOut(Address) = ModuleType
                    dgvConf.Item(1, Address - 1).Value = DFName(ModuleType)
                End If
                If ConfInp(Address) = 133 Then 'RaisePod 
                    ConfOut(Address) = ModuleType
                    dgvConf.Item(1, Address - 1).Value = DFName(ModuleType)
                End If
                If ConfInp(Address) = 149 Then 'ActivationPod 
                    ConfOut(Address) = ModuleType
                    dgvConf.Item(1, Address - 1).Value = DFName(ModuleType)
                End If
            Else 'Output
                ConfOut(Address) = ModuleType
                dgvConf.Item(1, Address - 1).Value = DFName(ModuleType)
            End If

NexStart:
            ' Start can be 0 here only when the comma search failed. Exiting then keeps the next
            ' InStr from restarting at the first character and looping forever.
            If Start = 0 Then
                Exit Do
            End If
        Loop

        ' Colors each non-empty input cell. The value returned by SetCellBackground is treated as
        ' a 0-based row, so index becomes that row's address and Next moves one past it. The next
        ' address examined is therefore the returned value plus two, which lets one call cover
        ' several rows.
        For index = 1 To 255
            If ConfInp(index) <> 0 Then
                index = SetCellBackground(index - 1, 0, ConfInp(index)) + 1
            End If
        Next

        ' The same skip-ahead coloring is applied to the output column.
        For index = 1 To 255
            If ConfOut(index) <> 0 Then
                index = SetCellBackground(index - 1, 1, ConfOut(index)) + 1
            End If
        Next
    End Sub

    ' routine di salvataggio del file della configurazione input/outputs.
    ' input:
    '  fName = nome del file delle configurazioni.
    Private Sub SaveDFWEBConfiguration(ByVal fName As String)
        Dim index As Integer
        Dim ConfxForm As String = ""
        Dim ptrF As System.IO.StreamWriter
        ' Builds the whole document in memory as a response element with one child per setting,
        ' then writes it in a single call.
        ConfxForm = "<response>" & vbNewLine

        If optMaster.Checked Then
            ConfxForm &= "<DFWEB>~Master~</DFWEB>" & vbNewLine
        Else
            ConfxForm &= "<DFWEB>~Slave~</DFWEB>" & vbNewLine
        End If

        If chkDFCC1.Checked Then
            ' Each checked DFCC entry is written with the fixed value 95 and the text DFCC,
            ' regardless of the grid contents.
            ConfxForm &= "<DFCC1>" & Format(95) & ",DFCC</DFCC1>" & vbNewLine
        End If

        If chkDFCC2.Checked Then
            ConfxForm &= "<DFCC2>" & Format(95) & ",DFCC</DFCC2>" & vbNewLine
        End If

        If chkDFCC3.Checked Then
            ConfxForm &= "<DFCC3>" & Format(95) & ",DFCC</DFCC3>" & vbNewLine
        End If

        For index = 1 To 255
            ' Input tags are numbered by address. For example, address 3 with type 69 gives
            ' <DFIN3>69,name</DFIN3>, where name is DFName(69).
            If ConfInp(index) <> 0 Then ConfxForm &= "<DFIN" & Format(index) & ">" & Format(ConfInp(index)) & "," & DFName(ConfInp(index)) & "</DFIN" & Format(index) & ">" & vbNewLine
        Next

        For index = 1 To 255
            If ConfOut(index) <> 0 Then
                ' Outputs of types 69, 133 and 149 are written only from certain positions within
                ' each group of four addresses; (index - 1) Mod 4 is 0 for addresses 1, 5, 9 and
                ' so on. Type 69 skips position 0, while 133 and 149 skip positions 0 and 1. For
                ' example, a type 133 output at address 6 (position 1) is left out, but one at
                ' address 7 (position 2) is written. Input entries are unaffected.
                If ConfOut(index) = 69 And ((index - 1) Mod 4) < 1 Then
                    GoTo NexIndex
                End If

                If ConfOut(index) = 133 And ((index - 1) Mod 4) < 2 Then
                    GoTo NexIndex
                End If

                If ConfOut(index) = 149 And ((index - 1) Mod 4) < 2 Then
                    GoTo NexIndex
                End If

                ConfxForm &= "<DFOUT" & Format(index) & ">" & Format(ConfOut(index)) & "," & DFName(ConfOut(index)) & "</DFOUT" & Format(index) & ">" & vbNewLine
            End If
NexIndex:
        Next

        ConfxForm &= "</response>"
        ' StreamWriter creates the file or overwrites an existing one.
        ptrF = New System.IO.StreamWriter(fName)
        ptrF.Write(ConfxForm)
        ptrF.Close()
    End Sub

    ' routine di salvataggio del file della configurazione input/outputs.
    ' input:
    '  fName = nome del file delle configurazioni.
    Private Sub SaveDFTouch2Configuration(ByVal fName As String)
        Dim index As Integer
        Dim ConfxForm As String = ""
        Dim ptrF As System.IO.StreamWriter


        ' The loader finds the mode statement anywhere in the file, so it does not depend on this
        ' position.
        If optMaster.Checked Then
            ConfxForm &= "LOAD(DFTouchMode,1);" & vbNewLine
        Else
            ConfxForm &= "LOAD(DFTouchMode,0);" & vbNewLine
        End If

        For index = 1 To 255
            ' Example: input address 12 with type 69 becomes LOAD(ICfg.12,69);, which is the form
            ' LoadDFTouch2Configuration parses back.
            If ConfInp(index) <> 0 Then ConfxForm &= "LOAD(ICfg." & Format(index) & "," & Format(ConfInp(index)) & ");" & vbNewLine
        Next

        For index = 1 To 255
            If ConfOut(index) <> 0 Then
                ' This is the same group-of-four filter as the XML save, so both formats leave out
                ' the same output entries.
                If ConfOut(index) = 69 And ((index - 1) Mod 4) < 1 Then
                    GoTo NexIndex
                End If

                If ConfOut(index) = 133 And ((index - 1) Mod 4) < 2 Then
                    GoTo NexIndex
                End If

                If ConfOut(index) = 149 And ((index - 1) Mod 4) < 2 Then
                    GoTo NexIndex
                End If

                ConfxForm &= "LOAD(OCfg." & Format(index) & "," & Format(ConfOut(index)) & ");" & vbNewLine
            End If
NexIndex:
        Next

        ' index is reused here as a bit mask, with DFCC1, DFCC2 and DFCC3 mapped to 1, 2 and 4;
        ' checking boxes 1 and 3 gives 5. When no box is checked the statement is omitted, and the
        ' loader reads that as all unchecked.
        index = 0
        If chkDFCC1.Checked Then
            index = index Or &H1
        End If

        If chkDFCC2.Checked Then
            index = index Or &H2
        End If

        If chkDFCC3.Checked Then
            index = index Or &H4
        End If

        If index <> 0 Then
            ConfxForm &= "LOAD(DFCCCfg," & Format(index) & ");" & vbNewLine
        End If

        ' The text boxes are written as typed. The load side reads at most three characters after
        ' the comma, so only values of up to three digits read back.
        If chkEnergy.Checked Then
            ConfxForm &= "LOAD(DFANAkW," & txtAddressKw.Text & ");" & vbNewLine
            ConfxForm &= "LOAD(DFANAW," & txtAddressW.Text & ");" & vbNewLine
        End If

        If chkAlarm.Checked Then
            ConfxForm &= "LOAD(OAlarmAdd," & txtAddress.Text & ");" & vbNewLine
            ConfxForm &= "LOAD(OAlarmPoint," & txtPoint.Text & ");" & vbNewLine
        End If


        ptrF = New System.IO.StreamWriter(fName)
        ptrF.Write(ConfxForm)
        ptrF.Close()
    End Sub

    ' routine che gestisce il click del bottone di ok.
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' Hiding rather than closing keeps the form instance and its controls, so the caller can
        ' read DialogResult and the form state afterwards.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    ' routine che gestisce il click del bottone di cancel.
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ' routine che gestisce il click dei bottone di pulizia della matrice.
    Private Sub btnClearAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClear.Click
        Dim index As Integer

        ' Restores the defaults for every option. btnLoad_Click also calls this before parsing,
        ' passing Nothing arguments, which are not used.
        optSlave.Checked = True
        chkDFCC1.Checked = False
        chkDFCC2.Checked = False
        chkDFCC3.Checked = False
        chkEnergy.Checked = False
        chkAlarm.Checked = False

        ' pulizia delle variabili globali.
        For index = 0 To 255
            ' The loop starts at 0, so both tables are cleared for indexes 0 through 255; the grid
            ' never shows slot 0.
            ConfInp(index) = 0
            ConfOut(index) = 0
        Next index

        With Me.dgvConf
            ' pulizia della griglia input.
            For index = 0 To .RowCount - 1
                ' Row r shows address r + 1. After the reset, every cell shows DFName(0) on a
                ' white background, which drops any colors set by SetCellBackground.
                .Item(0, index).Value = DFName(ConfInp(index + 1))
                .Item(0, index).Style.BackColor = System.Drawing.Color.White
                .Item(1, index).Value = DFName(ConfOut(index + 1))
                .Item(1, index).Style.BackColor = System.Drawing.Color.White
            Next index
        End With

        txtAddressKw.Text = "1"
        txtAddressW.Text = "1"

        txtAddress.Text = "1"
        txtPoint.Text = "1"
    End Sub

    ' routine che gestisce il click del bottoni di load del file di configurazioni.
    Private Sub btnLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnLoad.Click
        Dim fName As String


        ' ProjectTarget 0 selects the DFWEB XML file and any other value selects the DFTouch2
        ' sysmap.mnu; save and help follow the same split.
        If ProjectTarget = 0 Then
            ' The start folder is derived from the project folder only on first use. After that it
            ' stays at the folder of the last chosen file.
            If dlgOpen.InitialDirectory = "" Then
                dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\xml\"
            End If
            dlgOpen.Filter = LMsg(72)
            dlgOpen.FileName = "DFWebCfg.xml"
            dlgOpen.DefaultExt = ".xml"
        Else
            If dlgOpen.InitialDirectory = "" Then
                dlgOpen.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2") & "\"
            End If
            dlgOpen.Filter = LMsg(111)
            dlgOpen.FileName = "sysmap.mnu"
            dlgOpen.DefaultExt = ".mnu"
        End If
        dlgOpen.FilterIndex = 1

        If dlgOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Forward slashes become backslashes so that InStrRev finds the last separator. For
            ' example, a chosen file C:\p\xml\DFWebCfg.xml leaves C:\p\xml as the next start
            ' folder.
            dlgOpen.FileName = dlgOpen.FileName.Replace("/", "\")
            dlgOpen.InitialDirectory = LeftStr(dlgOpen.FileName, InStrRev(dlgOpen.FileName, "\") - 1)
            fName = dlgOpen.FileName()

            ' caricamento della griglia.
            If ProjectTarget = 0 Then
                ' The part after the last backslash must be exactly DFWebCfg.xml. Any other name
                ' is refused with a message, and the grid is left untouched.
                If RightStr(fName, Len(fName) - InStrRev(fName, "\")) <> "DFWebCfg.xml" Then
                    MsgBox(LMsg(86), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If

                ' cancellazione della griglia.
                btnClearAll_Click(Nothing, Nothing)
                LoadDFWEBConfiguration(fName)
            Else
                ' Likewise, the DFTouch2 file must be named sysmap.mnu, or the load stops before
                ' anything is cleared.
                If RightStr(fName, Len(fName) - InStrRev(fName, "\")) <> "sysmap.mnu" Then
                    MsgBox(LMsg(114), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If

                ' cancellazione della griglia.
                btnClearAll_Click(Nothing, Nothing)
                LoadDFTouch2Configuration(fName)
            End If
        End If
    End Sub

    ' routine che gestisce il click del bottone di salvataggio del file di configurazione.
    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
        Dim fName As String

        If ProjectTarget = 0 Then
            If dlgSave.InitialDirectory = "" Then
                dlgSave.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\Webs") & "\xml\"
            End If
            dlgSave.Filter = LMsg(72)
            dlgSave.FileName = "DFWebCfg.xml"
            dlgSave.DefaultExt = ".xml"
        Else
            If dlgSave.InitialDirectory = "" Then
                dlgSave.InitialDirectory = ChangeDir(GetProjectDir(UserMAPDir), "\Maps", "\DFTouch2") & "\"
            End If
            dlgSave.Filter = LMsg(111)
            dlgSave.FileName = "sysmap.mnu"
            dlgSave.DefaultExt = ".mnu"
        End If
        dlgSave.FilterIndex = 1

        If dlgSave.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            dlgSave.FileName = dlgSave.FileName.Replace("/", "\")
            dlgSave.InitialDirectory = LeftStr(dlgSave.FileName, InStrRev(dlgSave.FileName, "\") - 1)
            fName = dlgSave.FileName()

            ' salvataggio della configurazione.
            If ProjectTarget = 0 Then
                If RightStr(fName, Len(fName) - InStrRev(fName, "\")) <> "DFWebCfg.xml" Then
                    MsgBox(LMsg(86), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If

                ' Saving the XML file also requires it to sit in a folder named xml, checked by
                ' finding \xml\DFWebCfg.xml in the full path. The DFTouch2 file has no such folder
                ' rule.
                If InStr(fName, "\xml\DFWebCfg.xml") = 0 Then
                    MsgBox(LMsg(87), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If
                SaveDFWEBConfiguration(fName)
            Else
                If RightStr(fName, Len(fName) - InStrRev(fName, "\")) <> "sysmap.mnu" Then
                    MsgBox(LMsg(114), MsgBoxStyle.Critical, "BDGraph")
                    Exit Sub
                End If
                SaveDFTouch2Configuration(fName)
            End If

        End If
    End Sub

    ' routine che gestisce il click del bottone di Help.
    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        If ProjectTarget = 0 Then
            ShowHelp("ConfigurazioneDFWEB.html")
        Else
            ShowHelp("ConfigurazioneDFTouch2.html")
        End If
    End Sub

    ' routine richiamata al caricamento del form.
    Private Sub frmDFWEBCfg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim mrg As New Padding(0, 3, 0, 3)
        Dim index As Integer

        ' The energy and alarm controls are shown only for DFTouch2, which is the only format
        ' whose load and save handle them.
        If ProjectTarget = 0 Then
            Me.Text = "DFWEB"
            grpEnergy.Visible = False
            chkAlarm.Visible = False
            txtAddress.Visible = False
            lblCommon.Visible = False
            txtPoint.Visible = False

        Else
            Me.Text = "DFTouch2"
            grpEnergy.Visible = True
            chkAlarm.Visible = True
            txtAddress.Visible = True
            lblCommon.Visible = True
            txtPoint.Visible = True

        End If
        ' inizializzazione dei moduli da inserire nei combo.
        InitModules()

        With Me.dgvConf
            ' caricamento degli eventi input.
            .RowCount = 255
            ' definizione del margine di una riga.
            .RowHeadersDefaultCellStyle.Padding = mrg
            ' definizione del stile per la tabella.
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' The 255 rows give one row per address. Each header shows the 1-based address, and
            ' the cell values come from ConfInp and ConfOut at index + 1.
            For index = 0 To .RowCount - 1
                .Rows.Item(index).HeaderCell.Value = Format(index + 1)
                .Item(0, index).Value = DFName(ConfInp(index + 1))
                .Item(1, index).Value = DFName(ConfOut(index + 1))
            Next index
        End With

    End Sub

    ' routine di gestione del click sulla griglia.
    Private Sub dgvConf_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvConf.CellMouseUp
        Dim index As Integer
        Dim x_Row As Integer
        Dim x_Col As Integer

        x_Row = e.RowIndex
        x_Col = e.ColumnIndex

        ' controllo del limite.
        If x_Row < 0 Or x_Col < 0 Then Exit Sub

        ' controllo tasto cliccato sulla riga.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' controllo se l'utente ha cliccato il pulsante di ctrl junto al pulsante sinistro.
            If ((Control.ModifierKeys And Keys.Control) <> Keys.Control) Then
                ' A plain left click sets the cell only when CanSetCell allows it. A Ctrl+left
                ' click changes nothing but still reaches the redraw below.
                If CanSetCell(x_Row, x_Col) Then
                    Call SetCell(x_Row, x_Col)
                End If
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click clears the cell through ClearCell, whatever modifier keys are held.
            Call ClearCell(x_Row, x_Col)
        End If

        ' vengono ricaricate solo le righe in corrispondenza del modulo.
        For index = x_Row To x_Row + 9
            If (index >= Me.dgvConf.RowCount) Then
                Exit For
            End If

            Me.dgvConf.Item(0, index).Value = DFName(ConfInp(index + 1))
            If ConfInp(index + 1) = 0 Then ' sulla cella non c'e` nessun evento quindi color bianco sfondo
                Me.dgvConf.Item(0, index).Style.BackColor = Color.White
            End If
            ' Copying BackColor into SelectionBackColor makes a selected cell keep showing its
            ' assigned color instead of the default selection highlight.
            Me.dgvConf.Item(0, index).Style.SelectionBackColor = Me.dgvConf.Item(0, index).Style.BackColor

            Me.dgvConf.Item(1, index).Value = DFName(ConfOut(index + 1))
            If ConfOut(index + 1) = 0 Then ' sulla cella non c'e` nessun evento quindi color bianco sfondo
                Me.dgvConf.Item(1, index).Style.BackColor = Color.White
            End If
            Me.dgvConf.Item(1, index).Style.SelectionBackColor = Me.dgvConf.Item(1, index).Style.BackColor
        Next
    End Sub

End Class
