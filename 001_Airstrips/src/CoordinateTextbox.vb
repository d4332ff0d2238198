' Turns a TextBox into a fixed-layout editor for one latitude or longitude: a direction letter,
' zero-padded degrees, a space, two-digit minutes, a decimal separator and a single tenths digit.
' The four segment strings are the working state. Each key or mouse handler edits one of them,
' SetCoordinate rebuilds the whole Text from all four through Coordinate.Parse, and the
' EntryLocation setter then selects the segment being edited. EntryLocationClass maps each segment
' to its character offset and width, which depend on Type, and walks between segments. Default key
' handling is suppressed, so Text changes only through SetCoordinate, the Value setter or the
' focus template.
Option Strict On
Option Explicit On

Public Class CoordinateTextbox
    Inherits TextBox

    ''' <summary>
    ''' Blank templates that are shown on focus when the box is empty. OnMouseUp also compares Text
    ''' against both of them to detect an untouched box.
    ''' </summary>
    Private Const DefaultLatitudeString As String = "S00 00.0"
    Private Const DefaultLongitudeString As String = "E000 00.0"

    ''' <summary>
    ''' Working text of each segment. pstrDegrees and pstrMinutes may briefly hold fewer digits than
    ''' their width while typing, e.g. "7" before the second degree digit. pstrSeconds holds the
    ''' single digit that SetCoordinate divides by 10 and adds to the minutes.
    ''' </summary>
    Private pstrPolarDirection As String
    Private pstrDegrees As String
    Private pstrMinutes As String
    Private pstrSeconds As String
    ''' <summary>
    ''' The constructor fills the field strings using this initial value. Setting Type later runs
    ''' SetToDefaults again, so the fields take that type's direction and widths.
    ''' </summary>
    Private peType As Types = Types.Longitude

    ''' <summary>
    ''' Picks the accepted direction letters (N/S or E/W), the degree width (2 or 3) and the degree
    ''' limit (89 or 179).
    ''' </summary>
    Public Enum Types
        Longitude
        Latitude
    End Enum

    Public Sub New()
        MyBase.New()
        SetToDefaults()
    End Sub

    Public Property Type() As Types
        Get
            Type = peType
        End Get
        Set(ByVal value As Types)
            ' Changing the type resets all four segments to that type's defaults but leaves Text
            ' as it is until the next SetCoordinate rebuilds it.
            peType = value
            SetToDefaults()
        End Set
    End Property

    ''' <summary>
    ''' Hidden keeps the designer from writing Value into form code. Reading parses the current Text
    ''' and turns any exception into Coordinate.Null, so an empty or unparsable box reads as null
    ''' rather than throwing.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Value() As AirstripsDB.Coordinate
        Get
            Try
                Value = Global.AirstripsDB.Coordinate.Parse(MyBase.Text)
            Catch ex As Exception
                Value = Global.AirstripsDB.Coordinate.Null
            End Try

        End Get
        Set(ByVal objCoordinate As AirstripsDB.Coordinate)
            ' Text is written first, then the segments are synced so the next keystroke edits the
            ' shown value. A null coordinate resets them to defaults instead.
            MyBase.Text = objCoordinate.ToString

            If objCoordinate.IsNull Then
                SetToDefaults()
            Else
                pstrPolarDirection = CStr(objCoordinate.DirectionChar)
                pstrDegrees = DegreesFormat(objCoordinate.Degrees)
                ' Fractional minutes are split into whole minutes and one tenths digit: 12.5 gives
                ' pstrMinutes "12" and pstrSeconds "5".
                pstrMinutes = MinutesFormat(CInt(Math.Truncate(CDbl(objCoordinate.Minutes))))
                pstrSeconds = SecondsFormat(CInt((objCoordinate.Minutes - Math.Truncate(CDbl(objCoordinate.Minutes))) * 10))
            End If
        End Set
    End Property

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        ' An empty box gets the type's blank template so there are segments to select. The caret
        ' then lands on the direction letter at offset 0.
        If MyBase.Text = "" Then
            Select Case Type
                Case Types.Latitude
                    Text = DefaultLatitudeString
                Case Types.Longitude
                    Text = DefaultLongitudeString
            End Select
        End If

        EntryLocationSelect(EntryLocationCalculate(0))

        MyBase.OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' The direction letter and the degree width come from peType, so the type must already be set
    ''' when this runs.
    ''' </summary>
    Private Sub SetToDefaults()
        pstrPolarDirection = PolarDirectionDefault()
        pstrDegrees = DegreesDefault()
        pstrMinutes = MinutesDefault()
        pstrSeconds = SecondsDefault()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Clearing the selection lets the click place a plain caret, which OnMouseUp then widens
        ' to the segment under it.
        SelectionLength = 0
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' An untouched template sends the caret to the direction letter, whichever segment was
        ' clicked.
        If MyBase.Text = DefaultLatitudeString Or _
            MyBase.Text = DefaultLongitudeString Then
            SelectionStart = 0
        End If
        EntryLocationSelect(EntryLocation)
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' Selects a whole segment by its offset and width; latitude minutes, for example, are offset
    ''' 4, length 2.
    ''' </summary>
    Private Sub EntryLocationSelect(ByVal objEntry As EntryLocationClass)
        MyBase.SelectionStart = objEntry.OffSet
        MyBase.SelectionLength = objEntry.MaxLength
    End Sub

    ''' <summary>
    ''' Each printable key edits only the segment under the caret, and keys that do not fit that
    ''' segment are ignored. Handled is set in every case, so the TextBox never inserts the
    ''' character itself.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim objCurrent As EntryLocationClass = EntryLocation

        Select Case objCurrent.Type
            Case EntryLocationClass.Types.PolarDirection
                Select Case peType
                    Case Types.Latitude
                        ' Only the two letters valid for the type are accepted, in either case.
                        ' The caret then moves on to the degrees.
                        If Char.ToUpper(e.KeyChar) = "N"c Or _
                            Char.ToUpper(e.KeyChar) = "S"c Then

                            pstrPolarDirection = CStr(Char.ToUpper(e.KeyChar))
                            SetCoordinate()
                            EntryLocation = objCurrent.NextEntry
                        End If
                    Case Types.Longitude
                        If Char.ToUpper(e.KeyChar) = "E"c Or _
                            Char.ToUpper(e.KeyChar) = "W"c Then

                            pstrPolarDirection = CStr(Char.ToUpper(e.KeyChar))
                            SetCoordinate()
                            EntryLocation = objCurrent.NextEntry
                        End If
                End Select
            Case EntryLocationClass.Types.Degrees
                If Char.IsNumber(e.KeyChar) Then
                    Dim strDegrees As String
                    Dim blnDefaulted As Boolean

                    strDegrees = pstrDegrees
                    blnDefaulted = False

                    ' Digits build up the degrees from left to right: a partial value gets the
                    ' next digit appended, while a full-width value restarts with the new digit.
                    ' For latitude, starting from "00", typing 7 gives "7", then typing 3 gives
                    ' "73".
                    If strDegrees.Length >= 1 And strDegrees.Length < DegreesMaxLength() Then
                        strDegrees = strDegrees & CStr(e.KeyChar)
                    Else
                        strDegrees = CStr(e.KeyChar)
                    End If

                    ' A value past the limit is thrown away. For latitude, "9" followed by 5 gives
                    ' 95 > 89, so the degrees become "00" and the caret stays on the degrees.
                    If Integer.Parse(strDegrees) > DegreesMaximum() Then
                        strDegrees = DegreesDefault()
                        blnDefaulted = True
                    End If

                    pstrDegrees = strDegrees
                    SetCoordinate()

                    ' Only a complete, accepted value moves on to the minutes: "73" advances,
                    ' while "7" or a reset "00" stays.
                    If strDegrees.Length = DegreesMaxLength() And Not blnDefaulted Then
                        objCurrent = objCurrent.NextEntry
                    End If

                    EntryLocation = objCurrent
                ElseIf e.KeyChar = " "c Or e.KeyChar = Convert.ToChar(Keys.Enter) Then
                    pstrDegrees = DegreesFormat(Integer.Parse(pstrDegrees))
                    SetCoordinate()

                    EntryLocation = objCurrent.NextEntry
                End If

            Case EntryLocationClass.Types.Minutes
                If Char.IsNumber(e.KeyChar) Then
                    Dim strMinutes As String
                    Dim blnDefaulted As Boolean

                    strMinutes = pstrMinutes
                    blnDefaulted = False

                    ' Minutes follow the same pattern with a fixed width of 2: a single waiting
                    ' digit gets the next one appended, otherwise entry restarts. Typing 6 then 5
                    ' gives 65 > 59, which resets to "00".
                    If strMinutes.Length = 1 Then
                        strMinutes = strMinutes & CStr(e.KeyChar)
                    Else
                        strMinutes = CStr(e.KeyChar)
                    End If

                    If Integer.Parse(strMinutes) > MinutesMaximum() Then
                        strMinutes = MinutesDefault()
                        blnDefaulted = True
                    End If

                    pstrMinutes = strMinutes
                    SetCoordinate()

                    If strMinutes.Length = MinutesMaxLength() And Not blnDefaulted Then
                        objCurrent = objCurrent.NextEntry
                    End If

                    EntryLocation = objCurrent
                ElseIf e.KeyChar = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator() Or _
                    e.KeyChar = Convert.ToChar(Keys.Enter) Then
                    pstrMinutes = MinutesFormat(Integer.Parse(pstrMinutes))
                    SetCoordinate()

                    EntryLocation = objCurrent.NextEntry
                End If

            Case EntryLocationClass.Types.Seconds
                ' The tenths segment is one character, so each digit simply replaces it and the
                ' caret stays put.
                If Char.IsNumber(e.KeyChar) Then
                    pstrSeconds = CStr(e.KeyChar)
                    SetCoordinate()

                    EntryLocation = objCurrent
                End If
        End Select

        e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    Private Function PolarDirectionDefault() As String
        Select Case peType
            Case Types.Latitude
                Return "S"
            Case Types.Longitude
                Return "E"
            Case Else
                Throw New MethodAccessException()
        End Select
    End Function

    Private Function DegreesDefault() As String
        Return String.Empty.PadRight(DegreesMaxLength(), "0"c)
    End Function

    ''' <summary>
    ''' The custom format "00" or "000" zero-pads to the type's width: 7 becomes "07" for latitude
    ''' and "007" for longitude.
    ''' </summary>
    Private Function DegreesFormat(ByVal intDegrees As Integer) As String
        Return intDegrees.ToString(String.Empty.PadRight(DegreesMaxLength(), "0"c))
    End Function

    Private Function MinutesFormat(ByVal intMinutes As Integer) As String
        Return intMinutes.ToString(String.Empty.PadRight(MinutesMaxLength(), "0"c))
    End Function

    ''' <summary>
    ''' Tenths are a single digit, so no padding is needed.
    ''' </summary>
    Private Function SecondsFormat(ByVal intSeconds As Integer) As String
        Return CStr(intSeconds)
    End Function

    Private Function MinutesDefault() As String
        Return String.Empty.PadRight(MinutesMaxLength(), "0"c)
    End Function

    Private Function SecondsDefault() As String
        Return "0"
    End Function

    Private Function MinutesMaxLength() As Integer
        Return 2
    End Function

    Private Function MinutesMaximum() As Integer
        Return 59
    End Function

    ''' <summary>
    ''' Checked both by typing and by the Up key, while Down stops at 0. Minutes use 59 as their
    ''' limit and tenths use 9.
    ''' </summary>
    Private Function DegreesMaximum() As Integer
        Select Case peType
            Case Types.Latitude
                Return 89
            Case Types.Longitude
                Return 179
        End Select

    End Function

    ''' <summary>
    ''' Besides formatting, EntryLocationClass.MaxLength uses this width, so every offset after the
    ''' degrees shifts by one between latitude and longitude.
    ''' </summary>
    Private Function DegreesMaxLength() As Integer
        Select Case peType
            Case Types.Latitude
                Return 2
            Case Types.Longitude
                Return 3
        End Select
    End Function

    ''' <summary>
    ''' Handled is set for every key, so the base control does not also delete characters or move
    ''' the caret. Each branch sets the selection itself.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim objCurrent As EntryLocationClass = EntryLocation

        ' Back and Delete work in two steps: a segment that is not at its default is reset to it,
        ' and one that is already at its default clears the whole box and all segments. On the
        ' direction letter the box is cleared at once.
        If e.KeyCode = Keys.Back Or _
        e.KeyCode = Keys.Delete Then
            Select Case objCurrent.Type
                Case EntryLocationClass.Types.PolarDirection
                    SetCoordinate(bClear:=True)
                Case EntryLocationClass.Types.Degrees
                    If pstrDegrees = DegreesDefault() Then
                        SetCoordinate(bClear:=True)
                    Else
                        pstrDegrees = DegreesDefault()
                        SetCoordinate()
                    End If
                Case EntryLocationClass.Types.Minutes
                    If pstrMinutes = MinutesDefault() Then
                        SetCoordinate(bClear:=True)
                    Else
                        pstrMinutes = MinutesDefault()
                        SetCoordinate()
                    End If

                Case EntryLocationClass.Types.Seconds
                    If pstrSeconds = SecondsDefault() Then
                        SetCoordinate(bClear:=True)
                    Else
                        pstrSeconds = SecondsDefault()
                        SetCoordinate()
                    End If
            End Select

            ' Reselects the segment that was just edited.
            EntryLocation = objCurrent

        ElseIf e.KeyCode = Keys.Up Then
            ' Up raises the segment by one and Down lowers it. At a limit (the degree maximum, 59
            ' minutes, tenths 9, or 0 going down) nothing changes and the selection is left as it
            ' was. On the direction letter both keys toggle between N/S or E/W.
            Select Case objCurrent.Type
                Case EntryLocationClass.Types.PolarDirection
                    PolarDirectionSwap()
                    SetCoordinate()

                    EntryLocation = objCurrent
                Case EntryLocationClass.Types.Degrees
                    Dim intDegrees As Integer

                    intDegrees = Integer.Parse(pstrDegrees)
                    If intDegrees + 1 <= DegreesMaximum() Then
                        pstrDegrees = DegreesFormat(intDegrees + 1)
                        SetCoordinate()

                        EntryLocation = objCurrent
                    End If
                Case EntryLocationClass.Types.Minutes
                    Dim intMinutes As Integer

                    intMinutes = Integer.Parse(pstrMinutes)
                    If intMinutes + 1 <= MinutesMaximum() Then
                        pstrMinutes = MinutesFormat(intMinutes + 1)
                        SetCoordinate()

                        EntryLocation = objCurrent
                    End If
                Case EntryLocationClass.Types.Seconds
                    Dim intSeconds As Integer

                    intSeconds = Integer.Parse(pstrSeconds)
                    If intSeconds + 1 <= 9 Then
                        pstrSeconds = SecondsFormat(intSeconds + 1)
                        SetCoordinate()

                        EntryLocation = objCurrent
                    End If
                Case EntryLocationClass.Types.DegreesSeperator
                    'do nothing, any change is invalid
                Case EntryLocationClass.Types.MinutesSecondsSeperator
                    'do nothing, any change is invalid
            End Select

        ElseIf e.KeyCode = Keys.Down Then
            Select Case objCurrent.Type
                Case EntryLocationClass.Types.PolarDirection
                    PolarDirectionSwap()
                    SetCoordinate()

                    EntryLocation = objCurrent
                Case EntryLocationClass.Types.Degrees
                    Dim intDegrees As Integer

                    intDegrees = Integer.Parse(pstrDegrees)
                    If intDegrees - 1 >= 0 Then
                        pstrDegrees = DegreesFormat(intDegrees - 1)
                        SetCoordinate()

                        EntryLocation = objCurrent
                    End If
                Case EntryLocationClass.Types.Minutes
                    Dim intMinutes As Integer

                    intMinutes = Integer.Parse(pstrMinutes)
                    If intMinutes - 1 >= 0 Then
                        pstrMinutes = MinutesFormat(intMinutes - 1)
                        SetCoordinate()

                        EntryLocation = objCurrent
                    End If
                Case EntryLocationClass.Types.Seconds
                    Dim intSeconds As Integer

                    intSeconds = Integer.Parse(pstrSeconds)
                    If intSeconds - 1 >= 0 Then
                        pstrSeconds = SecondsFormat(intSeconds - 1)
                        SetCoordinate()

                        EntryLocation = objCurrent
                    End If
                Case EntryLocationClass.Types.DegreesSeperator
                    'do nothing, any change is invalid
                Case EntryLocationClass.Types.MinutesSecondsSeperator
                    'do nothing, any change is invalid
            End Select
        ElseIf e.KeyCode = Keys.Right Then
            ' The guards keep NextEntry and PreviousEntry off the end segments, where they would
            ' throw. Right and Left skip over the separators.
            If objCurrent.HasNextEntry Then
                EntryLocation = objCurrent.NextEntry
            End If

        ElseIf e.KeyCode = Keys.Left Then
            If objCurrent.HasPreviousEntry Then
                EntryLocation = objCurrent.PreviousEntry
            End If

        ElseIf e.KeyCode = Keys.Home Then
            ' Home jumps to the direction letter and End to the tenths digit.
            EntryLocation = New EntryLocationClass(Me, EntryLocationClass.Types.PolarDirection)
        ElseIf e.KeyCode = Keys.End Then
            EntryLocation = New EntryLocationClass(Me, EntryLocationClass.Types.Seconds)
        End If

        e.Handled = True
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>
    ''' Any letter other than the first one of a pair becomes that first letter. For latitude, "S"
    ''' becomes "N" and anything else becomes "S".
    ''' </summary>
    Private Sub PolarDirectionSwap()
        Select Case peType
            Case Types.Latitude
                If pstrPolarDirection = "S" Then
                    pstrPolarDirection = "N"
                Else
                    pstrPolarDirection = "S"
                End If
            Case Types.Longitude
                If pstrPolarDirection = "E" Then
                    pstrPolarDirection = "W"
                Else
                    pstrPolarDirection = "E"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds Text by parsing the four segments as one coordinate and showing the parsed result.
    ''' Minutes and tenths are joined numerically: "12" and "5" give 12 + 5/10 = 12.5, formatted as
    ''' "12.5" in the current culture. For latitude, "S", "07", "12" and "5" therefore pass "S07
    ''' 12.5" to Coordinate.Parse. With bClear the box is emptied and the segments are reset
    ''' instead.
    ''' </summary>
    Private Sub SetCoordinate(Optional ByVal bClear As Boolean = False)
        If bClear Then
            Text = String.Empty
            SetToDefaults()
        Else
            MyBase.Text = Global.AirstripsDB.Coordinate.Parse(pstrPolarDirection & _
                pstrDegrees & " " & _
                (Integer.Parse(pstrMinutes) + (Integer.Parse(pstrSeconds) / 10)).ToString("0.0")).ToString
        End If
    End Sub

    ''' <summary>
    ''' Finds the editable segment that contains a character position. It starts at the last segment
    ''' and steps back through Previous until a segment's offset is at or before the position, and a
    ''' separator hit is moved to the segment before it. For latitude at position 3: tenths (7),
    ''' separator (6), minutes (4), then the degree separator (3) stops the walk and becomes
    ''' degrees. Position 0 stops at the direction letter, so Previous is not called on it.
    ''' </summary>
    Private Function EntryLocationCalculate(ByVal intSelectionStart As Integer) As EntryLocationClass
        Dim objCurrent As EntryLocationClass

        objCurrent = New EntryLocationClass(Me, EntryLocationClass.Types.Seconds)

        While intSelectionStart < objCurrent.OffSet
            objCurrent = objCurrent.Previous
        End While

        Select Case objCurrent.Type
            Case EntryLocationClass.Types.DegreesSeperator, EntryLocationClass.Types.MinutesSecondsSeperator
                objCurrent = objCurrent.PreviousEntry
        End Select

        Return objCurrent
    End Function

    ''' <summary>
    ''' Reading gives the segment under the caret, and setting selects a whole segment; this is how
    ''' the handlers move between segments.
    ''' </summary>
    Private Property EntryLocation() As EntryLocationClass
        Get
            Return EntryLocationCalculate(SelectionStart)
        End Get
        Set(ByVal objLocation As EntryLocationClass)
            SelectionStart = objLocation.OffSet
            SelectionLength = objLocation.MaxLength
        End Set
    End Property

    ''' <summary>
    ''' Describes one segment of the layout. Every move creates a new instance, and offsets are
    ''' recomputed from the owning box's widths each time, so they follow changes to Type.
    ''' </summary>
    Private Class EntryLocationClass
        Public Enum Types
            PolarDirection
            Degrees
            DegreesSeperator
            Minutes
            MinutesSecondsSeperator
            Seconds
        End Enum

        Dim pobjParent As CoordinateTextbox
        Dim peType As Types

        Public Sub New(ByVal objParent As CoordinateTextbox, ByVal eType As Types)
            pobjParent = objParent
            peType = eType
        End Sub

        Public ReadOnly Property Type() As Types
            Get
                Return peType
            End Get
        End Property

        ''' <summary>
        ''' Computed recursively as the previous segment's offset plus its width. Latitude gives 0,
        ''' 1, 3, 4, 6, 7 and longitude 0, 1, 4, 5, 7, 8 for the six segments in enum order.
        ''' </summary>
        Public ReadOnly Property OffSet() As Integer
            Get
                Select Case peType
                    Case Types.PolarDirection
                        Return 0
                    Case Else
                        Return Previous.OffSet + Previous.MaxLength
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Only the degree and minute widths come from the box; separators, the direction letter
        ''' and the tenths digit are one character each.
        ''' </summary>
        Public ReadOnly Property MaxLength() As Integer
            Get
                Select Case peType
                    Case Types.PolarDirection
                        Return 1
                    Case Types.Degrees
                        Return pobjParent.DegreesMaxLength()
                    Case Types.DegreesSeperator
                        Return 1
                    Case Types.Minutes
                        Return pobjParent.MinutesMaxLength()
                    Case Types.MinutesSecondsSeperator
                        Return 1
                    Case Types.Seconds
                        Return 1
                End Select
            End Get
        End Property

        Public ReadOnly Property HasPreviousEntry() As Boolean
            Get
                Return peType <> Types.PolarDirection
            End Get
        End Property

        Public ReadOnly Property HasNextEntry() As Boolean
            Get
                Return peType <> Types.Seconds
            End Get
        End Property

        ''' <summary>
        ''' Steps to the next editable segment, skipping separators; the tenths segment has none and
        ''' throws.
        ''' </summary>
        Public ReadOnly Property NextEntry() As EntryLocationClass
            Get
                Select Case peType
                    Case Types.PolarDirection
                        Return New EntryLocationClass(pobjParent, Types.Degrees)
                    Case Types.Degrees, Types.DegreesSeperator
                        Return New EntryLocationClass(pobjParent, Types.Minutes)
                    Case Types.Minutes, Types.MinutesSecondsSeperator
                        Return New EntryLocationClass(pobjParent, Types.Seconds)
                    Case Else
                        Throw New MethodAccessException(peType.ToString() & " is invalid")
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Steps to the adjacent segment including separators, mirroring Previous.
        ''' </summary>
        Private ReadOnly Property [Next]() As EntryLocationClass
            Get
                Select Case peType
                    Case Types.PolarDirection
                        Return New EntryLocationClass(pobjParent, Types.Degrees)
                    Case Types.Degrees
                        Return New EntryLocationClass(pobjParent, Types.DegreesSeperator)
                    Case Types.DegreesSeperator
                        Return New EntryLocationClass(pobjParent, Types.Minutes)
                    Case Types.Minutes
                        Return New EntryLocationClass(pobjParent, Types.MinutesSecondsSeperator)
                    Case Types.MinutesSecondsSeperator
                        Return New EntryLocationClass(pobjParent, Types.Seconds)
                    Case Else
                        Throw New MethodAccessException(peType.ToString() & " is invalid")
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Steps back to the previous editable segment, skipping separators; the direction letter
        ''' has none and throws.
        ''' </summary>
        Public ReadOnly Property PreviousEntry() As EntryLocationClass
            Get
                Select Case peType
                    Case Types.Degrees
                        Return New EntryLocationClass(pobjParent, Types.PolarDirection)
                    Case Types.DegreesSeperator, Types.Minutes
                        Return New EntryLocationClass(pobjParent, Types.Degrees)
                    Case Types.MinutesSecondsSeperator, Types.Seconds
                        Return New EntryLocationClass(pobjParent, Types.Minutes)
                    Case Else
                        Throw New MethodAccessException(peType.ToString() & " is invalid")
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Steps back one segment including separators. OffSet and EntryLocationCalculate walk the
        ''' layout through it.
        ''' </summary>
        Public ReadOnly Property Previous() As EntryLocationClass
            Get
                Select Case peType
                    Case Types.Degrees
                        Return New EntryLocationClass(pobjParent, Types.PolarDirection)
                    Case Types.DegreesSeperator
                        Return New EntryLocationClass(pobjParent, Types.Degrees)
                    Case Types.Minutes
                        Return New EntryLocationClass(pobjParent, Types.DegreesSeperator)
                    Case Types.MinutesSecondsSeperator
                        Return New EntryLocationClass(pobjParent, Types.Minutes)
                    Case Types.Seconds
                        Return New EntryLocationClass(pobjParent, Types.MinutesSecondsSeperator)
                    Case Else
                        Throw New MethodAccessException(peType.ToString() & " is invalid")
                End Select
            End Get
        End Property
    End Class
End Class
