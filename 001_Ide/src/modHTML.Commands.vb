' These functions turn entries of the shared Animation array, plus the ProjectTarget setting, into
' text for generated web pages. SetCommandUrl builds the script query, or scenario XML path, that
' a command sends. SetPicker and SetSlider emit JavaScript lines that construct ColorPicker and
' Slider objects. SetXMLValue maps an element id back to a variable reference. All of them derive
' references such as "RAa35c1p1" from the module id, address, channel and point fields, using the
' same per-module address arithmetic.
Partial Module modHTML

   '''=========================================================================
   ''' <summary>
   '''    Get the cgi url of a command.
   ''' </summary>
   '''=========================================================================
   Private Function SetCommandUrl(ByVal id As Byte, ByVal ref As String, ByVal Command As Byte, ByVal i As Integer) As String
      ' Set only by the analog branches: the scaled number that AO_SET and AO_INC send.
      Dim value As Single
      Dim point As Byte = Animation(i).ModulePoint
      Dim rawValue = Animation(i).Value
      Dim zero = Animation(i).ZeroValue
      Dim fullScale = Animation(i).FullScaleValue
      Dim fieldZero = Animation(i).FieldZeroValue
      Dim fieldFullScale = Animation(i).FieldFullScaleValue
      Dim Mask = Animation(i).Mask
      Dim fullCommand = Animation(i).Command
      Dim ext As String
      Dim CgiName As String = ""

      ' Targets 0 and 3 call .cgi scripts; every other target calls the .php scripts.
      If (ProjectTarget = 0 Or ProjectTarget = 3) Then
         ext = ".cgi"
      Else
         ext = ".php"
      End If

      ' The ids 52, 10 and 243 have no block of their own and jump into the digital, state or
      ' analog blocks through the labels below.
      Select Case id
         Case 32, 175, 112
DIGITAL_COMMAND:
            ' Each URL uses the first two characters of ref as the parameter name and the rest as
            ' its value, so ref "DOa1c1p2" with Command 3 gives "DO_ON.cgi?DO=a1c1p2". Command 2
            ' builds nothing and leaves CgiName empty.
            Select Case Command
               Case 2
               Case 14
                  CgiName = "DO_Pulse" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2)
               Case 3
                  CgiName = "DO_ON" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2)
               Case 4
                  CgiName = "DO_OFF" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2)
               Case 1
                  CgiName = "DO_Toggle" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2)
            End Select

         Case 64, 128, 176
ANALOG_COMMAND:
            Select Case Command
               Case 12
                  ' Maps the raw value linearly from the zero..fullScale range onto the field
                  ' range. For example, raw 50 with range 0..100 and field range 0..10 gives 5,
                  ' and the URL ends in "=5;" followed by the mask.
                  value = fieldZero + (rawValue - zero) * (fieldFullScale - fieldZero) / (fullScale - zero)
                  CgiName = "AO_SET" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2) & "=" & FormatPoint(value, "") & ";" & Format$(Mask)
               ' Command 13 builds no URL, so the result stays empty.
               Case 13

               Case 10
                  ' An increment scales only the span and adds no zero offset. Raw 10 with ranges
                  ' 0..100 and 0..10 sends "=+1", followed by the mask and both field limits.
                  value = rawValue * (fieldFullScale - fieldZero) / (fullScale - zero)
                  CgiName = "AO_INC" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2) & "=+" & FormatPoint(value, "") & ";" & Format$(Mask) & ";" & Format$(fieldZero) & ";" & Format$(fieldFullScale)
               ' Same scaling as Command 10, but the step is sent with a minus sign.
               Case 11
                  value = rawValue * (fieldFullScale - fieldZero) / (fullScale - zero)
                  CgiName = "AO_INC" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2) & "=-" & FormatPoint(value, "") & ";" & Format$(Mask) & ";" & Format$(fieldZero) & ";" & Format$(fieldFullScale)
               ' Toggles a single bit of the variable: point becomes the 1-based position of the
               ' lowest set bit of Mask. Mask 8 (binary 1000) is halved three times, giving point
               ' 4, so "c1p1" in ref becomes "c1p4". The Mask <> 0 guard keeps the loop from
               ' running forever on zero.
               Case 16
                  point = 1
                  If Mask <> 0 Then
                     Do While (Mask And 1) = 0
                        Mask = Mask \ 2
                        point = point + 1
                     Loop
                  End If
                  ref = ref.Replace("c1p1", "c1p" & Format$(point))
                  CgiName = "DO_Toggle" & ext & "?" & LeftStr(ref, 2) & "=" & RightStr(ref, Len(ref) - 2)
            End Select

         Case 36
' The state commands 5 to 9 build no URL here, so the function returns an empty string for them.
STATE_COMMAND:
            Select Case fullCommand
               Case 8
               Case 9
               Case 5
               Case 6
               Case 7
            End Select

         Case 52
            ' Id 52 treats point 1 as a state command and any other point as a digital command
            ' that uses the Command argument.
            If point <> 1 Then
               GoTo DIGITAL_COMMAND
            End If
            GoTo STATE_COMMAND

         Case 10
            ' Id 10 sends commands 0-4 and 14 to the digital block and 5-9 to the state block; any
            ' other command falls through with an empty result.
            If (fullCommand = 0 Or fullCommand = 1 Or fullCommand = 3 Or fullCommand = 4 Or fullCommand = 14 Or fullCommand = 2) Then
               GoTo DIGITAL_COMMAND
            End If
            If (fullCommand = 5 Or fullCommand = 6 Or fullCommand = 7 Or fullCommand = 8 Or fullCommand = 9) Then
               point = point \ 2 + 1
               GoTo STATE_COMMAND
            End If

         Case 243
            ' Id 243 uses the analog block for point 1 and the digital block for any other point.
            If point <> 1 Then
               GoTo DIGITAL_COMMAND
            End If
            GoTo ANALOG_COMMAND

         Case 144
            ' The scenario file name comes from RelativePath, ref and ModuleAdd. Target 0 uses
            ' upper case, target 3 lower case, and other targets get an empty string.
            If ProjectTarget = 0 Then
               CgiName = RelativePath & ref & "/SCEN" & Format$(Animation(i).ModuleAdd) & ".XML"
            ElseIf ProjectTarget = 3 Then
               CgiName = RelativePath & ref & "/scen" & Format$(Animation(i).ModuleAdd) & ".xml"
            End If
      End Select
      ' Ids that no case matches return the empty string.
      Return CgiName

   End Function

   '''=========================================================================
   ''' <summary>
   '''    Get the colorpicker script of an animation.
   ''' </summary>
   '''=========================================================================
   Private Function SetPicker(ByVal i As Integer, ByVal img As String) As String
      Dim value As String
      ' RA references pack ModuleAdd*16+ModulePoint into the address, so add 2 and point 3 give
      ' "RAa35c1p1". The generated line passes the colour and value element ids, the variable
      ' "RA=a35c1p1,1", img, and Flag masked to bits 24-28.
      Select Case Animation(i).ModuleID
         Case 128
            value = "RAa" & Format$((16 * Animation(i).ModuleAdd + Animation(i).ModulePoint)) & "c1p1"
            Return "        colorpicker" & Format$(i) & " = new ColorPicker('" & value & "_c" & Format$(i) & "', '" & value & "_v" & Format$(i) & "', 'RA=a" & Format$(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1,1', " & img & ", " & Format$(Animation(i).Flag And &H1F000000) & ");" & vbCrLf

         Case 176
            ' MW uses a multiplier of 256 instead of 16 to pack the address and point.
            value = "MWa" & Format$((256 * Animation(i).ModuleAdd + Animation(i).ModulePoint)) & "c1p1"
            Return "        colorpicker" & Format$(i) & " = new ColorPicker('" & value & "_c" & Format$(i) & "', '" & value & "_v" & Format$(i) & "', 'MW=a" & Format$(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1,1', " & img & ", " & Format$(Animation(i).Flag And &H1F000000) & ");" & vbCrLf

         Case 64
            ' AO references use ModuleChannel, and the number after the comma is ModulePoint
            ' rather than the fixed 1 used for RA and MW.
            value = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
            Return "        colorpicker" & Format$(i) & " = new ColorPicker('" & value & "_c" & Format$(i) & "', '" & value & "_v" & Format$(i) & "', 'AO=a" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1," & Format$(Animation(i).ModulePoint) & "', " & img & ", " & Format$(Animation(i).Flag And &H1F000000) & ");" & vbCrLf

         ' Modules other than 128, 176 and 64 get no picker line.
         Case Else
            Return ""
      End Select

   End Function

   '''=========================================================================
   ''' <summary>
   '''    Link a slider to a dhtml animation.
   ''' </summary>
   '''=========================================================================
   Private Function SetSlider(ByVal i As Integer) As String
      Dim ref As String
      Dim zero As Single
      Dim fullScale As Single
      Dim rev_zero As Single
      Dim rev_fullScale As Single
      Dim Mask As UInt16

      ' The slider gets both ranges and the mask, each formatted by FormatPoint, after its knob,
      ' colour and value element ids.
      zero = Animation(i).ZeroValue
      fullScale = Animation(i).FullScaleValue
      rev_zero = Animation(i).FieldZeroValue
      rev_fullScale = Animation(i).FieldFullScaleValue
      Mask = Animation(i).Mask

      Select Case Animation(i).ModuleID
         Case 128

            ' Uses the same RA address packing as SetPicker: 16*ModuleAdd+ModulePoint.
            ref = "RAa" & Format$(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
            Return "    slider" & Format$(i) & " = new Slider('" & ref & "_k" & Format$(i) & "', '" & ref & "_c" & Format$(i) & "', '" & ref & "_v" & Format$(i) & "', 'RA=a" & Format$(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1', " & FormatPoint(zero, "") & ", " & FormatPoint(fullScale, "") & ", " & FormatPoint(rev_zero, "") & ", " & FormatPoint(rev_fullScale, "") & ", " & FormatPoint(Mask, "")

         Case 176

            ref = "MWa" & Format$(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
            Return "    slider" & Format$(i) & " = new Slider('" & ref & "_k" & Format$(i) & "', '" & ref & "_c" & Format$(i) & "', '" & ref & "_v" & Format$(i) & "', 'MW=a" & Format$(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1', " & FormatPoint(zero, "") & ", " & FormatPoint(fullScale, "") & ", " & FormatPoint(rev_zero, "") & ", " & FormatPoint(rev_fullScale, "") & ", " & FormatPoint(Mask, "")

         ' Id 243 shares the AO reference format of id 64.
         Case 64, 243

            ref = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
            Return "    slider" & Format$(i) & " = new Slider('" & ref & "_k" & Format$(i) & "', '" & ref & "_c" & Format$(i) & "', '" & ref & "_v" & Format$(i) & "', 'AO=a" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1', " & FormatPoint(zero, "") & ", " & FormatPoint(fullScale, "") & ", " & FormatPoint(rev_zero, "") & ", " & FormatPoint(rev_fullScale, "") & ", " & FormatPoint(Mask, "")

         ' Modules without a slider format yield an empty string.
         Case Else
            Return ""

      End Select
   End Function

   '''=========================================================================
   ''' <summary>
   '''    Get the dxp parameter specified by the master animation id
   ''' </summary>
   '''=========================================================================
   Private Function SetXMLValue(ByVal id As String, ByVal n As Integer) As String
      Dim value As String = ""

      Dim suffix As String
      Dim i As Integer

      ' The suffix is the part of id before its first underscore, or all of id if there is none.
      ' "AOa1c2p1_v3" gives "AOa1c2p1", and this is returned when nothing matches.
      If InStr(id, "_") <> 0 Then
         suffix = LeftStr(id, InStr(id, "_") - 1)
      Else
         suffix = id
      End If

      ' When bit 2 of BuiltInFlag is set, the auxiliary module fields of animation n give the
      ' reference directly. Aux ids other than the four listed fall through to the scan.
      If (Animation(n).BuiltInFlag And 2) <> 0 Then
         Select Case Animation(n).ModuleIDAux
            Case 128
               Return "RAa" & Format$(16 * Animation(n).ModuleAddAux + Animation(n).ModulePointAux) & "c1p1"
            Case 176
               Return "MWa" & Format$(256 * Animation(n).ModuleAddAux + Animation(n).ModulePointAux) & "c1p1"
            Case 48
               Return "AIa" & Format$(Animation(n).ModuleAddAux) & "c" & Format$(Animation(n).ModuleChannelAux) & "p1"
            Case 64
               Return "AOa" & Format$(Animation(n).ModuleAddAux) & "c" & Format$(Animation(n).ModuleChannelAux) & "p1"
         End Select
      End If

      ' Scans only the animations before n, building each one's reference and returning the first
      ' that appears in id followed by "_".
      For i = 0 To (n - 1)
         Select Case Animation(i).ModuleID
            Case 16
               value = "DIa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p" & Format$(Animation(i).ModulePoint)
            Case 112
               value = "VPa" & Format$(Animation(i).ModuleAdd) & "c1p" & Format$(Animation(i).ModulePoint)
            Case 128
               value = "RAa" & Format$(16 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
            Case 176
               value = "MWa" & Format$(256 * Animation(i).ModuleAdd + Animation(i).ModulePoint) & "c1p1"
            Case 48
               value = "AIa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
            Case 32, 175
' Ids 10 with a digital command also jump here.
DIGITAL_OUT:
               value = "DOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p" & Format$(Animation(i).ModulePoint)
            Case 64
               value = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
            Case 36
ANALOG_OUT:
               ' The state-type reference is always channel 1, point 1 of the module address.
               value = "AOa" & Format$(Animation(i).ModuleAdd) & "c1p1"
            Case 52
               ' Id 52 uses the AO reference for point 1 and otherwise the fixed digital point
               ' "c1p3".
               If (Animation(i).ModulePoint = 1) Then
                  GoTo ANALOG_OUT
               End If
               value = "DOa" & Format$(Animation(i).ModuleAdd) & "c1p3"
            Case 10
               ' Id 10 picks a DO reference for commands 0-4 and 14 and an AO reference for 5-9;
               ' other commands skip the comparison.
               If (Animation(i).Command = 0 Or Animation(i).Command = 1 Or Animation(i).Command = 3 Or Animation(i).Command = 4 Or Animation(i).Command = 14 Or Animation(i).Command = 2) Then
                  GoTo DIGITAL_OUT
               End If
               If (Animation(i).Command = 5 Or Animation(i).Command = 6 Or Animation(i).Command = 7 Or Animation(i).Command = 8 Or Animation(i).Command = 9) Then
                  GoTo ANALOG_OUT
               End If
               GoTo CONTINUE_STEP
            Case 243
               If (Animation(i).ModulePoint = 1) Then
                  value = "AOa" & Format$(Animation(i).ModuleAdd) & "c" & Format$(Animation(i).ModuleChannel) & "p1"
               Else
                  ' Id 243 with any point other than 1 maps to the fixed digital point "c1p8".
                  value = "DOa" & Format$(Animation(i).ModuleAdd) & "c1p8"
               End If
            Case 15
               ' Module 15 numbers variables from 0, so point 1 gives "SVa0c1p1".
               value = "SVa" & Format$(Animation(i).ModulePoint - 1) & "c1p1"
            Case 95
               ' Module 95 starts at index 16 and packs 8 points per address: add 2, point 3 gives
               ' 16+8+3=27, so "SVa27c1p1".
               value = "SVa" & Format$(16 + 8 * (Animation(i).ModuleAdd - 1) + Animation(i).ModulePoint) & "c1p1"
            Case Else
               ' Unknown modules skip the comparison, so the value left from an earlier iteration
               ' is not tested again.
               GoTo CONTINUE_STEP
         End Select
         ' Appending "_" stops "DOa1c1p1" from matching an id that contains "DOa1c1p10_".
         If (InStr(id, value & "_") <> 0) Then
            Return value
         End If
CONTINUE_STEP:
      Next

      ' Without a match, the caller gets the id's prefix unchanged.
      Return suffix

   End Function

End Module
