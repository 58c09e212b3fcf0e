' Helpers that show the program's windows under Xvfb and work them with the real pointer and keys.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ui
    ''' <summary>
    ''' Runs the program's message loop for a while, so that timers, paints and the pointer's and
    ''' keys' events arrive as they do in the running program.
    ''' </summary>
    Sub Pump(ByVal Milliseconds As Integer)
        Dim Context As New ApplicationContext
        Using T As New Timer With {.Interval = Milliseconds, .Enabled = True}
            AddHandler T.Tick, Sub() Context.ExitThread()
            Application.Run(Context)
        End Using
    End Sub

    ''' <summary>
    ''' Moves, presses and releases the real pointer, or types keys, with xdotool.
    ''' </summary>
    Sub Xdo(ByVal Args As String)
        Using P As Process = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False})
            P.WaitForExit()
        End Using
        Pump(150)
    End Sub

    ''' <summary>
    ''' The screen point at height Y of the control, in the middle of its width, as xdotool takes it.
    ''' </summary>
    Function At(ByVal C As Control, ByVal Y As Integer) As String
        Dim P As Point = C.PointToScreen(New Point(C.Width \ 2, Y))
        Return P.X & " " & P.Y
    End Function

    Function ShownForm1() As Form1
        Dim F As New Form1
        F.Show()
        Pump(300)
        Return F
    End Function

    Function List(ByVal F As Form, ByVal Name As String) As DragListControl
        Return CType(F.Controls(Name), DragListControl)
    End Function

    ''' <summary>
    ''' The height of one row: a line of the control's font plus 2 px.
    ''' </summary>
    Function RowHeight(ByVal C As Control) As Integer
        Using G As Graphics = C.CreateGraphics
            Return CInt(G.MeasureString("0", C.Font).Height + 2)
        End Using
    End Function

    ''' <summary>
    ''' Presses on the upper arrow, drags the given rows up (down when negative), optionally
    ''' presses Escape, and releases.
    ''' </summary>
    Sub Drag(ByVal L As Control, ByVal Rows As Integer, Optional ByVal Escape As Boolean = False)
        Dim Start As Integer = 5 - 10 * Math.Sign(Rows)
        Xdo("mousemove " & At(L, 5) & " mousedown 1")
        Xdo("mousemove " & At(L, Start))
        Xdo("mousemove " & At(L, Start - Rows * RowHeight(L)))
        If Escape Then Xdo("key Escape")
        Xdo("mouseup 1")
    End Sub
End Module
