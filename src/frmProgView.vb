Public Class frmProgView

    Public Sub Draw_Graph()
    End Sub

    Public Sub Clear_All_Plot()
    End Sub

    Public Sub Clear_Plot()
    End Sub

    Public Sub BackColor_Chenge()
    End Sub

    Public Sub Set_Interval()
    End Sub

    Public Sub NothingProg()
    End Sub
End Class
