''' <summary>
''' Fills six list controls with different kinds of items when the form loads: fixed strings,
''' generated numbers, enum values and colour objects. When the current index changes on three of
''' them, the chosen item becomes the window title, the border style or the background colour. Each
''' handler turns CurrentItem back into the type that Load put into that control's Items.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Pairs a display name with a colour; ToString returns Descr, so anything showing the item as
    ''' text shows the name instead of the class name.
    ''' </summary>
    Private Class AClass
        Public Property Descr As String
        Public Property Value As Color

        Public Overrides Function ToString() As String
            Return Descr
        End Function
    End Class

    ''' <summary>
    ''' These four entries become DLCObjects2's items, and its handler casts them back to AClass.
    ''' </summary>
    Private MyArray() As AClass = New AClass() {(New AClass() With {.Descr = "Red", .Value = Drawing.Color.Red}),
                                                (New AClass() With {.Descr = "Green", .Value = Drawing.Color.Green}),
                                                (New AClass() With {.Descr = "Blue", .Value = Drawing.Color.Blue}),
                                                (New AClass() With {.Descr = "Yellow", .Value = Drawing.Color.Yellow})}

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index i holds hour i in twelve-hour form, e.g. index 13 is "01 Pm".
        Me.DlcHours.Items = {"00 Am",
                              "01 Am",
                              "02 Am",
                              "03 Am",
                              "04 Am",
                              "05 Am",
                              "06 Am",
                              "07 Am",
                              "08 Am",
                              "09 Am",
                              "10 Am",
                              "11 Am",
                              "12 Pm",
                              "01 Pm",
                              "02 Pm",
                              "03 Pm",
                              "04 Pm",
                              "05 Pm",
                              "06 Pm",
                              "07 Pm",
                              "08 Pm",
                              "09 Pm",
                              "10 Pm",
                              "11 Pm"}
        ' The "00" format pads to two digits, so 5 becomes "05"; the range gives 60 entries, 0 to
        ' 59.
        Me.DLCMinutes.Items = Enumerable.Range(0, 60).Select(Function(x) x.ToString("00")).ToArray()
        ' These items are Integers 0 to 999, not strings.
        Me.DLCAThousand.Items = Enumerable.Range(0, 1000).ToArray()
        Me.DLCString.Items = {"First Element", "Second Element", "Third Element", "Fourth Element"}
        Me.DLCObjects1.Items = [Enum].GetValues(GetType(System.Windows.Forms.FormBorderStyle))
        Me.DLCObjects2.Items = Me.MyArray
    End Sub

    Private Sub DLCString_CurrentIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLCString.CurrentIndexChanged
        Me.Text = Me.DLCString.CurrentItem.ToString()
    End Sub

    Private Sub DLCObjects1_CurrentIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLCObjects1.CurrentIndexChanged
        ' CurrentItem comes back as Object; it is converted implicitly to FormBorderStyle.
        Me.FormBorderStyle = Me.DLCObjects1.CurrentItem
    End Sub

    Private Sub DLCObjects2_CurrentIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLCObjects2.CurrentIndexChanged
        ' The cast succeeds only because DLCObjects2 holds only AClass entries from MyArray.
        Me.BackColor = CType(Me.DLCObjects2.CurrentItem, AClass).Value
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class
