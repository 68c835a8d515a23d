''' <summary>
''' Records the designed layout of a program's forms and later rescales them by the shared zoom
''' factor in currentZoomSize. recordOriginalSizes must run first: it fills originalSizes with the
''' passed-in window at slot 0 and one slot for each other Form subclass in the same assembly, and
''' nested controls go into a flat list for each slot. resizeForm applies slot 0 to topForm and the
''' matching slot to a given form, multiplying recorded geometry by the zoom. It hands nested
''' controls to reSizeSubControls and font choice to getChangeFont. Controls with no record are
''' scaled from their present size by currentZoomSize / previousZoomSize, and resizeForm updates
''' previousZoomSize at the end.
''' </summary>
Public Class reSizeClass
    ''' <summary>
    ''' One record per form. widths(i), heights(i), tops(i), lefts(i) and fontSizes(i) all describe
    ''' Controls(i) of that form, by position. Nested controls are kept in subControls and are found
    ''' by name. For slot 0, fontSizes and subControls are never allocated.
    ''' </summary>
    Structure orginalType
        Dim formName As String
        Dim width As Integer
        Dim height As Integer
        Dim top As Integer
        Dim left As Integer
        Dim fontSize As Single
        Dim widths() As Integer
        Dim heights() As Integer
        Dim tops() As Integer
        Dim lefts() As Integer
        Dim controlName() As String
        Dim fontSizes() As Single
        Dim subControls() As subControlType
    End Structure
    ''' <summary>
    ''' Saved geometry and font size of one nested control. It is matched back to a live control
    ''' only by subControlName, so if two nested controls on one form share a name, both resolve to
    ''' the first recorded entry.
    ''' </summary>
    Structure subControlType
        Dim accessibleName As String
        Dim subControlName As String
        Dim width As Integer
        Dim height As Integer
        Dim top As Integer
        Dim left As Integer
        Dim fontSize As Single
    End Structure
    ''' <summary>
    ''' Slot 0 holds the window passed to recordOriginalSizes. Slots 1 and up hold one entry per
    ''' other Form subclass, and resizeForm finds them by formName.
    ''' </summary>
    Public originalSizes() As orginalType

    ''' <summary>
    ''' Appends every descendant of c, depth first, to the flat subControls list of slot
    ''' targetIndex, recording name, size, position and font size.
    ''' </summary>
    Private Sub recurseControls(ByRef c As Control, targetIndex As Integer)
        Dim i As Integer
        Dim initialB As Integer
        Dim uboundSC As Integer = UBound(originalSizes(targetIndex).subControls)
        Dim b As Integer = c.Controls.Count
        Dim temp As Integer
        ' An upper bound of 0 is read as the one placeholder slot made by ReDim subControls(0), so
        ' writing starts at index 0. Otherwise the children are appended after the last entry.
        ' Example: 3 children grow the bound to 2 and fill 0 to 2, and a later call with 2
        ' children grows it to 4 and fills 3 and 4.
        If uboundSC = 0 Then
            temp = 0

            ReDim Preserve originalSizes(targetIndex).subControls(uboundSC + b - 1)
        Else
            temp = uboundSC + 1
            ReDim Preserve originalSizes(targetIndex).subControls(uboundSC + b)
        End If
        ' All slots for this level are reserved before any recursion, so a child's descendants
        ' land after its siblings and temp + i stays valid.
        For i = 0 To c.Controls.Count - 1
            originalSizes(targetIndex).subControls(temp + i).width = c.Controls(i).Width
            originalSizes(targetIndex).subControls(temp + i).height = c.Controls(i).Height
            originalSizes(targetIndex).subControls(temp + i).top = c.Controls(i).Top
            originalSizes(targetIndex).subControls(temp + i).left = c.Controls(i).Left
            originalSizes(targetIndex).subControls(temp + i).subControlName = c.Controls(i).Name
            originalSizes(targetIndex).subControls(temp + i).fontSize = c.Controls(i).Font.Size
            If c.Controls(i).Controls.Count > 0 Then
                recurseControls(c.Controls(i), targetIndex)
            End If

        Next
    End Sub
    Sub recordOriginalSizes(ByVal Tf As Form)
        Dim namedThing As String
        Dim formN As Integer
        Dim thisForm As Form
        Dim fo As New List(Of Form)
        Dim controlN As Integer
        Dim thisType As Type
        Dim targettype As Type = System.Type.GetType("System.Windows.Forms.Form")
        originalSizesLoaded = True
        ' ReDim without Preserve drops any earlier record, so a second call rebuilds everything.
        ReDim originalSizes(0)
        originalSizes(0).width = Tf.Width
        originalSizes(0).height = Tf.Height
        originalSizes(0).left = Tf.Left
        originalSizes(0).top = Tf.Top
        originalSizes(0).fontSize = Tf.Font.Size
        ' Slot 0 stores only geometry per control; resizeForm gives all of topForm's controls
        ' fonts based on the form-level fontSize.
        ReDim originalSizes(0).widths(0 To Tf.Controls.Count - 1)
        ReDim originalSizes(0).heights(0 To Tf.Controls.Count - 1)
        ReDim originalSizes(0).lefts(0 To Tf.Controls.Count - 1)
        ReDim originalSizes(0).tops(0 To Tf.Controls.Count - 1)
        For controlN = 0 To Tf.Controls.Count - 1
            originalSizes(0).widths(controlN) = Tf.Controls(controlN).Width
            originalSizes(0).heights(controlN) = Tf.Controls(controlN).Height
            originalSizes(0).lefts(controlN) = Tf.Controls(controlN).Left
            originalSizes(0).tops(controlN) = Tf.Controls(controlN).Top
        Next
        formN = 0
        ' Each type in the caller's assembly whose direct base type is Form is created through its
        ' parameterless constructor, only to read its designed layout. Because only BaseType is
        ' compared, a form derived from another form subclass is not matched.
        For Each thisType In Tf.GetType.Assembly.GetTypes
            If Not thisType.BaseType Is Nothing AndAlso thisType.BaseType.ToString = "System.Windows.Forms.Form" Then
                thisForm = Activator.CreateInstance(thisType)
                ' A form with an empty Name takes its type name, which resizeForm later matches
                ' against; a message box shows each such name.
                If Len(thisForm.Name) = 0 Then
                    thisForm.Name = thisType.Name
                    MsgBox(thisForm.Name)
                End If
                ' The form named topForm, in any case, is skipped because slot 0 already covers
                ' the top window.
                If UCase(thisForm.Name) <> UCase("topForm") Then
                    formN = formN + 1
                    ReDim Preserve originalSizes(formN)
                    originalSizes(formN).formName = thisForm.Name
                    originalSizes(formN).height = thisForm.Height
                    originalSizes(formN).width = thisForm.Width
                    originalSizes(formN).fontSize = thisForm.Font.Size
                    ReDim originalSizes(formN).widths(0 To thisForm.Controls.Count - 1)
                    ReDim originalSizes(formN).heights(0 To thisForm.Controls.Count - 1)
                    ReDim originalSizes(formN).lefts(0 To thisForm.Controls.Count - 1)
                    ReDim originalSizes(formN).tops(0 To thisForm.Controls.Count - 1)
                    ' A single placeholder element, which recurseControls treats as empty.
                    ReDim originalSizes(formN).subControls(0)
                    ReDim originalSizes(formN).fontSizes(0 To thisForm.Controls.Count - 1)
                    For controlN = 0 To thisForm.Controls.Count - 1
                        originalSizes(formN).widths(controlN) = thisForm.Controls(controlN).Width
                        originalSizes(formN).heights(controlN) = thisForm.Controls(controlN).Height
                        originalSizes(formN).tops(controlN) = thisForm.Controls(controlN).Top
                        originalSizes(formN).lefts(controlN) = thisForm.Controls(controlN).Left
                        originalSizes(formN).fontSizes(controlN) = thisForm.Controls(controlN).Font.Size
                        ' Nested controls are recorded only under containers with at least two
                        ' children. Others fall into the no-record branch of reSizeSubControls
                        ' unless a recorded control shares their name.
                        If thisForm.Controls(controlN).Controls.Count > 1 Then
                            recurseControls(thisForm.Controls(controlN), formN)
                        End If
                    Next
                    ' The instance was created only for measuring, so it is disposed once its
                    ' values are copied.
                    thisForm.Dispose()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks every descendant of c depth first and resizes each one from its recorded entry in slot
    ''' targetIndex when the name matches.
    ''' </summary>
    Private Sub reSizeSubControls(ByRef c As Control, targetIndex As Integer, startingIndex As Integer)
        Dim i As Integer
        Dim found As Boolean
        Dim j As Integer
        Dim myIndex As Integer
        For i = 0 To c.Controls.Count - 1
            found = False
            j = 0
            ' Linear search by name; the loop ends at the first match.
            Do While Not found And j <= UBound(originalSizes(targetIndex).subControls)
                If c.Controls(i).Name = originalSizes(targetIndex).subControls(j).subControlName Then
                    myIndex = j
                    found = True
                End If
                j = j + 1
            Loop
            ' With no record, the control is scaled from its present size by getScaled, and Top
            ' gains 2 pixels. Its font is chosen as if its recorded size were 9.75: subIndex -1
            ' keeps getChangeFont away from slot 0's unallocated arrays.
            If Not found Then
                c.Controls(i).Font = getChangeFont(c.Controls(i).Font, 0, 1, -1)
                c.Controls(i).Width = getScaled(c.Controls(i).Width)
                c.Controls(i).Height = getScaled(c.Controls(i).Height)
                c.Controls(i).Left = getScaled(c.Controls(i).Left)
                c.Controls(i).Top = getScaled(c.Controls(i).Top) + 2
            Else
                c.Controls(i).Width = CInt(originalSizes(targetIndex).subControls(myIndex).width * currentZoomSize)
                c.Controls(i).Height = CInt(originalSizes(targetIndex).subControls(myIndex).height * currentZoomSize)
                c.Controls(i).Left = CInt(originalSizes(targetIndex).subControls(myIndex).left * currentZoomSize)
                c.Controls(i).Top = CInt(originalSizes(targetIndex).subControls(myIndex).top * currentZoomSize)
                c.Controls(i).Font = getChangeFont(c.Controls(i).Font, targetIndex, 2, myIndex)
                startingIndex = startingIndex + 1
            End If
            If c.Controls(i).Controls.Count > 0 Then
                reSizeSubControls(c.Controls(i), targetIndex, startingIndex)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Rescales topForm from slot 0, then f and all its controls from the slot whose formName
    ''' matches f.Name, using currentZoomSize.
    ''' </summary>
    Sub resizeForm(ByRef f As Form)
        Dim newCurrentZoomSize As Single
        Dim targetIndex As Integer
        Dim offsets() As Single = New Single() {0, 0}
        Dim found As Boolean = False
        Dim i As Integer
        Dim B As Bitmap, a As Bitmap, G As Graphics
        Dim pb As PictureBox, allF As Form
        ' Below a zoom of 0.81 the window gets extra height and width. Example: recorded width 800
        ' at zoom 0.75 gives 600 + 8 = 608.
        If currentZoomSize < 0.81 Then
            offsets(0) = 10
            offsets(1) = 8
        End If
        allF = topForm
        topForm.Width = CInt((originalSizes(0).width) * currentZoomSize + offsets(1))
        topForm.Height = CInt((originalSizes(0).height) * currentZoomSize + offsets(0))
        ' At zoom 1 the recorded position is restored exactly. Otherwise the window shifts by half
        ' its growth so it grows around its centre. Example: height 600, top 100, zoom 1.2 gives a
        ' growth of 120, half 60, so Top becomes 40; at zoom 0.8 the half is -60 and Top becomes
        ' 160.
        If currentZoomSize = 1 Then
            topForm.Top = originalSizes(0).top
            topForm.Left = originalSizes(0).left
        Else
            temSingle = originalSizes(0).height
            temSingle = 0.5 * (temSingle * currentZoomSize - temSingle)
            topForm.Top = CInt((originalSizes(0).top) - Int(temSingle))
            If topForm.Top < 0 Then topForm.Top = 0
            temSingle = originalSizes(0).width
            temSingle = 0.5 * (temSingle * currentZoomSize - temSingle)
            topForm.Left = CInt((originalSizes(0).left) - Int(temSingle))
            If topForm.Left < 0 Then topForm.Left = 0
        End If
        ' Index i assumes topForm has the same controls in the same order as when slot 0 was
        ' recorded.
        For i = 0 To topForm.Controls.Count - 1                                               'change size for all top form controls 
            topForm.Controls(i).Width = CInt(originalSizes(0).widths(i) * currentZoomSize)
            topForm.Controls(i).Height = CInt(originalSizes(0).heights(i) * currentZoomSize)
            topForm.Controls(i).Font = getChangeFont(topForm.Controls(i).Font, 0, 0, 0)
            topForm.Controls(i).Left = CInt(originalSizes(0).lefts(i) * currentZoomSize)
            topForm.Controls(i).Top = CInt(originalSizes(0).tops(i) * currentZoomSize)
        Next
        i = 1
        ' The search starts at 1 because slot 0 is the top window. If no name matches, f is left as
        ' it is.
        Do While Not found And i <= UBound(originalSizes)
            If UCase(originalSizes(i).formName) = UCase(f.Name) Then
                targetIndex = i
                found = True
            End If
            i = i + 1
        Loop
        ' When no slot matches, f keeps its size, although topForm has already been rescaled
        ' above.
        If found = False Then
            MsgBox("Error")
            Exit Sub
        End If
        f.Width = CInt(originalSizes(targetIndex).width * currentZoomSize)
        f.Height = CInt(originalSizes(targetIndex).height * currentZoomSize)
        ' Direct children are matched to the recorded arrays by position, so adding or reordering
        ' controls after recording shifts every later index.
        For i = 0 To f.Controls.Count - 1
            f.Controls(i).Width = CInt(originalSizes(targetIndex).widths(i) * currentZoomSize)
            f.Controls(i).Height = CInt(originalSizes(targetIndex).heights(i) * currentZoomSize)
            f.Controls(i).Left = CInt(originalSizes(targetIndex).lefts(i) * currentZoomSize)
            f.Controls(i).Top = CInt(originalSizes(targetIndex).tops(i) * currentZoomSize)
            f.Controls(i).Font = getChangeFont(f.Controls(i).Font, targetIndex, 1, i)

            ' A picture box with an image gets a new bitmap of its new size, drawn by stretching a
            ' copy of the current image one pixel past the bitmap on the right and bottom. After
            ' an earlier zoom, that source is the bitmap produced by that zoom.
            If InStr(f.Controls(i).ToString, ".PictureBox") > 0 AndAlso Not CType(f.Controls(i), PictureBox).Image Is Nothing Then
                pb = f.Controls(i)
                a = New Bitmap(pb.Image)
                B = New Bitmap(f.Controls(i).Width, f.Controls(i).Height)
                G = Graphics.FromImage(B)
                G.DrawImage(a, 0, 0, B.Width + 1, B.Height + 1)
                pb.Image = B
                G.Dispose()
                a.Dispose()
            End If
            If f.Controls(i).Controls.Count > 0 Then
                reSizeSubControls(f.Controls(i), targetIndex, 0)
            End If
        Next
        ' getScaled divides by this on the next call to undo the zoom that controls currently
        ' carry.
        previousZoomSize = currentZoomSize
    End Sub
    ''' <summary>
    ''' Chooses a replacement font from a fixed table, keeping the old font's family and bold flag.
    ''' The size step is picked from the zoom and a reference size that depends on mode.
    ''' </summary>
    Function getChangeFont(ByRef cf As Font, targetIndex As Integer, mode As Integer, subIndex As Integer) As Font
        ' Indexes are family (0 or 1), size step 0 to 5 (8.25 to 15.75 points) and style (0 bold,
        ' 1 regular). The table is rebuilt on every call.
        Dim f(1, 5, 1) As Font
        Dim initialFontIndex As Integer
        Dim initialFontStyleIndex As Integer
        Dim changedFontIndex As Integer
        Dim tempSingle As Single
        f(0, 0, 0) = New Font("Times New Roman", 8.25, FontStyle.Bold)
        f(0, 1, 0) = New Font("Times New Roman", 9.75, FontStyle.Bold)
        f(0, 2, 0) = New Font("Times New Roman", 11.25, FontStyle.Bold)
        f(0, 3, 0) = New Font("Times New Roman", 12, FontStyle.Bold)
        f(0, 4, 0) = New Font("Times New Roman", 14.25, FontStyle.Bold)
        f(0, 5, 0) = New Font("Times New Roman", 15.75, FontStyle.Bold)
        f(0, 0, 1) = New Font("Times New Roman", 8.25, FontStyle.Regular)
        f(0, 1, 1) = New Font("Times New Roman", 9.75, FontStyle.Regular)
        f(0, 2, 1) = New Font("Times New Roman", 11.25, FontStyle.Regular)
        f(0, 3, 1) = New Font("Times New Roman", 12, FontStyle.Regular)
        f(0, 4, 1) = New Font("Times New Roman", 14.25, FontStyle.Regular)
        f(0, 5, 1) = New Font("Times New Roman", 15.75, FontStyle.Regular)
        f(1, 0, 0) = New Font("Courier New", 8.25, FontStyle.Bold)
        f(1, 1, 0) = New Font("Courier New", 9.75, FontStyle.Bold)
        f(1, 2, 0) = New Font("Courier New", 11.25, FontStyle.Bold)
        f(1, 3, 0) = New Font("Courier New", 12, FontStyle.Bold)
        f(1, 4, 0) = New Font("Courier New", 14.25, FontStyle.Bold)
        f(1, 5, 0) = New Font("Courier New", 15.75, FontStyle.Bold)
        f(1, 0, 1) = New Font("Courier New", 8.25, FontStyle.Regular)
        f(1, 1, 1) = New Font("Courier New", 9.75, FontStyle.Regular)
        f(1, 2, 1) = New Font("Courier New", 11.25, FontStyle.Regular)
        f(1, 3, 1) = New Font("Courier New", 12, FontStyle.Regular)
        f(1, 4, 1) = New Font("Courier New", 14.25, FontStyle.Regular)
        f(1, 5, 1) = New Font("Courier New", 15.75, FontStyle.Regular)
        ' Family 1 is chosen when the name contains "Courier", else family 0. Style keeps only
        ' bold, so italic or underline on cf is lost.
        If InStr(cf.Name, "Courier") > 0 Then
            initialFontIndex = 1
        Else
            initialFontIndex = 0
        End If
        If cf.Bold = True Then
            initialFontStyleIndex = 0
        Else
            initialFontStyleIndex = 1
        End If
        ' Mode 0 takes the slot's form font size. Mode 1 takes the direct control's fontSizes
        ' entry, or 9.75 when subIndex is negative. Any other mode takes the nested control's
        ' subControls entry.
        If mode = 0 Then
            tempSingle = originalSizes(targetIndex).fontSize
        Else
            If mode = 1 Then
                If subIndex < 0 Then
                    tempSingle = 9.75
                Else
                    tempSingle = originalSizes(targetIndex).fontSizes(subIndex)
                End If
            Else
                tempSingle = originalSizes(targetIndex).subControls(subIndex).fontSize
            End If
        End If
        ' Worked example: at zoom 1.15 a recorded size of 9 gives step 3, 12 points, and a
        ' recorded 11 gives step 4, 14.25 points. At zoom 1.0 a recorded 14 gives step 2, 11.25
        ' points. Any zoom below 0.81 gives 8.25.
        If currentZoomSize < 0.81 Then
            changedFontIndex = 0
        Else
            If currentZoomSize < 1.1 Then
                If tempSingle < 10 Then
                    changedFontIndex = 1
                Else
                    If tempSingle < 12.1 Then
                        changedFontIndex = 3
                    Else
                        changedFontIndex = 2
                    End If
                End If
            Else
                If currentZoomSize < 1.21 Then
                    If tempSingle < 10 Then
                        changedFontIndex = 3    'written 10 but maps to 12
                    Else
                        If tempSingle < 12.1 Then
                            changedFontIndex = 4
                        Else
                            changedFontIndex = 2
                        End If
                    End If
                Else
                    If tempSingle < 10 Then
                        changedFontIndex = 4
                    Else
                        If tempSingle < 12.1 Then
                            changedFontIndex = 5
                        Else
                            changedFontIndex = 3
                        End If
                    End If
                End If
            End If
        End If
        Return f(initialFontIndex, changedFontIndex, initialFontStyleIndex)
    End Function

    ''' <summary>
    ''' Converts a value that carries previousZoomSize into one for currentZoomSize, truncating with
    ''' Int. Example: 50 with previous 1.2 and current 1.0 gives 41.67, returned as 41.
    ''' </summary>
    Private Function getScaled(ByVal x As Integer) As Integer
        temSingle = x / previousZoomSize
        temSingle = temSingle * currentZoomSize
        temInteger = Int(temSingle)
        Return temInteger
    End Function
End Class
