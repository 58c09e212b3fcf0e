''' <summary>
''' Drives Form1 through its DragListControls the way a user would, and checks the results. Real
''' pointer moves, clicks and keys are sent through Xdo while a message loop runs. The tests check
''' the resulting CurrentIndex values, the items each list is filled with, and the form's title,
''' border and back colour, which follow the chosen items. Most tests use the four-item DLCString
''' list, whose last index is 3.
''' </summary>
Public Class Form1Tests
    <Fact>
    Public Sub MainFormOpensWithTheListsFilled()
        ' The form is built the way application startup builds it: MyApplication is created
        ' through its non-public constructor, OnCreateMainForm is invoked by reflection, and then
        ' MainForm is read.
        Dim App As Object = Activator.CreateInstance(GetType(Form1).Assembly.GetType("DragListExample.My.MyApplication"), True)
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        App.GetType.GetMethod("OnCreateMainForm", Flags).Invoke(App, Nothing)
        Using F As Form1 = CType(App.GetType.GetProperty("MainForm", Flags).GetValue(App), Form1)
            F.Show()
            Dim Hours As Array = List(F, "DlcHours").Items
            Assert.Equal({24, "00 Am", "12 Pm", "11 Pm"}, {Hours.Length, Hours.GetValue(0), Hours.GetValue(12), Hours.GetValue(23)})
            Assert.Equal(Enumerable.Range(0, 60).Select(Function(M) M.ToString("00")), List(F, "DLCMinutes").Items.Cast(Of String))
            Assert.Equal({"First Element", "Second Element", "Third Element", "Fourth Element"}, List(F, "DLCString").Items.Cast(Of String))
            Assert.Equal([Enum].GetValues(GetType(FormBorderStyle)).Cast(Of Object), List(F, "DLCObjects1").Items.Cast(Of Object))
            Assert.Equal({"Red", "Green", "Blue", "Yellow"}, List(F, "DLCObjects2").Items.Cast(Of Object).Select(Function(C) C.ToString))
            Assert.Equal(Enumerable.Range(0, 1000), List(F, "DLCAThousand").Items.Cast(Of Integer))
        End Using
    End Sub

    <Fact>
    Public Sub ClicksAboveAndBelowStepAndWrapWhileTheMiddleDoesNothing()
        Using F As Form1 = ShownForm1()
            Dim L As DragListControl = List(F, "DLCString")
            ' This is the top of the middle row when the current item is centred vertically. For
            ' example, a height of 60 and a row height of 16 give 22.
            Dim ItemTop As Integer = (L.Height - RowHeight(L)) \ 2
            Dim Seen As New List(Of Integer)
            ' The upper arrow, the middle, the item's top and bottom 20%, the lower arrow.
            For Each Y As Integer In {2, L.Height \ 2, ItemTop + 1, ItemTop + RowHeight(L) - 2, L.Height - 2}
                Xdo("mousemove " & At(L, Y) & " click 1")
                Seen.Add(L.CurrentIndex)
            Next
            ' The upper arrow and the item's top part step back one row, and the lower arrow and
            ' bottom part step forward. Both ends wrap, so the sequence reads 3, 3, 2, 3, 0.
            Assert.Equal({3, 3, 2, 3, 0}, Seen)

            L.Items = New Object() {}
            ' With no items, a click on the arrow leaves the index at -1 instead of wrapping.
            Xdo("mousemove " & At(L, 2) & " click 1")
            Assert.Equal(-1, L.CurrentIndex)
        End Using
    End Sub

    <Fact>
    Public Sub UpAndDownKeysStepAndWrap()
        Using F As Form1 = ShownForm1()
            Dim L As DragListControl = List(F, "DLCString")
            L.Focus()
            Dim Seen As New List(Of Integer)
            For Each Key As String In {"Up", "Down", "Down"}
                Xdo("key " & Key)
                Seen.Add(L.CurrentIndex)
            Next
            ' Up wraps to the last index, 3; Down then wraps from 3 to 0 and steps on to 1.
            Assert.Equal({3, 0, 1}, Seen)
        End Using
    End Sub

    <Fact>
    Public Sub DragMovesByTheRowsDraggedAndWrapsPastEitherEnd()
        Using F As Form1 = ShownForm1()
            Dim L As DragListControl = List(F, "DLCString")
            L.CurrentIndex = 3
            ' Dragging two rows up moves the index back by two, from 3 to 1, and dragging two rows
            ' down moves it forward again.
            Drag(L, 2)
            Assert.Equal(1, L.CurrentIndex)
            Drag(L, -2)
            Assert.Equal(3, L.CurrentIndex)
        End Using
    End Sub

    <Fact>
    Public Sub EscapeDuringADragKeepsTheItemAfterTheRelease()
        Using F As Form1 = ShownForm1()
            Dim L As DragListControl = List(F, "DLCString")
            L.CurrentIndex = 3
            ' Escape before the release cancels the drag, so the index stays at 3 instead of
            ' moving to 1.
            Drag(L, 2, Escape:=True)
            Assert.Equal(3, L.CurrentIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ChosenItemsSetTitleBorderAndBackColour()
        Using F As Form1 = ShownForm1()
            List(F, "DLCString").CurrentIndex = 2
            Dim Borders As DragListControl = List(F, "DLCObjects1")
            ' DLCObjects1 holds the FormBorderStyle values, so the index is looked up by value
            ' rather than written in.
            Borders.CurrentIndex = Array.IndexOf(Borders.Items, FormBorderStyle.FixedToolWindow)
            ' Index 2 is Blue here and "Third Element" in DLCString, which the assertions below
            ' expect.
            List(F, "DLCObjects2").CurrentIndex = 2
            Assert.Equal("Third Element", F.Text)
            Assert.Equal(FormBorderStyle.FixedToolWindow, F.FormBorderStyle)
            Assert.Equal(Color.Blue, F.BackColor)
        End Using
    End Sub
End Class
