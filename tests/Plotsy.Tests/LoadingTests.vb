Public Class LoadingTests

    <Fact>
    Public Sub ExampleDataSourceLoadsWithItsAppType()
        Dim root As String = Fresh()
        Dim id As Integer = LoadExample(root)
        Assert.Equal(0, id)
        With DataSource(id)
            Dim app As typAppInfo = AppInfo(.AppTypeID)
            Assert.Equal("Growth", .AppType)
            Assert.Equal("Volume", app.Col(3).name)
            Assert.Equal("m³/ha", app.Col(3).units)
            Assert.Equal(9, .RowAmt)
            Assert.Equal(New String() {"Fir", "Pine"}, app.Lookup(4).Words)
            Assert.Equal(1.0, .Data(4, 5))
            Assert.Equal(BADVAL, .Data(2, 7))
            Assert.Equal(19.6, .Data(1, 3), 3)
            Assert.Equal("0,1,2,3,", .ViewColStr)
        End With
    End Sub
End Class
