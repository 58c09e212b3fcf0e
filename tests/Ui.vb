' Helpers that reach the program's windows under Xvfb.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ui
    Function List(ByVal F As Form, ByVal Name As String) As DragListControl
        Return CType(F.Controls(Name), DragListControl)
    End Function
End Module
