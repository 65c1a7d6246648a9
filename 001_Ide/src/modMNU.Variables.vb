' Builds the text block of local variable declarations for the current item, with each name ending
' in the shared title value. Three fixed declarations always come first. Then each Animation entry
' below AnimationNum adds declarations by its BuiltInID and ModuleID, and the built text is
' searched first so no line appears twice.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module modMNU

    ''---------------------------------------------------------------
    '' Name : SetVAR()
    '' Aim  : Builds the local variables declarations
    ''---------------------------------------------------------------
    '' Result: String containing variables declarations
    ''---------------------------------------------------------------
    Private Function SetVAR() As String

        ' szBuf holds the whole output, and InStr on it is the only duplicate test, so every line
        ' must be appended here.
        Dim szBuf As String
        Dim II As Integer
        Dim ss As String

        szBuf = ""
        ss = ""

        szBuf &= "// Local variables" & vbNewLine
        szBuf &= "VAR(sVal" & title & ",0,S32);" & vbNewLine
        ' The doubled quotes put an empty string literal "" into the generated line.
        szBuf &= "VAR(txtOff" & title & ",""""" & ",TXT);" & vbNewLine
        szBuf &= "VAR(txtOn" & title & ",""""" & ",TXT);" & vbNewLine

        ' When AnimationNum is zero the loop is skipped, leaving only the three fixed lines and a
        ' blank line.
        For II = 0 To AnimationNum - 1

            Select Case Animation(II).BuiltInID

                Case 1, 2

                    ss = "VAR(sBar" & title & ",0,S32);" & vbNewLine

                    '-- Only one
                    If InStr(szBuf, ss) = 0 Then
                        szBuf &= ss
                    End If

                Case 3, 6, 16

                    ss = "VAR(sSld" & title & ",0,S32);" & vbNewLine

                    '-- Only one
                    If InStr(szBuf, ss) = 0 Then
                        szBuf &= ss
                    End If

            End Select

            Select Case Animation(II).ModuleID

                ' For example, a first entry with ModuleID 48 appends iVal, fVal, fValA and fValB,
                ' while a later entry with 64 finds iVal and adds nothing.
                Case 48, 64

                    ss = "VAR(fVal" & title & ",0,FLT4);" & vbNewLine

                    '-- Only one
                    If InStr(szBuf, "VAR(iVal" & title & ",0,U16);" & vbNewLine) = 0 Then

                        ' The four-line group depends on iVal alone; fVal is added only if
                        ' not already present.
                        szBuf &= "VAR(iVal" & title & ",0,U16);" & vbNewLine
                        If InStr(szBuf, ss) = 0 Then szBuf &= ss
                        szBuf &= "VAR(fValA" & title & ",0,FLT4);" & vbNewLine
                        szBuf &= "VAR(fValB" & title & ",0,FLT4);" & vbNewLine

                    End If

                Case 95

                    ' If a ModuleID 95 entry comes before a 48 or 64 entry, that later group finds
                    ' fVal already present and skips it.
                    ss = "VAR(fVal" & title & ",0,FLT4);" & vbNewLine

                    '-- Only one
                    If InStr(szBuf, ss) = 0 Then
                        szBuf &= ss
                    End If

            End Select

        Next II

        ' The trailing blank line separates this block from whatever text follows it.
        szBuf &= vbNewLine

        SetVAR = szBuf

    End Function

End Module
