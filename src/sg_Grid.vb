Namespace Global.sg_Controls
    ''' <summary>
    ''' fCounterTests reaches fCounter's control named g as this type.
    ''' </summary>
    Public Class sg_Grid
        Inherits C1.Win.C1FlexGrid.C1FlexGrid
        Public Property aaColNotNull As String
    End Class
End Namespace
