Imports Xunit

Public Class ReportStandInTests
    ''' <summary>
    ''' A stored layout comes back with its definition and the names of its data sources, and data
    ''' registered before the load stays (the fixed-report designer registers first, then loads).
    ''' </summary>
    <Fact>
    Public Sub SavedLayoutLoadsBackOverRegisteredData()
        Dim Saved As New FastReport.Report With {.Layout = "[فاکتور.DocNo]" & vbCrLf & "  [اقلام فاکتور.Quantity]"}
        Saved.RegisterData(New DataTable, "فاکتور")
        Saved.RegisterData(New DataTable, "اقلام فاکتور")
        Dim MS As New IO.MemoryStream
        Saved.Save(MS)

        Dim Goods As New DataTable
        Dim Loaded As New FastReport.Report
        Loaded.RegisterData(Goods.DefaultView, "کالا")
        Loaded.Load(New IO.MemoryStream(MS.ToArray))

        Assert.Equal(Saved.Layout, Loaded.Layout)
        Assert.Equal({"کالا", "فاکتور", "اقلام فاکتور"}, Loaded.DataSourceNames)
        Assert.Same(Goods.DefaultView, Loaded.GetDataSource("کالا"))
        Assert.Null(Loaded.GetDataSource("فاکتور"))
    End Sub
End Class
