Imports System.ComponentModel
Imports System.Drawing.Drawing2D


''' <summary>
''' Slot 0 of originalSizes holds the main window (topForm) and slots 1 onward hold every other form
''' found in the assembly. Resizing works from these stored sizes times currentZoomSize, so matched
''' controls come out the same whatever zoom they were at before.
''' </summary>
Public Class ClassReSize
    ' this class is used to resize controls on the form

    Public originalSizes() As orginalType

    Public Structure subControlType
        Dim accessibleName As String
        Dim subControlName As String
        Dim width As Integer
        Dim height As Integer
        Dim top As Integer
        Dim left As Integer
        Dim fontSize As Single
    End Structure
    Public Structure orginalType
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
    ''' Children are matched by name against the form's flat subControls list, which holds every
    ''' recorded descendant of that form. A child with no record is scaled from its current size by
    ''' getScaled instead.
    ''' </summary>
    Private Sub reSizeSubControls(ByRef c As Control, targetIndex As Integer, ByVal startingIndex As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim subIndex As Integer
        Dim pictureControl As Control
        Dim found As Boolean

        On Error GoTo errorSubText
        For i = 0 To c.Controls.Count - 1 ' for each control
            found = False
            j = 0
            ' The first record with the same name wins, so a later control sharing that name is
            ' given the first one's stored size and font.
            Do While Not found And j <= UBound(originalSizes(targetIndex).subControls) ' control names are not always unique
                If c.Controls(i).Name = originalSizes(targetIndex).subControls(j).subControlName Then '       search for the correct one
                    subIndex = j ' record index
                    found = True
                End If
                j += 1
            Loop
            If Not found Then
                ' this occurs with the status strip, tabcontrol, control added using the IDE and form controls
                c.Controls(i).Font = getChangeFont(c.Controls(i).Font, 0, 1, -1) ' get a resized font this control, but the size may not have changed
                c.Controls(i).Width = getScaled(c.Controls(i).Width) ' resize the Width
                c.Controls(i).Height = getScaled(c.Controls(i).Height) ' resize the Height
                c.Controls(i).Left = getScaled(c.Controls(i).Left) ' change its Left coordinate
                c.Controls(i).Top = getScaled(c.Controls(i).Top) + 2 ' change the Top coordinate
            Else
                ' other controls which are resizable
                c.Controls(i).Width = originalSizes(targetIndex).subControls(subIndex).width * currentZoomSize ' resize the Width
                c.Controls(i).Height = originalSizes(targetIndex).subControls(subIndex).height * currentZoomSize ' resize the Height
                c.Controls(i).Left = originalSizes(targetIndex).subControls(subIndex).left * currentZoomSize ' change its Left coordinate
                c.Controls(i).Top = originalSizes(targetIndex).subControls(subIndex).top * currentZoomSize ' change the Top coordinate
                c.Controls(i).Font = getChangeFont(c.Controls(i).Font, targetIndex, 2, subIndex) ' this calls for a different method of resizing
                startingIndex += 1
            End If
            ' The type is found from ToString text, and a Label's ToString includes its text, so a
            ' label can match as well; reSizePicture tolerates that.
            If InStr(UCase(c.Controls(i).ToString), ".PICTUREBOX") > 0 Then ' its a PictureBox
                pictureControl = c.Controls(i) ' get the picture object

                ' this reassigns its image, which forces it to be reshown at a different scale
                reSizePicture(pictureControl)
            End If


            ' Descendants use the same targetIndex because all of a form's nested controls share
            ' one list.
            If c.Controls(i).Controls.Count > 0 Then ' there is a subcontrol which could also be resized (and which may contain further subcontrols)
                reSizeSubControls(c.Controls(i), targetIndex, startingIndex)
            End If
        Next i
        If c.Name = "classifyPanel" Then
            Dim ctrls(c.Controls.Count - 1) As Control
            ' The copy has to be taken before Clear empties the collection. Re-adding in array
            ' order gives each child its old index back.
            c.Controls.CopyTo(ctrls, 0)
            c.Controls.Clear()
            For i = 0 To UBound(ctrls)
                c.Controls.Add(ctrls(i))
            Next
        End If
        Exit Sub
errorSubText:
888:    MsgBox("ClassReSize:ReSizeSubControls::" & Err.Description)
    End Sub
    ''' <summary>
    ''' A control that is not a PictureBox, or that has no image, throws here and is left unchanged.
    ''' </summary>
    Private Sub reSizePicture(ByRef controlObject As Control)
        Dim p As PictureBox = TryCast(controlObject, PictureBox) ' this accesses the image property
        Dim img As Bitmap
        ' the error handeler is because Braille symbols are often used in label text, which can have the same appearance as a PictureBox
        Try
            ' The image is rebuilt from the one currently shown, not from a stored original, so
            ' each zoom resamples the previous result.
            img = New Bitmap(p.Image)
            ' reassigns its image which forces it to be reshown at a different scale
            p.Image = SizeImage(img, controlObject.Width, controlObject.Height)
            img.Dispose()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The image is stretched to exactly width by height, so its aspect ratio is not kept. A width
    ''' or height of 0 makes New Bitmap throw.
    ''' </summary>
    Private Function SizeImage(ByVal img As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim g As Graphics
        Dim resizedImage As New Bitmap(width, height)

        g = Graphics.FromImage(resizedImage)
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        g.DrawImage(img, 0, 0, width, height)
        g.Dispose()

        Return resizedImage
    End Function
    ''' <summary>
    ''' recordOriginalSizes must have run first. Stored values are looked up by control position, so
    ''' each form's control count and order must match those at recording. The main window is
    ''' resized before f.
    ''' </summary>
    Public Sub resizeForm(ByRef f As Form)
        Dim formIndex As Integer
        Dim i As Integer
        Dim leftMod As Single
        Dim originalTopLeftX As Integer
        Dim originalTopLeftY As Integer
        Dim newTopLeftX As Integer
        Dim newTopLeftY As Integer
        Dim found As Boolean
        Dim offsets(1) As Single
        On Error GoTo ResizeTextFormError

        found = False
        offsets(0) = 0
        offsets(1) = 0
        ' Below 81% zoom the window gets 8 extra pixels of width and 10 of height. For example,
        ' 800x600 at 0.75 becomes 608x460.
        If currentZoomSize < 0.81 Then
            offsets(0) = 10
            offsets(1) = 8
        End If

        With topForm ' the frames and panels are given priority here as w/o them the child forms are positioned oddly
            ' to ensure that the child forms are reopened with there central point in the same position as the previous one
            originalTopLeftX = originalSizes(0).left + Int(0.5 * originalSizes(0).width)
            originalTopLeftY = originalSizes(0).top + Int(0.5 * originalSizes(0).height)
            newTopLeftX = .Left + Int(0.5 * .Width)
            newTopLeftY = .Top + Int(0.5 * .Height)
            .Width = originalSizes(0).width * currentZoomSize + offsets(1)
            .Height = originalSizes(0).height * currentZoomSize + offsets(0)
            ' this form is never resized when the arrowkeys are used (its BorderStyle is FixedSingle), so the original position is restored
            ' otherwisw the Console appears off centre on the screen
            ' NOTE ZoomMagnify and ZoomReduce only change the size of the control set
            If currentZoomSize = 1.0 Then
                .Top = originalSizes(0).top
                .Left = originalSizes(0).left
            Else
                leftMod = originalSizes(0).height
                ' For a height of 600 at zoom 1.2: 0.5 * (720 - 600) = 60, so Top is raised by 60
                ' plus the offset. The same variable is then reused for the width.
                leftMod = 0.5 * (leftMod * currentZoomSize - leftMod) ' only half the extra space because the form is expanding out in both directions
                .Top = originalSizes(0).top - Int(leftMod) + (newTopLeftY - originalTopLeftY)
                ' Only the top and left edges are clamped; nothing keeps the right or bottom edge
                ' on screen.
                If .Top < 0 Then .Top = 0 ' prevent window going off the top
                leftMod = originalSizes(0).width
                leftMod = 0.5 * (leftMod * currentZoomSize - leftMod) ' only half the extra space because the form is expanding out in both directions
                .Left = originalSizes(0).left - Int(leftMod) + +(newTopLeftX - originalTopLeftX)
                If .Left < 0 Then .Left = 0 ' prevent window going off the left
            End If
            ' If the window has more controls than were recorded, the index runs past the arrays
            ' and control jumps to the error handler, so f is not resized.
            For i = 0 To .Controls.Count - 1 ' for each control
                .Controls(i).Width = originalSizes(0).widths(i) * currentZoomSize
                .Controls(i).Height = originalSizes(0).heights(i) * currentZoomSize
                .Controls(i).Font = getChangeFont(topForm.Controls(i).Font, 0, 0, 0)
                .Controls(i).Left = originalSizes(0).lefts(i) * currentZoomSize
                .Controls(i).Top = originalSizes(0).tops(i) * currentZoomSize
            Next
        End With
        i = 1
        ' The search starts at 1 because slot 0 has no formName. Names are compared without regard
        ' to case.
        Do While Not found And i <= UBound(originalSizes) ' locate the index for the form being resized
            If UCase(originalSizes(i).formName) = UCase(f.Name) Then
                formIndex = i
                found = True
            End If
            i += 1
        Loop
        ' After this message f is left as it is: no record of it was made.
        If Not found Then
            MsgBox("ReSizeFormError")
            Exit Sub
        End If
        With f ' the target form
            .Width = originalSizes(formIndex).width * currentZoomSize
            .Height = originalSizes(formIndex).height * currentZoomSize
            For i = 0 To f.Controls.Count - 1
                ' the size of the font is only reduced for some controls: those which have a sub-control with text other than a Groupbox
                .Controls(i).Width = originalSizes(formIndex).widths(i) * currentZoomSize
                .Controls(i).Height = originalSizes(formIndex).heights(i) * currentZoomSize
                .Controls(i).Left = originalSizes(formIndex).lefts(i) * currentZoomSize
                .Controls(i).Top = originalSizes(formIndex).tops(i) * currentZoomSize
                .Controls(i).Font = getChangeFont(f.Controls(i).Font, formIndex, 1, i)
                If InStr(UCase(f.Controls(i).ToString), ".PICTUREBOX") > 0 Then ' PictureBox control
                    reSizePicture(.Controls(i))
                End If
                If .Controls(i).Controls.Count > 0 Then
                    reSizeSubControls(.Controls(i), formIndex, 0)
                End If
            Next
        End With

        ' This is updated only after every getScaled call, so getScaled always converts from the
        ' zoom in effect before this call. If an error occurs earlier, it keeps its old value.
        previousZoomSize = currentZoomSize
        Exit Sub
ResizeTextFormError:
888:    MsgBox("ClassReSize:ResizeForm::" & Err.Description)
    End Sub

    ''' <summary>
    ''' Mode 0 uses the form's fontSize, mode 1 uses fontSizes(subIndex) (or 9.75 when subIndex is
    ''' negative), and any other mode uses subControls(subIndex). Fonts whose name contains
    ''' MICROSOFT come back unchanged. All others become Courier New or Times New Roman, and only
    ''' Bold, or Bold with Italic, survives; Italic alone and Underline become Regular.
    ''' </summary>
    Public Function getChangeFont(ByRef cf As Font, targetIndex As Integer, mode As Integer, subIndex As Integer) As Font
        Dim fSize As Single
        Dim name As String
        Dim style1 As FontStyle
        Dim dataSize As Single

        ' 0: font with an index
        ' 1: sub-control/font with no index

        On Error GoTo getChangeFontError
        If InStr(UCase(cf.Name), "MICROSOFT") > 0 Then Return cf
        ' some fonts are not monospaced: "Courier New" being the most unusual. The other fonts used in console text are monospaced


        If InStr(UCase(cf.Name), "COURIER") > 0 Then
            name = "Courier New" ' these should be monospaced
        Else
            name = "Times New Roman" ' these ate not necessarily monospaced
        End If
        If cf.Bold Then
            style1 = FontStyle.Bold
        Else
            style1 = FontStyle.Regular
        End If
        If cf.Bold And cf.Italic Then style1 = FontStyle.Bold Or FontStyle.Italic
        If mode = 0 Then
            dataSize = originalSizes(targetIndex).fontSize
        Else
            If mode = 1 Then
                If subIndex < 0 Then
                    dataSize = 9.75
                Else
                    dataSize = originalSizes(targetIndex).fontSizes(subIndex)
                End If
            Else
                dataSize = originalSizes(targetIndex).subControls(subIndex).fontSize
            End If
        End If
        ' Below 81% the size is 85% of the stored one; above that it snaps to fixed steps. For
        ' example, a stored 11 becomes 12 at 100%, 14.25 at 120% and 15.75 at 150%. Sizes past the
        ' top step fall back to 11.25 or 12.
        If currentZoomSize < 0.81 Then
            fSize = 0.85 * dataSize
        Else
            If currentZoomSize < 1.1 Then ' {-...-80%...-100%}
                If dataSize < 10.0# Then
                    fSize = 9.75
                Else
                    If dataSize < 12.1 Then
                        fSize = 12
                    Else
                        If dataSize < 14.3 Then
                            fSize = 14.25
                        Else
                            If dataSize < 16 Then
                                fSize = 15.75
                            Else
                                fSize = 11.25
                            End If
                        End If
                    End If
                End If
            Else ' {-...-120%...-...}
                If currentZoomSize < 1.21 Then
                    If dataSize < 10.0# Then ' {-80-...-100%...-120}
                        fSize = 12
                    Else
                        If dataSize < 16 Then
                            fSize = 14.25
                        Else
                            If dataSize < 18.1 Then
                                fSize = 15.75
                            Else
                                fSize = 11.25
                            End If
                        End If
                    End If
                Else
                    If dataSize < 10.0# Then ' {-120-...-200%...-...}
                        fSize = 14.25
                    Else
                        If dataSize < 12.1 Then
                            fSize = 15.75
                        Else
                            If dataSize < 15 Then
                                fSize = 15.75
                            Else
                                If dataSize < 18.1 Then
                                    fSize = 18
                                Else
                                    fSize = 12
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return New Font(name, fSize, style1)
' After the message the function returns Nothing.
getChangeFontError:
888:    MsgBox("ClassResize:GetChangeFont::" & Err.Description)
    End Function

    ''' <summary>
    ''' For example, a width of 120 going from zoom 1.0 to 1.2 gives 144. Int truncates, so repeated
    ''' steps can lose a pixel each time. previousZoomSize must be non-zero.
    ''' </summary>
    Private Function getScaled(x As Integer) As Integer
        Dim n As Single
        n = x / previousZoomSize
        n *= currentZoomSize
        Return Int(n)
    End Function

    ''' <summary>
    ''' Appends a record for each child of c to the form's flat list, then recurses depth-first, so
    ''' the list ends up holding every descendant.
    ''' </summary>
    Private Sub recurseControls(ByRef c As Control, targetIndex As Integer)
        Dim j As Integer
        Dim k As Integer
        Dim index As Integer
        On Error GoTo recurseControlsError

        k = UBound(originalSizes(targetIndex).subControls) ' size of the subControls array
        j = c.Controls.Count ' number of controls in the status quo
        ' A list with one slot is treated as unused and filled from slot 0. For example, 3
        ' children give slots 0 to 2; a later call with 4 children extends the list to slot 6 and
        ' writes slots 3 to 6.
        If k = 0 Then ' subControl arrays are initially of size 1
            index = 0
            ReDim Preserve originalSizes(targetIndex).subControls(k + j - 1)
        Else ' more controls in the statis quo than ever before
            ReDim Preserve originalSizes(targetIndex).subControls(k + j)
            index = k + 1 ' the new part of the array starts here
        End If
        For k = 0 To c.Controls.Count - 1 ' for each control in the status quo
            originalSizes(targetIndex).subControls(index + k).width = c.Controls(k).Width
            originalSizes(targetIndex).subControls(index + k).height = c.Controls(k).Height
            originalSizes(targetIndex).subControls(index + k).top = c.Controls(k).Top
            originalSizes(targetIndex).subControls(index + k).left = c.Controls(k).Left
            originalSizes(targetIndex).subControls(index + k).subControlName = c.Controls(k).Name
            originalSizes(targetIndex).subControls(index + k).fontSize = c.Controls(k).Font.Size

            If c.Controls(k).Controls.Count > 0 Then ' there is a subcontrol which could also be resized (and endless loop if this condition is lacking because it will never end)
                recurseControls(c.Controls(k), targetIndex)
            End If
        Next
        Exit Sub


recurseControlsError:
888:    MsgBox("ClassResize:recurseControls::" & Err.Description)
    End Sub

    ''' <summary>
    ''' This must run while forms are at design size and zoom is 1. Every type whose direct base
    ''' type is Form is instantiated with its parameterless constructor to read its sizes.
    ''' </summary>
    Public Sub recordOriginalSizes(ByRef tF As Form)
        Dim frm As Form
        Dim formsList As New List(Of Form)
        Dim t As Type = Type.GetType("System.Windows.Forms.Form")
        Dim i As Integer
        Dim n As Integer
        Dim types() As Type
        Dim thisType As Type

        ' The flag is set before recording, so it stays True even if recording stops partway.
        originalSizesLoaded = True
        ' ReDim without Preserve discards all earlier records.
        ReDim originalSizes(0) ' original wrapper
        originalSizes(0).width = tF.Width
        originalSizes(0).height = tF.Height
        originalSizes(0).left = tF.Left
        originalSizes(0).top = tF.Top
        originalSizes(0).fontSize = tF.Font.Size
        ReDim originalSizes(0).subControls(0)
        ReDim originalSizes(0).widths(tF.Controls.Count - 1)
        ReDim originalSizes(0).heights(tF.Controls.Count - 1)
        ReDim originalSizes(0).lefts(tF.Controls.Count - 1)
        ReDim originalSizes(0).tops(tF.Controls.Count - 1)
        For i = 0 To tF.Controls.Count - 1
            originalSizes(0).widths(i) = tF.Controls(i).Width
            originalSizes(0).heights(i) = tF.Controls(i).Height
            originalSizes(0).lefts(i) = tF.Controls(i).Left
            originalSizes(0).tops(i) = tF.Controls(i).Top
            If tF.Controls(i).Controls.Count > 1 Then
                recurseControls(tF.Controls(i), 0)
            End If
        Next
        n = 0
        types = tF.GetType.Assembly.GetTypes ' pick up all the forms in the Assembly
        For Each thisType In types
            If Not thisType Is Nothing And thisType.Name <> "IFilter" And thisType.Name <> "IClassFactory" Then
                Try

                    If Not thisType.BaseType Is Nothing AndAlso thisType.BaseType.ToString = "System.Windows.Forms.Form" Then ' use BaseType to find all forms

                        frm = CType(Activator.CreateInstance(thisType), Form)
                        ' An unnamed form takes its type name so resizeForm can find it by name.
                        If Len(frm.Name) = 0 Then
                            frm.Name = thisType.Name
                            MsgBox(frm.Name)
                        End If
                        ' topForm is skipped here because it already occupies slot 0.
                        If UCase(frm.Name) <> UCase("topForm") Then
                            n += 1
                            ReDim Preserve originalSizes(n)
                            originalSizes(n).formName = frm.Name
                            originalSizes(n).height = frm.Height
                            originalSizes(n).width = frm.Width
                            originalSizes(n).fontSize = frm.Font.Size
                            ReDim originalSizes(n).widths(frm.Controls.Count - 1)
                            ReDim originalSizes(n).heights(frm.Controls.Count - 1)
                            ReDim originalSizes(n).lefts(frm.Controls.Count - 1)
                            ReDim originalSizes(n).tops(frm.Controls.Count - 1)
                            ' This one empty slot lets UBound work in recurseControls and
                            ' reSizeSubControls before anything has been recorded.
                            ReDim originalSizes(n).subControls(0)
                            ReDim originalSizes(n).fontSizes(frm.Controls.Count - 1)
                            For i = 0 To frm.Controls.Count - 1
                                originalSizes(n).widths(i) = frm.Controls(i).Width
                                originalSizes(n).heights(i) = frm.Controls(i).Height
                                originalSizes(n).tops(i) = frm.Controls(i).Top
                                originalSizes(n).lefts(i) = frm.Controls(i).Left
                                originalSizes(n).fontSizes(i) = frm.Controls(i).Font.Size
                                If frm.Controls(i).Controls.Count > 1 Then
                                    recurseControls(frm.Controls(i), n)
                                End If
                            Next
                            frm.Dispose()
                        End If
                    End If
                Catch ex As Exception
                    ' A form whose constructor or recording fails gets no slot, and resizeForm
                    ' will later report it as not found.
                    MsgBox(thisType.Name & " " & n)
                End Try
            End If
        Next
    End Sub

End Class
