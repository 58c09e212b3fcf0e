' Shows one item of an array at a time and lets the user change it by clicking above or below the
' middle of the item, by pressing Up or Down, or by dragging vertically through a pop-up list. A
' child picture box draws the current item, and the control's own surface draws the chevron
' arrows, the focus border and the disabled overlay around it. Clicks and keys step CurrentIndex
' with wrap-around and start a short slide animation. A drag opens a dropdown holding a second
' picture box, and the shared 10 ms timer turns mouse travel into a scroll offset until the button
' is released, when that offset picks the new index. IsDragging selects which of these two jobs
' each timer tick does.
Option Explicit On
Option Strict On

Imports System.ComponentModel

<DebuggerDisplay("Drag List Control")>
Public Class DragListControl
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Holds only the current item and is kept centred vertically in the control; the bands of the
    ''' control above and below it hold the arrows.
    ''' </summary>
    Private WithEvents PctCurrentItem As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Paints the scrolling list during a drag; it is hosted inside the dropdown through PopUpHost,
    ''' not added to Controls.
    ''' </summary>
    Private WithEvents PctItemList As System.Windows.Forms.PictureBox
    Private WithEvents PopUpD As System.Windows.Forms.ToolStripDropDown
    Private PopUpHost As System.Windows.Forms.ToolStripControlHost
    ''' <summary>
    ''' Drives both the step slide animation and the polling of the mouse during a drag.
    ''' </summary>
    Private WithEvents Tmr As New System.Windows.Forms.Timer With {.Interval = 10}


    ''' <summary>
    ''' The final call sizes the item box and the minimum size for the starting font before any
    ''' FontChanged event occurs.
    ''' </summary>
    Public Sub New()
        PopUpD = New System.Windows.Forms.ToolStripDropDown
        PctCurrentItem = New System.Windows.Forms.PictureBox
        PctItemList = New System.Windows.Forms.PictureBox

        PopUpHost = New System.Windows.Forms.ToolStripControlHost(PctItemList)
        Controls.Add(PctCurrentItem)
        PopUpD.Items.Add(PopUpHost)
        Me_FontChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The item box is one text line plus 2 px high, and the minimum size leaves 5 px above and
    ''' below it for the arrows; a "0" measuring 10 x 18 gives a 20 px box and a 15 x 30 minimum.
    ''' </summary>
    Private Sub Me_FontChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.FontChanged
        Dim S As SizeF
        Using G As Graphics = PctCurrentItem.CreateGraphics
            S = G.MeasureString("0", PctCurrentItem.Font)
        End Using
        PctCurrentItem.Height = CInt(S.Height + 2)

        'Calculate the minimum size of the Control to fit at least one Item in.
        MinimumSize = New Size(CInt(S.Width * 1.5), PctCurrentItem.Height + 10)
        Me_Resize(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Runs on both gaining and losing focus, so Me_Paint adds or removes the dashed border.
    ''' </summary>
    Private Sub Me_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.GotFocus, MyBase.LostFocus
        Invalidate()
    End Sub

    ''' <summary>
    ''' Raised only from the CurrentIndex setter, and only when the clamped value differs from the
    ''' old one.
    ''' </summary>
    Public Event CurrentIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Private _ArrowWidth As Single = 1
    Private _ArrowColor As Color = Drawing.Color.DarkGray

    ''' <summary>
    ''' Both arrow setters repaint only on a real change; ArrowWidth multiplies the pen width worked
    ''' out in Me_Paint.
    ''' </summary>
    <Browsable(True), System.ComponentModel.DefaultValue(1.0!)>
    Public Property ArrowWidth As Single
        Get
            Return _ArrowWidth
        End Get
        Set(value As Single)
            If (_ArrowWidth <> value) Then
                _ArrowWidth = value
                Invalidate()
            End If
        End Set
    End Property

    <Browsable(True), System.ComponentModel.DefaultValue(GetType(Color), "DarkGray")>
    Public Property ArrowColor As Color
        Get
            Return _ArrowColor
        End Get
        Set(value As Color)
            If (_ArrowColor <> value) Then
                _ArrowColor = value
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts empty with an upper bound of -1, so every reader has to allow for a list with no
    ''' items.
    ''' </summary>
    Private Property _Items As Array = New Object() {}
    ''' <summary>
    ''' The setter counts two arrays as equal when they have the same length and the same object
    ''' reference at each position, so equal but distinct values still count as a change. Clamping
    ''' the index here writes the field directly and raises no CurrentIndexChanged.
    ''' </summary>
    <Browsable(True)>
    Public Property Items As Array
        Set(value As Array)
            'Compare the new items with the current ones
            If value.GetUpperBound(0) <> _Items.GetUpperBound(0) OrElse (value.GetUpperBound(0) >= 0 AndAlso (From i As Integer In Enumerable.Range(0, _Items.GetUpperBound(0) + 1) Where value.GetValue(i) IsNot _Items.GetValue(i)).Any) Then
                'Only do if different
                _Items = value
                'Prevent Index out of Range Exception
                If _CurrentIndex > _Items.GetUpperBound(0) Then
                    ' Shrinking the list below the selection keeps its last item selected; an
                    ' empty array leaves -1.
                    _CurrentIndex = _Items.GetUpperBound(0)
                ElseIf _CurrentIndex < 0 Then
                    ' A list that was empty starts at its first item.
                    _CurrentIndex = 0
                End If
                PctCurrentItem.Invalidate()
            End If
        End Set
        Get
            Return _Items
        End Get
    End Property
    Private _CurrentIndex As Integer = 0
    ''' <summary>
    ''' Out-of-range values are clamped, not rejected: on a 5-item list 99 selects 4 and -3 selects
    ''' 0, and on an empty list the result is -1.
    ''' </summary>
    <DefaultValue(0), Browsable(True)>
    Public Property CurrentIndex As Integer
        Get
            Return _CurrentIndex
        End Get
        Set(value As Integer)
            If value < 0 Then
                value = 0
            End If
            If value > _Items.GetUpperBound(0) Then
                value = _Items.GetUpperBound(0)
            End If

            If value <> _CurrentIndex Then
                _CurrentIndex = value
                PctCurrentItem.Invalidate()
                RaiseEvent CurrentIndexChanged(Me, New EventArgs)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives Nothing when the list is empty or the index lies outside it.
    ''' </summary>
    ReadOnly Property CurrentItem As Object
        Get
            If _CurrentIndex < 0 OrElse _CurrentIndex > Items.GetUpperBound(0) Then
                Return Nothing
            Else
                Return Items.GetValue(_CurrentIndex)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Press position in the control's client coordinates; MouseUp uses it to pick a step direction
    ''' and MouseMove to detect the start of a drag.
    ''' </summary>
    Private LastMouseDownY As Integer
    Private IsDragging As Boolean

    ''' <summary>
    ''' Screen Y of the cursor when the drag began; each tick measures travel from here.
    ''' </summary>
    Private StartDragYLocation As Integer

    ''' <summary>
    ''' Pixels of list scroll per pixel of mouse travel; the minimum applies near the starting point
    ''' and the maximum far from it.
    ''' </summary>
    Private MinDragMultiplier As Single
    Private MaxDragMultiplier As Single
    ''' <summary>
    ''' Scroll offset in list pixels, positive when the mouse has moved up, which carries later
    ''' items under the marker.
    ''' </summary>
    Private CurrentDragYAmount As Integer

    ''' <summary>
    ''' Screen tops of the item box and of the popup; their difference puts the selection marker at
    ''' the same screen height as the item box.
    ''' </summary>
    Private PictureContentCurrentTop As Integer
    Private PictureListCurrentTop As Integer

    ''' <summary>
    ''' Serves presses on both the child and the control; reading the cursor through PointToClient
    ''' instead of e.Y gives one frame whichever raised it. Recentring first keeps the item box top
    ''' that MouseUp compares against in step with the current size.
    ''' </summary>
    Private Sub PctCurrentItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctCurrentItem.MouseDown, MyBase.MouseDown
        If Not IsDragging AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            Me_Resize(Nothing, Nothing)
            LastMouseDownY = PointToClient(MousePosition).Y
        End If
        'End mode for last actions.
        IsDragging = False
        If PopUpD.Visible Then
            PopUpD.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the press position, not the release: the top fifth of the item box or anything above it
    ''' steps back, the bottom fifth or below steps forward. With Top 10 and Height 20, presses at y
    ''' 14 or less go back and at 26 or more go forward. Skipped after a drag and for an empty list.
    ''' </summary>
    Private Sub PctCurrentItem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctCurrentItem.MouseUp, MyBase.MouseUp
        If Not IsDragging AndAlso e.Button = Windows.Forms.MouseButtons.Left AndAlso _Items.GetUpperBound(0) >= 0 Then
            If (LastMouseDownY <= PctCurrentItem.Top + (PctCurrentItem.Height * 0.2F)) Then
                CurrentIndex = If(_CurrentIndex = 0, Items.GetUpperBound(0), _CurrentIndex - 1)
                AnimationDirectionIsUp = True
            ElseIf (LastMouseDownY >= PctCurrentItem.Top + (PctCurrentItem.Height * 0.8F)) Then
                CurrentIndex = If(_CurrentIndex = Items.GetUpperBound(0), 0, _CurrentIndex + 1)
                AnimationDirectionIsUp = False
            Else
                'In between: no animation
                Exit Sub
            End If
            ' Setting the clock and then calling the tick directly paints the first frame at once
            ' and starts the timer.
            AnimationStartTime = Now
            Tmr_Tick(Nothing, Nothing)
        End If
    End Sub
    Private AnimationStartTime As Date
    Private AnimationDirectionIsUp As Boolean
    ''' <summary>
    ''' Falls from 1 to 0 in size while the slide runs; it is the fraction of one text height by
    ''' which the items are offset, and its sign gives the direction.
    ''' </summary>
    Private AnimationStep As Single
    Private Sub PctCurrentItem_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PctCurrentItem.MouseMove, MyBase.MouseMove
        ' A drag starts only after more than 5 px of vertical travel from the press with the left
        ' button held, so small jitter still counts as a click.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso Not IsDragging AndAlso (PointToClient(MousePosition).Y - LastMouseDownY > 5 OrElse PointToClient(MousePosition).Y - LastMouseDownY < -5) AndAlso _Items.GetUpperBound(0) >= 0 Then
            'SECTION: Init start
            IsDragging = True
            ' The timer now runs the drag, so a step slide still running ends here.
            AnimationStep = 0
            ' Shows the smaller of the item count and MaxItemCountHeightInPanel rows: 3 items give
            ' 3 rows, 20 items give 7.
            Dim TargetHeight As Integer = PctCurrentItem.Height * If(Items.GetUpperBound(0) < MaxItemCountHeightInPanel, Items.GetUpperBound(0) + 1, MaxItemCountHeightInPanel)
            If TargetHeight > My.Computer.Screen.WorkingArea.Height * 0.8F Then
                TargetHeight = CInt(My.Computer.Screen.WorkingArea.Height * 0.8F)
            End If 'Start position
            ' Centres the popup vertically on the control, then keeps it below the screen top and
            ' 5 px above the bottom of the working area.
            PictureListCurrentTop = CInt(PointToScreen(New Point(0, 0)).Y + (Height / 2.0F) - (TargetHeight / 2.0F))
            PictureContentCurrentTop = PctCurrentItem.PointToScreen(New Point(0, 0)).Y
            If PictureListCurrentTop < 0 Then PictureListCurrentTop = 0
            If PictureListCurrentTop + TargetHeight > My.Computer.Screen.WorkingArea.Height - 5 Then
                PictureListCurrentTop = My.Computer.Screen.WorkingArea.Height - TargetHeight - 5
            End If

            'Set how mouse y translates to selection index <---- essentially
            If My.Computer.Screen.WorkingArea.Height * 0.8F > PctCurrentItem.Height * (Items.GetUpperBound(0) + 1) Then
                MinDragMultiplier = 1 ' Everything fits, so that the proportions fit
            Else
                ' Chosen so a drag across 80% of the working area scrolls the whole list once; 100
                ' items of 20 px on 1000 px give 2000 / 0.8 / 1000 = 2.5.
                MinDragMultiplier = (PctCurrentItem.Height * (Items.GetUpperBound(0) + 1)) / 0.8F / My.Computer.Screen.WorkingArea.Height
            End If
            ' Above 3, the base speed is capped at 3 and a faster top speed is used for long
            ' drags. For example, 200 items of 20 px on a 1000 px working area give
            ' (100 - 800 / 6 / 20) / (250 / 20), about 7.47.
            If MinDragMultiplier > 3 Then
                MaxDragMultiplier = (((Items.GetUpperBound(0) + 1) / 2.0F) - ((My.Computer.Screen.WorkingArea.Height * 0.8F) / 6 / PctCurrentItem.Height)) / ((My.Computer.Screen.WorkingArea.Height / 4.0F) / PctCurrentItem.Height)
                MinDragMultiplier = 3
            Else
                MaxDragMultiplier = MinDragMultiplier
            End If

            ' MousePosition is in screen coordinates, the same frame Tmr_Tick reads.
            StartDragYLocation = MousePosition.Y
            CurrentDragYAmount = 0
            ' The popup is the list box plus a 1 px frame on each side; equal minimum and maximum
            ' sizes fix it at that size.
            Dim S As New Size(Width, TargetHeight + 2)
            PopUpD.MinimumSize = S
            PopUpD.MaximumSize = S
            PopUpD.Size = S
            PopUpHost.Size = S
            PctItemList.Size = New Size(S.Width - 2, S.Height - 2)
            ' Starting one pixel to the left lets the list box at (1, 1) line up with the
            ' control's left edge.
            PopUpD.Show(PointToScreen(New Point(0, 0)).X - 1, PictureListCurrentTop)
            Tmr.Start()
        End If
    End Sub

    Private MaxItemCountHeightInPanel As Integer = 7
    Private Sub PopUpD_Opened(sender As Object, e As EventArgs) Handles PopUpD.Opened
        ' Leaves the 1 px frame that the extra 2 px in the popup size allow for.
        PctItemList.Location = New Point(1, 1)
    End Sub
    ''' <summary>
    ''' While the popup is open it takes Escape and closes itself, so that close cancels the drag.
    ''' </summary>
    Private Sub PopUpD_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles PopUpD.Closed
        If e.CloseReason = ToolStripDropDownCloseReason.Keyboard Then Me_KeyDown(Me, New KeyEventArgs(Keys.Escape))
    End Sub
    ''' <summary>
    ''' Claims Escape, Up and Down so they reach Me_KeyDown instead of moving focus; every other key
    ''' is reported as not an input key.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal KeyData As System.Windows.Forms.Keys) As Boolean
        Return KeyData = Keys.Escape OrElse KeyData = Keys.Up OrElse KeyData = Keys.Down
    End Function
    ''' <summary>
    ''' Up and Down reuse the click path by faking a press position: 0 lies in or above the item
    ''' box's top fifth and Height in or below its bottom fifth, so they step just like clicks.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If IsDragging AndAlso e.KeyCode = Keys.Escape Then
            ' When reached from PopUpD_Closed the popup is already shut.
            PopUpD.Close()
            IsDragging = False
            Tmr.Stop()
            ' The release that follows counts as a press in the middle, so it steps nothing.
            LastMouseDownY = Height \ 2
            e.Handled = True
        ElseIf Not IsDragging AndAlso e.KeyCode = Keys.Up Then
            LastMouseDownY = 0
            PctCurrentItem_MouseUp(Me, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            e.Handled = True
        ElseIf Not IsDragging AndAlso e.KeyCode = Keys.Down Then
            LastMouseDownY = Height
            PctCurrentItem_MouseUp(Me, New MouseEventArgs(MouseButtons.Left, 1, 0, Height, 0))
            e.Handled = True
        End If
    End Sub

    Private Sub Tmr_Tick(sender As Object, e As EventArgs) Handles Tmr.Tick
        If IsDragging Then
            If MouseButtons = Windows.Forms.MouseButtons.Left Then
                Dim CurrentDragModMagnitude As Single = MaxDragMultiplier
                If CurrentDragModMagnitude > MinDragMultiplier Then
                    ' Travel is taken as a fraction of the working area height: under 25% either
                    ' way uses the minimum, over 50% the maximum, and in between a straight blend.
                    ' With 3 and 7.47, travel of 37.5% gives 3 + 4.47 * 0.125 * 4, about 5.24.
                    If (StartDragYLocation - MousePosition.Y) / My.Computer.Screen.WorkingArea.Height < 0.25 AndAlso (MousePosition.Y - StartDragYLocation) / My.Computer.Screen.WorkingArea.Height < 0.25 Then
                        CurrentDragModMagnitude = MinDragMultiplier
                    ElseIf (StartDragYLocation - MousePosition.Y) / My.Computer.Screen.WorkingArea.Height > 0.5 OrElse (MousePosition.Y - StartDragYLocation) / My.Computer.Screen.WorkingArea.Height > 0.5 Then
                        CurrentDragModMagnitude = MaxDragMultiplier
                    Else
                        CurrentDragModMagnitude = MinDragMultiplier + ((MaxDragMultiplier - MinDragMultiplier) * ((CSng(Math.Abs(StartDragYLocation - MousePosition.Y)) / My.Computer.Screen.WorkingArea.Height) - 0.25F) * 4)
                    End If
                End If

                ' This local hides the field, so Me. is needed to reach the stored offset; the
                ' list repaints only when the offset changes.
                Dim CurrentDragYAmount As Integer = CInt((StartDragYLocation - MousePosition.Y) * CurrentDragModMagnitude)

                If Me.CurrentDragYAmount <> CurrentDragYAmount Then
                    Me.CurrentDragYAmount = CurrentDragYAmount
                    PctItemList.Invalidate()
                End If
            Else 'Button no longer pressed
                'Set Current Index
                Dim TargetIndex As Double = _CurrentIndex + (CurrentDragYAmount / PctCurrentItem.Height)
                ' Wraps the target into -0.5 to upper bound + 0.5 so rounding lands on a valid
                ' index. Index 4 of 5 items with 30 px at 20 px per row gives 5.5, wrapped to 0.5,
                ' and CInt rounds halves to even, giving 0.
                While TargetIndex < -0.5
                    TargetIndex += _Items.GetUpperBound(0) + 1
                End While
                While TargetIndex > _Items.GetUpperBound(0) + 0.5
                    TargetIndex -= _Items.GetUpperBound(0) + 1
                End While
                ' Goes through the property so the change event is raised.
                CurrentIndex = CInt(TargetIndex)

                'Reset Settings
                PopUpD.Close()
                IsDragging = False
                Tmr.Stop()
            End If
        Else
            Dim TimeElapsed As TimeSpan = (Now - AnimationStartTime)
            ' Multiplying by 4 makes the slide last a quarter second; at 0.1 s the step is 0.6 in
            ' size.
            Dim ProportionElapsed As Single = CSng(TimeElapsed.TotalSeconds * 4)

            If ProportionElapsed >= 1 Then
                'STOP
                AnimationStep = 0
                Me.PctCurrentItem.Invalidate()
                Tmr.Stop()
            Else
                'Return = 1 - Proportion elapsed - 0 = Ende. 1 = Start.
                AnimationStep = (1 - ProportionElapsed) * If(AnimationDirectionIsUp, -1, 1)
                ' Also starts the timer when the first frame is drawn directly from MouseUp.
                Tmr.Start()
            End If
            Me.PctCurrentItem.Invalidate() 'Redraw
        End If
    End Sub

    ''' <summary>
    ''' The chevrons fill the gap between the control edge and the item box: as high as that gap
    ''' (Top - 1), twice that on each side of centre, with a pen a quarter of it times ArrowWidth.
    ''' Height 40 with a 20 px box gives Top 10, chevrons 9 px high and 36 px wide, and a 2.25 px
    ''' pen.
    ''' </summary>
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim UnRoundedArrowXOffset As Single = PctCurrentItem.Top - 1
        Dim ArrowRelativeLineStepSizeX As Single = UnRoundedArrowXOffset / 4
        'SECTION: Arrows
        Using ArrowPen As New Pen(ArrowColor, ArrowRelativeLineStepSizeX * _ArrowWidth)
            e.Graphics.DrawLines(ArrowPen, New PointF() {New PointF((Me.Width / 2.0F) - UnRoundedArrowXOffset * 2, UnRoundedArrowXOffset), New PointF(Me.Width / 2.0F, 0), New PointF((Me.Width / 2.0F) + UnRoundedArrowXOffset * 2, UnRoundedArrowXOffset)})
            e.Graphics.DrawLines(ArrowPen, New PointF() {New PointF((Me.Width / 2.0F) - UnRoundedArrowXOffset * 2, Me.Height - UnRoundedArrowXOffset), New PointF(Me.Width / 2.0F, Me.Height - 0), New PointF((Me.Width / 2.0F) + UnRoundedArrowXOffset * 2, Me.Height - UnRoundedArrowXOffset)})
        End Using

        'SECTION: Border
        If Me.Focused Then
            Using Pen As New Pen(SystemColors.Highlight)
                Pen.DashStyle = Drawing2D.DashStyle.Dash
                e.Graphics.DrawRectangle(Pen, 0, 0, Width - 1, Height - 1)
            End Using
        End If

        'SECTION: Enabled
        'If enabled = false we grey out the entire component.
        If Not Me.Enabled Then
            ' The item box draws its own overlay, because this one is painted on the control's
            ' surface underneath the child.
            Using Brush As New SolidBrush(Color.FromArgb(128, 255, 255, 255))
                e.Graphics.FillRectangle(Brush, 0, 0, Me.Width, Me.Height)
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Integer division leaves any odd spare pixel below the item box.
    ''' </summary>
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        PctCurrentItem.Left = 1
        PctCurrentItem.Width = Me.Width - 2
        PctCurrentItem.Top = (Me.Height - PctCurrentItem.Height) \ 2
        Invalidate()
    End Sub

    ''' <summary>
    ''' During a slide the current item is offset by AnimationStep text heights and its neighbour
    ''' sits one box height further on the opposite side, so both move together toward rest. After
    ''' stepping back the neighbour is the next index, the item just left, drawn below.
    ''' </summary>
    Private Sub PctCurrentItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PctCurrentItem.Paint
        If Not (_CurrentIndex < 0 OrElse _CurrentIndex > Items.GetUpperBound(0)) Then
            Dim S As SizeF
            Dim Text As String
            Text = Items.GetValue(_CurrentIndex).ToString
            S = e.Graphics.MeasureString(Text, PctCurrentItem.Font)
            If AnimationStep = 0 Then
                Using Brush As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(Text, PctCurrentItem.Font, Brush, CInt((PctCurrentItem.Width / 2) - (S.Width / 2)), 1)
                End Using
            Else
                Using Brush As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(Text, PctCurrentItem.Font, Brush, CInt((PctCurrentItem.Width / 2) - (S.Width / 2)), 1 + (AnimationStep * S.Height))
                End Using

                'Index of the neighbouring item
                Dim Index As Integer = _CurrentIndex + If(AnimationDirectionIsUp, 1, -1)
                ' Wraps the same way as the click stepping.
                If Index < 0 Then
                    Index = Items.GetUpperBound(0)
                ElseIf Index > Items.GetUpperBound(0) Then
                    Index = 0
                End If

                Text = Items.GetValue(Index).ToString
                S = e.Graphics.MeasureString(Text, PctCurrentItem.Font)
                Using Brush As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(Text, PctCurrentItem.Font, Brush, CInt((PctCurrentItem.Width / 2) - (S.Width / 2)), 1 + (AnimationStep * S.Height) + PctCurrentItem.Height * If(AnimationDirectionIsUp, 1, -1))
                End Using
            End If
        End If
        'If enabled = false we give the control a greyed out look
        If Not Enabled Then
            Using Brush As New SolidBrush(Color.FromArgb(128, 255, 255, 255))
                e.Graphics.FillRectangle(Brush, 0, 0, PctCurrentItem.Width, PctCurrentItem.Height)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' IPosition starts as the list-box y of item 0's top: the marker offset, less the rows before
    ''' the current item, less the drag offset. It is brought into the range from minus one full
    ''' list height to 0 and the list is drawn twice in a row, so the wrap seam stays filled because
    ''' the popup is never taller than one full list.
    ''' </summary>
    Private Sub PctItemList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PctItemList.Paint
        If IsDragging Then
            Dim IPosition As Integer = PictureContentCurrentTop - PictureListCurrentTop - (_CurrentIndex * PctCurrentItem.Height) - CurrentDragYAmount
            While IPosition > 0
                IPosition -= PctCurrentItem.Height * (_Items.GetUpperBound(0) + 1)
            End While
            While IPosition < -PctCurrentItem.Height * (_Items.GetUpperBound(0) + 1)
                IPosition += PctCurrentItem.Height * (_Items.GetUpperBound(0) + 1)
            End While
            For i As Integer = 0 To 1
                For n As Integer = 0 To Items.GetUpperBound(0)
                    ' Only rows overlapping the visible list box are drawn.
                    If IPosition > -PctCurrentItem.Height AndAlso IPosition < PctItemList.Height Then
                        Dim S As SizeF
                        Dim Text As String
                        Text = Items.GetValue(n).ToString
                        S = e.Graphics.MeasureString(Text, Font)
                        Using Brush As New SolidBrush(ForeColor)
                            e.Graphics.DrawString(Text, Font, Brush, CInt((Width / 2) - (S.Width / 2)), IPosition)
                        End Using
                    End If
                    IPosition += PctCurrentItem.Height
                Next
            Next
            'Selection marker here.
            Using Pen As New Pen(Color.FromArgb(64, 0, 0, 0))
                ' The marker sits where the control's item box is on screen, which is also the row
                ' a release would select.
                e.Graphics.DrawRectangle(Pen, 0, PictureContentCurrentTop - PictureListCurrentTop, PctItemList.Width - 1, PctCurrentItem.Height)
            End Using
        End If
    End Sub
End Class
