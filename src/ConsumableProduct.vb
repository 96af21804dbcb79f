''' <summary>
''' Plain record of product fields; every field, even price, is text.
''' </summary>
Class ConsumableProduct
    Public ProductName As String
    Public ProductPrice As String
    Public ProductQuantity As String
    Public ProductImage As String
    Public ProductActive As String
    Public ProductCategory As String
End Class
