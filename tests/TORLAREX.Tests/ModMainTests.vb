''' <summary>
''' modMain's options, stock and money helpers, on the test database.
''' </summary>
Public Class ModMainTests
    Public Sub New()
        TestSetup.Ready()
    End Sub

    Private Function Stock(ByVal sPcode As String, ByVal nScode As Integer) As Double
        Return Val(GetSqlValue("SELECT qnt FROM invn_real WHERE pcode = @p0 AND scode = @p1", sPcode, nScode))
    End Function

    <Fact>
    Public Sub AnOptionSetIsKeptInTheFileAndReachesTheScreensAfterOptionCheck()
        SetOptionValue("KeyNumView", True)
        SetOptionValue("iCmbArrInput", 1)
        Assert.Equal("True", New XmlConfig(APP_Path & "\DBS\AppConfig.xml").GetData("KeyNumView", "False"))
        Option_Check()
        Assert.Equal("True", KeyNumView_Opt)
        Assert.Equal(1, iCmbArrInput_Opt)
        SetOptionValue("KeyNumView", False)
        SetOptionValue("iCmbArrInput", 0)
        Option_Check()
    End Sub

    <Fact>
    Public Sub StockIsAddedTakenOutAndStartedForANewWarehouse()
        Dim sPcode As String = GetSqlValue("SELECT code FROM product_m ORDER BY code")
        Dim dBefore As Double = Stock(sPcode, 1)
        UpdateCurnInvnQnt(sPcode, 5, "1")
        UpdateCurnInvnQnt(sPcode, -2, 1)
        Assert.Equal(dBefore + 3, Stock(sPcode, 1))

        UpdateCurnInvnQnt(sPcode, 4, 99)
        Assert.Equal(4.0, Stock(sPcode, 99))
        SqlExecute("DELETE FROM invn_real WHERE scode = 99")
    End Sub

    <Fact>
    Public Sub AMoveTakesFromOneWarehouseToTheOtherAndANegativeOneReverses()
        Dim sPcode As String = GetSqlValue("SELECT code FROM product_m ORDER BY code DESC")
        Dim dOut As Double = Stock(sPcode, 1), dIn As Double = Stock(sPcode, 2)
        UpdateMoveInvnQnt(1, 2, 7, sPcode)
        Assert.Equal(dOut - 7, Stock(sPcode, 1))
        Assert.Equal(dIn + 7, Stock(sPcode, 2))
        UpdateMoveInvnQnt(1, 2, -7, sPcode)
        Assert.Equal(dOut, Stock(sPcode, 1))
        Assert.Equal(dIn, Stock(sPcode, 2))
    End Sub

    <Fact>
    Public Sub ReceiptsAreSummedForTodayAndBySlip()
        Const CCODE As String = "MONEYTEST"
        Dim sToday As String = Format(Now, "yyyy-MM-dd")
        SqlExecute("INSERT INTO receive (ccode, dealdate, price, dc, type, seq) VALUES (@p0, @p1, 1000, 100, 1, 1)", CCODE, sToday)
        SqlExecute("INSERT INTO receive (ccode, dealdate, price, dc, type, seq) VALUES (@p0, @p1, 2000, 0, 5, 2)", CCODE, sToday)
        SqlExecute("INSERT INTO receive (ccode, dealdate, price, dc, type, seq) VALUES (@p0, '2000-01-01', 500, 0, 1, 3)", CCODE)
        SqlExecute("INSERT INTO payment (ccode, dealdate, price, dc, type) VALUES (@p0, @p1, 700, 0, 1)", CCODE, sToday)
        Dim dPrice, dDC As Double

        Assert.Equal(3100.0, NowInputPrice(CCODE))
        Assert.Equal(700.0, NowPayPrice(CCODE))
        Assert.Equal(3100.0, NowInputPrice2(CCODE, dPrice, dDC))
        Assert.Equal(3000.0, dPrice)
        Assert.Equal(100.0, dDC)
        Assert.Equal(1100.0, NowInputPriceSeq(CCODE, 2, dPrice, dDC))
        Assert.Equal(2000.0, NowInputPriceSeqNow(CCODE, 2, dPrice, dDC))
        Assert.Equal(2500.0, NowInputPriceSeqMulti(CCODE, 2, 3, dPrice, dDC))
        SqlExecute("DELETE FROM receive WHERE ccode = @p0", CCODE)
        SqlExecute("DELETE FROM payment WHERE ccode = @p0", CCODE)
    End Sub

    <Fact>
    Public Sub DataFormatChangeGivesTheDatabaseDate()
        Assert.Equal("2026-03-05", DataFormatChange(New Date(2026, 3, 5).ToShortDateString))
    End Sub
End Class
