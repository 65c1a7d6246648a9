''' <summary>
''' Edits the properties of an animation element in a PropertyGrid and copies each change at once
''' into the shared PropertyAnimation record. Each change also sets the PropertyChanged flag of the
''' same name, and the opener form then reapplies properties for the element at its EditIndex. Text
''' fields are stored as byte arrays, colours as ARGB integers, and visibility and font style as
''' bits in flag fields, so the record keeps its stored layout. Font and icon changes are also
''' copied into the opener's AnimationProperty. OK closes the dialog with an OK result, and Help
''' opens the page for animation properties.
''' </summary>
Public Class frmProperties

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Setting DialogResult lets a caller that opened the form with ShowDialog see OK; Close
        ' then ends the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        ShowHelp("ProprietaAnimazione.html")

    End Sub

    ''' <summary>
    ''' Runs once for each edited grid row. The Case strings must match the property names the grid
    ''' exposes exactly. Any other name falls into Case Else, which returns without touching the
    ''' record or notifying the opener.
    ''' </summary>
    Private Sub prpProperty_PropertyValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles prpProperty.PropertyValueChanged

        ' After each icon search loop ends, i holds either the matched location or the loop's end
        ' value, and that final value is stored.
        Dim i As Integer
        Dim sTmp As String
        Dim sClear As String

        ' Each branch writes the new value into PropertyAnimation and raises the PropertyChanged
        ' flag of the same name, so the opener can tell which fields were edited. Values arrive as
        ' Object and are assigned to each field's own type.
        Select Case e.ChangedItem.PropertyDescriptor.Name
            Case "ModuleID"
                PropertyAnimation.ModuleID = e.ChangedItem.Value
                PropertyChanged.ModuleID = True
            Case "ModuleAdd"
                PropertyAnimation.ModuleAdd = e.ChangedItem.Value
                PropertyChanged.ModuleAdd = True
            Case "ModuleChannel"
                PropertyAnimation.ModuleChannel = e.ChangedItem.Value
                PropertyChanged.ModuleChannel = True
            Case "ModulePoint"
                PropertyAnimation.ModulePoint = e.ChangedItem.Value
                PropertyChanged.ModulePoint = True
            Case "Command"
                PropertyAnimation.Command = e.ChangedItem.Value
                PropertyChanged.Command = True
            Case "ImageX0"
                PropertyAnimation.ImageX0 = e.ChangedItem.Value
                PropertyChanged.ImageX0 = True
            Case "ImageY0"
                PropertyAnimation.ImageY0 = e.ChangedItem.Value
                PropertyChanged.ImageY0 = True
            Case "TextX0"
                PropertyAnimation.TextX0 = e.ChangedItem.Value
                PropertyChanged.TextX0 = True
            Case "TextY0"
                PropertyAnimation.TextY0 = e.ChangedItem.Value
                PropertyChanged.TextY0 = True
            Case "Value"
                PropertyAnimation.Value = e.ChangedItem.Value
                PropertyChanged.Value = True
            Case "ZeroValue"
                PropertyAnimation.ZeroValue = e.ChangedItem.Value
                PropertyChanged.ZeroValue = True
            Case "FullScaleValue"
                PropertyAnimation.FullScaleValue = e.ChangedItem.Value
                PropertyChanged.FullScaleValue = True
            Case "FieldZeroValue"
                PropertyAnimation.FieldZeroValue = e.ChangedItem.Value
                PropertyChanged.FieldZeroValue = True
            Case "FieldFullScaleValue"
                PropertyAnimation.FieldFullScaleValue = e.ChangedItem.Value
                PropertyChanged.FieldFullScaleValue = True
            Case "Decimals"
                PropertyAnimation.Decimals = e.ChangedItem.Value
                PropertyChanged.Decimals = True
            Case "Description"
                ' Description goes through SetDescription, which receives the whole record,
                ' instead of a direct assignment.
                SetDescription(e.ChangedItem.Value, PropertyAnimation)
                PropertyChanged.Description = True
            Case "TextVisible"
                ' Bit value 2 of Flag holds text visibility; OR sets it and AND NOT clears it,
                ' leaving every other bit unchanged.
                If e.ChangedItem.Value Then
                    PropertyAnimation.Flag = (PropertyAnimation.Flag Or 2)
                Else
                    PropertyAnimation.Flag = (PropertyAnimation.Flag And Not 2)
                End If
                PropertyChanged.Flag = True
            Case "TextColor"
                ' Colours are stored as packed ARGB integers; for example, opaque red becomes
                ' &HFFFF0000.
                PropertyAnimation.TextColor = CType(e.ChangedItem.Value, Drawing.Color).ToArgb
                PropertyChanged.TextColor = True
            Case "TextFontName"
                ' One Font edit updates three fields: the name as bytes, the size, and style bits
                ' in TextFontFlag (1 for bold, 2 for italic).
                sTmp = CType(e.ChangedItem.Value, Drawing.Font).Name

                StringToByteArray(sTmp, PropertyAnimation.TextFontName)

                PropertyAnimation.TextFontSize = CType(e.ChangedItem.Value, Drawing.Font).Size

                If CType(e.ChangedItem.Value, Drawing.Font).Bold Then
                    PropertyAnimation.TextFontFlag = (PropertyAnimation.TextFontFlag Or 1)
                Else
                    PropertyAnimation.TextFontFlag = (PropertyAnimation.TextFontFlag And Not 1)
                End If

                If CType(e.ChangedItem.Value, Drawing.Font).Italic Then
                    PropertyAnimation.TextFontFlag = (PropertyAnimation.TextFontFlag Or 2)
                Else
                    PropertyAnimation.TextFontFlag = (PropertyAnimation.TextFontFlag And Not 2)
                End If

                ' Only size and style are copied to the opener's AnimationProperty; the font name
                ' is written only into the record.
                frmDialogOpener.AnimationProperty.TextFontSize = PropertyAnimation.TextFontSize
                frmDialogOpener.AnimationProperty.TextFontFlag = PropertyAnimation.TextFontFlag

                PropertyChanged.TextFontName = True
                PropertyChanged.TextFontSize = True
                PropertyChanged.TextFontFlag = True

            Case "ImageVisible"
                If e.ChangedItem.Value Then
                    ' Bit value 1 of Flag holds image visibility and is independent of the text
                    ' bit 2.
                    PropertyAnimation.Flag = (PropertyAnimation.Flag Or 1)
                Else
                    PropertyAnimation.Flag = (PropertyAnimation.Flag And Not 1)
                End If
                PropertyChanged.Flag = True
            Case "IconOffName"
                ' sClear keeps the full path for the location search, while sTmp keeps only the
                ' file name. The count passed to RightStr is the number of characters after the
                ' last backslash: C:\img\lamp.bmp has length 15 and its last backslash at 7, so 8
                ' characters are asked for. With no backslash, InStrRev returns 0 and the whole
                ' length is asked for.
                sClear = CStr(e.ChangedItem.Value)
                sTmp = RightStr(sClear, Len(sClear) - InStrRev(sClear, "\"))

                StringToByteArray(sTmp, PropertyAnimation.IconOffName)

                ' Case-sensitive search for the first ImageLocation entry contained in the full
                ' path. The search starts one past LBound: the first location is empty, and InStr
                ' finds an empty text in any path. If nothing matches, the loop
                ' ends with i equal to UBound(ImageLocation), and that index is stored.
                For i = LBound(ImageLocation) + 1 To UBound(ImageLocation) - 1
                    If InStr(sClear, ImageLocation(i), CompareMethod.Binary) Then Exit For
                Next i

                ' The location index is stored twice, as a Short in the record and as an ePtrList
                ' value on the opener, so both agree on which location the icon comes from.
                PropertyAnimation.IconOffPtr = CShort(i)
                frmDialogOpener.AnimationProperty.IconOffPtr = CType(i, clsProperty.ePtrList)

                PropertyChanged.IconOffName = True
                PropertyChanged.IconOffPtr = True
            Case "IconOnName"
                sClear = CStr(e.ChangedItem.Value)
                sTmp = RightStr(sClear, Len(sClear) - InStrRev(sClear, "\"))

                StringToByteArray(sTmp, PropertyAnimation.IconOnName)

                ' Same search as for the Off icon.
                For i = LBound(ImageLocation) + 1 To UBound(ImageLocation) - 1
                    If InStr(sClear, ImageLocation(i), CompareMethod.Binary) Then Exit For
                Next i

                ' The On icon's index is stored in both places, like the Off icon's, and both
                ' flags are raised together.
                PropertyAnimation.IconOnPtr = CShort(i)
                frmDialogOpener.AnimationProperty.IconOnPtr = CType(i, clsProperty.ePtrList)

                PropertyChanged.IconOnName = True
                PropertyChanged.IconOnPtr = True
            Case "IconAltName"
                sClear = CStr(e.ChangedItem.Value)
                sTmp = RightStr(sClear, Len(sClear) - InStrRev(sClear, "\"))

                StringToByteArray(sTmp, PropertyAnimation.IconAltName)

                ' This is the same location search as for the Off icon; the name and its index are
                ' always updated together.
                For i = LBound(ImageLocation) + 1 To UBound(ImageLocation) - 1
                    If InStr(sClear, ImageLocation(i), CompareMethod.Binary) Then Exit For
                Next i

                PropertyAnimation.IconAltPtr = CShort(i)
                frmDialogOpener.AnimationProperty.IconAltPtr = CType(i, clsProperty.ePtrList)

                PropertyChanged.IconAltName = True
                PropertyChanged.IconAltPtr = True
            Case "IconOffText"
                sTmp = CStr(e.ChangedItem.Value)
                ' Caption text is converted straight to bytes, without the path trimming used for
                ' icon file names.
                StringToByteArray(sTmp, PropertyAnimation.IconOffText)
                PropertyChanged.IconOffText = True
            Case "IconOnText"
                sTmp = CStr(e.ChangedItem.Value)
                StringToByteArray(sTmp, PropertyAnimation.IconOnText)
                PropertyChanged.IconOnText = True
            Case "IconAltText"
                sTmp = CStr(e.ChangedItem.Value)
                StringToByteArray(sTmp, PropertyAnimation.IconAltText)
                PropertyChanged.IconAltText = True
            Case "BuiltInID"
                PropertyAnimation.BuiltInID = e.ChangedItem.Value
                PropertyChanged.BuiltInID = True
            Case "BuiltinColor1"
                ' The built-in colours are packed with ToArgb, the same way as TextColor.
                PropertyAnimation.BuiltinColor1 = CType(e.ChangedItem.Value, Drawing.Color).ToArgb
                PropertyChanged.BuiltinColor1 = True
            Case "BuiltinColor2"
                PropertyAnimation.BuiltinColor2 = CType(e.ChangedItem.Value, Drawing.Color).ToArgb
                PropertyChanged.BuiltinColor2 = True
            Case "BuiltinColor3"
                PropertyAnimation.BuiltinColor3 = CType(e.ChangedItem.Value, Drawing.Color).ToArgb
                PropertyChanged.BuiltinColor3 = True
            Case "BuiltinColor4"
                PropertyAnimation.BuiltinColor4 = CType(e.ChangedItem.Value, Drawing.Color).ToArgb
                PropertyChanged.BuiltinColor4 = True
            Case "ModuleIDAux"
                ' The Aux entries form a second set, parallel to the main module, command, value
                ' and scaling fields, and each has its own change flag.
                PropertyAnimation.ModuleIDAux = e.ChangedItem.Value
                PropertyChanged.ModuleIDAux = True
            Case "ModuleAddAux"
                PropertyAnimation.ModuleAddAux = e.ChangedItem.Value
                PropertyChanged.ModuleAddAux = True
            Case "ModuleChannelAux"
                PropertyAnimation.ModuleChannelAux = e.ChangedItem.Value
                PropertyChanged.ModuleChannelAux = True
            Case "ModulePointAux"
                PropertyAnimation.ModulePointAux = e.ChangedItem.Value
                PropertyChanged.ModulePointAux = True
            Case "CommandAux"
                PropertyAnimation.CommandAux = e.ChangedItem.Value
                PropertyChanged.CommandAux = True
            Case "ValueAux"
                PropertyAnimation.ValueAux = e.ChangedItem.Value
                PropertyChanged.ValueAux = True
            Case "ZeroValueAux"
                PropertyAnimation.ZeroValueAux = e.ChangedItem.Value
                PropertyChanged.ZeroValueAux = True
            Case "FullScaleValueAux"
                PropertyAnimation.FullScaleValueAux = e.ChangedItem.Value
                PropertyChanged.FullScaleValueAux = True
            Case "FieldZeroValueAux"
                PropertyAnimation.FieldZeroValueAux = e.ChangedItem.Value
                PropertyChanged.FieldZeroValueAux = True
            Case "FieldFullScaleValueAux"
                PropertyAnimation.FieldFullScaleValueAux = e.ChangedItem.Value
                PropertyChanged.FieldFullScaleValueAux = True
            Case "MaskAux"
                PropertyAnimation.MaskAux = e.ChangedItem.Value
                PropertyChanged.MaskAux = True
            Case "DecimalsAux"
                PropertyAnimation.DecimalsAux = e.ChangedItem.Value
                PropertyChanged.DecimalsAux = True
            Case "Digits"
                PropertyAnimation.Digits = e.ChangedItem.Value
                PropertyChanged.Digits = True
            Case "Visibility"
                ' Visibility owns the five bits &H1F0000 of Flag. Those bits are cleared first and
                ' the new value is then ORed in, so the low visibility bits survive. For example,
                ' Flag &H30003 with value &H20000 becomes &H20003.
                PropertyAnimation.Flag = (PropertyAnimation.Flag And Not &H1F0000) Or CInt(e.ChangedItem.Value)
                PropertyChanged.Flag = True
            Case "CommandEnable"
                ' CommandEnable does the same for the bits &H1F000000. For example, Flag &H1000002
                ' with value &H4000000 becomes &H4000002.
                PropertyAnimation.Flag = (PropertyAnimation.Flag And Not &H1F000000) Or CInt(e.ChangedItem.Value)
                PropertyChanged.Flag = True
            Case Else
                Exit Sub
        End Select

        ' Reached for every recognised property, so the opener reapplies the record to the element
        ' at EditIndex after each single edit, not only when OK is pressed.
        frmDialogOpener.ChangeProperties(frmDialogOpener.EditIndex)

    End Sub

End Class
