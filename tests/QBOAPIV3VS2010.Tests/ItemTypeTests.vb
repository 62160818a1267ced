Imports Intuit.Ipp.Data

Public Class ItemTypeTests
    ' The item list job names each item type the way the IIF lists do, with a one-letter code.
    <Theory>
    <InlineData(ItemTypeEnum.Inventory, "ItemInventory", "I")>
    <InlineData(ItemTypeEnum.InventoryAssembly, "ItemInventoryAssembly", "A")>
    <InlineData(ItemTypeEnum.SalesTaxGroup, "ItemSalesGroupTax", "XG")>
    <InlineData(ItemTypeEnum.Subtotal, "ItemSubtotal", "T")>
    Public Sub GetItemTypeStringFromOrir_NamesTheTypeAndCode(itemType As ItemTypeEnum, expectedName As String, expectedCode As String)
        Dim code As Object = Nothing
        Dim name = QBAPIV3Cl.GetItemTypeStringFromOrir(itemType, code)
        Assert.Equal(expectedName, name)
        Assert.Equal(expectedCode, code)
    End Sub
End Class
