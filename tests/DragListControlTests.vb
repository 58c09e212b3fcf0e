''' <summary>
''' Checks DragListControl on its own, without a message loop. It covers how CurrentIndex is clamped
''' and reported as Items change, how MinimumSize follows the font, and how the arrow and the
''' disabled look come out when drawn into a bitmap.
''' </summary>
Public Class DragListControlTests
    <Fact>
    Public Sub ItemsAndCurrentIndexStayWithinTheListAndChangesAreReportedOnce()
        Using L As New DragListControl
            Dim Changes As Integer
            AddHandler L.CurrentIndexChanged, Sub() Changes += 1
            L.Items = {"a", "b", "c"}
            ' With three items, 9 is clamped to the last index, 2, and setting Items plus this
            ' index raises exactly one change event.
            L.CurrentIndex = 9
            Assert.Equal({2, 1}, {L.CurrentIndex, Changes})
            ' Setting the index it already holds raises no event, so after -4 is clamped to 0 the
            ' count is only 2.
            L.CurrentIndex = 2
            L.CurrentIndex = -4
            Assert.Equal({0, 2}, {L.CurrentIndex, Changes})
            Assert.Equal("a", L.CurrentItem)

            L.CurrentIndex = 2
            ' Shrinking the list to two items pulls index 2 back to 1, the new last item.
            L.Items = {"x", "y"}
            Assert.Equal("y", L.CurrentItem)
            ' An empty list leaves no valid index, so the index is -1 and the item is null.
            L.Items = New Object() {}
            Assert.Equal(-1, L.CurrentIndex)
            Assert.Null(L.CurrentItem)
            ' Filling an empty list again selects the first item, index 0.
            L.Items = {"p", "q"}
            Assert.Equal("p", L.CurrentItem)
        End Using
    End Sub

    <Fact>
    Public Sub ALargerFontGivesALargerMinimumSize()
        Using L As New DragListControl
            Dim Before As Size = L.MinimumSize
            L.Font = New Font(L.Font.FontFamily, L.Font.Size * 3)
            Assert.True(L.MinimumSize.Width > Before.Width AndAlso L.MinimumSize.Height > Before.Height)
        End Using
    End Sub

    <Fact>
    Public Sub ArrowColourAndTheDisabledOverlayShowInThePixels()
        Using L As New DragListControl With {.Size = New Size(100, 60), .ArrowColor = Color.Red, .ArrowWidth = 4}
            Dim Tip As Func(Of Color) = Function()
                                            Using B As New Bitmap(L.Width, L.Height)
                                                L.DrawToBitmap(B, New Rectangle(Point.Empty, L.Size))
                                                ' This pixel is 3 px down from the top at the
                                                ' centre, where the upper arrow is expected to be
                                                ' drawn.
                                                Return B.GetPixel(L.Width \ 2, 3)
                                            End Using
                                        End Function
            Assert.Equal(Color.Red.ToArgb, Tip().ToArgb)
            L.Enabled = False
            ' When the control is disabled, the same pixel is red taken halfway to white.
            Assert.Equal(Color.FromArgb(255, 128, 128).ToArgb, Tip().ToArgb)
        End Using
    End Sub
End Class
