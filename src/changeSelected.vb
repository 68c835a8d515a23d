''' <summary>
''' Shows one check box per item so the user can choose which items count in the analysis, then
''' writes those choices back to each item's onFlag. setFixInputFormat must run before the form
''' loads, because Load sizes and builds the boxes from numItems and ticks them from the current
''' onFlag values. exitButton saves the ticks only when at least two are checked, while quitButton
''' closes without saving.
''' </summary>
Public Class changeSelected
    Dim numItems, counter As Integer
    Dim itemChecks() As CheckBox

    ''' <summary>
    ''' Call before showing the form, since Load sizes everything from numItems; lastItemIndex is
    ''' the highest index, so 39 gives 40 boxes.
    ''' </summary>
    Public Sub setFixInputFormat(ByVal lastItemIndex As Integer)
        numItems = lastItemIndex + 1
    End Sub

    Private Sub changeSelected_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim column, row, offsetCheckWidth, offsetCheckHeight, leftStart, topStart, numColumns, itemsInColumn, itemCounter As Integer
        ' If setFixInputFormat was never called, numItems is zero, this gives an empty array and
        ' no boxes are drawn.
        ReDim itemChecks(numItems - 1)
        offsetCheckWidth = 54
        offsetCheckHeight = 19
        leftStart = 0
        topStart = 0
        Panel1.Controls.Clear()
        ' Despite its name, this holds rows per column: panel height over the 20.9-pixel row
        ' pitch, rounded to an Integer, so a 209-pixel panel gives 10.
        numColumns = Panel1.Height / (offsetCheckHeight * 1.1)
        itemsInColumn = 1
        column = 1
        For itemCounter = 0 To numItems - 1
            itemChecks(itemCounter) = New CheckBox
            itemChecks(itemCounter).Width = offsetCheckWidth
            itemChecks(itemCounter).Height = offsetCheckHeight
            If items(itemCounter).onFlag = 1 Then
                itemChecks(itemCounter).Checked = True
            Else
                itemChecks(itemCounter).Checked = False
            End If
            ' The first box of each column is placed by column number, 69 pixels (15 + 54) apart;
            ' each later box sits 20.9 pixels below the one before.
            If itemsInColumn = 1 Then
                itemChecks(itemCounter).Left = leftStart + (column - 1) * (15 + offsetCheckWidth)
                itemChecks(itemCounter).Top = topStart
            Else
                itemChecks(itemCounter).Left = itemChecks(itemCounter - 1).Left
                itemChecks(itemCounter).Top = itemChecks(itemCounter - 1).Top + 1.1 * offsetCheckHeight
            End If
            itemChecks(itemCounter).Text = itemCounter + 1
            itemChecks(itemCounter).Visible = True
            Panel1.Controls.Add(itemChecks(itemCounter))
            itemsInColumn = itemsInColumn + 1
            ' The counter starts at 1 and is bumped after each box, so the reset comes after
            ' numColumns - 1 boxes; with 10, each column holds 9 items.
            If itemsInColumn = numColumns Then
                itemsInColumn = 1
                column = column + 1
            End If
        Next itemCounter
    End Sub

    Private Sub exitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitButton.Click
        Dim onCount, counter As Integer
        onCount = 0

        For counter = 0 To numItems - 1
            If itemChecks(counter).Checked Then
                onCount = onCount + 1
            End If
        Next counter

        ' With fewer than two ticked, no onFlag changes and the form stays open.
        If onCount < 2 Then
            MsgBox("Minimum number of items for analysis is 2 or more ")
        Else
            For counter = 0 To numItems - 1
                item = items(counter)
                If itemChecks(counter).Checked Then
                    item.onFlag = 1
                Else
                    item.onFlag = 0
                End If
                items(counter) = item
            Next counter
            Me.Close()      'dispose the window
        End If
    End Sub

    ''' <summary>
    ''' Closes without touching any onFlag.
    ''' </summary>
    Private Sub quitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quitButton.Click
        Me.Close()      'dispose the window
    End Sub
End Class
