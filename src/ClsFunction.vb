Namespace InventoryReportClass
    ''' <summary>
    ''' Declares no members, so it adds no behaviour of its own.
    ''' </summary>
    Public Class ClsFunction
    End Class
End Namespace
