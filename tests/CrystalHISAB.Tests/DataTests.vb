''' <summary>The data helpers of oBASE and oDBase, on a company folder of each test's own.</summary>
Public Class DataTests
    Inherits ProgramRun

    <Fact>
    Sub NvlGivesTheDefaultOnlyForANull()
        ' Only DBNull takes the default; 0 and an empty string come back as they are.
        Assert.Equal(5, oBASE1.NVL(DBNull.Value, 5))
        Assert.Equal(0, oBASE1.NVL(0, 5))
        Assert.Equal("", oBASE1.NVL("", "x"))
    End Sub

    <Fact>
    Sub DateTextIsReadBackInTheFormatItWasWrittenIn()
        ' Every format from 0 to 4 reads 05/01/2026 day first, giving 5 January 2026.
        For format As Integer = 0 To 4
            Assert.Equal(#1/5/2026#, oBASE1.getDtFormated("05/01/2026", format))
        Next
    End Sub

    <Fact>
    Sub HeaderRowOfAnInvoiceWithNoneIsOne()
        Sql("INSERT INTO sales (invoice_no, HROW_NO) VALUES (7, 4)")
        Dim db As New oDBase(Folder, "")
        Assert.Equal(4, db.getHROW("sales", "invoice_no", 7))
        ' Invoice 8 has no sales row, so 1 comes back in place of a stored HROW_NO.
        Assert.Equal(1, db.getHROW("sales", "invoice_no", 8))
    End Sub

    <Fact>
    Sub TableFactsFollowTheTableAskedFor()
        Sql("INSERT INTO vendor (vendorid) VALUES ('V1'), ('V2')")
        Sql("INSERT INTO customer (customerid) VALUES ('C1')")
        Dim db As New oDBase(Folder, "")
        ' Indexing the oDBase by a table name gives that table's row count: two vendors and one
        ' customer.
        Assert.Equal({2, 1}, {db("vendor"), db("customer")})
        Assert.Equal("itemno, descript, iType, sale_unit", db.CommaSeparatedListOfColumnNames("item"))
        Assert.Equal("itemno", db.CommaSeparatedListOfColumnNames("itemtran"))
        Assert.Equal("SELECT itemno, descript, iType, sale_unit FROM item", db.BuildSelectCommand("item"))
        Assert.Equal("SELECT itemno FROM itemtran", db.BuildSelectCommand("itemtran"))
    End Sub

    <Fact>
    Sub TablesAreReadUnderTheirOwnNames()
        Sql("INSERT INTO item (itemno) VALUES ('P1')")
        Dim db As New oDBase(Folder, "")
        Dim ds As New DataSet
        ds.Tables.Add("other")
        ' ds already holds "other" at index 0, so the names checked here come from the table or
        ' from the name passed, not from the tables' positions.
        Assert.Equal("item", db.openTable(ds, "item").TableName)
        Assert.Equal("items", db.openQuery(ds, "SELECT itemno FROM item", "items").TableName)
        Dim missing As DataTable = ds.Tables(0)
        ' missing starts out as a real table, so Assert.Null shows that openTable returned Nothing
        ' after showing its message for the unknown table.
        Drive(Sub() missing = db.openTable("nosuch"), Message())
        Assert.Null(missing)
        Assert.Contains("nosuch", Shown(0)("Message"))
    End Sub

    <Fact>
    Sub RowIsChangedOnlyWhenTheProposedValueDiffers()
        Dim tb As New DataTable
        tb.Columns.Add("name")
        tb.Rows.Add("a")
        tb.AcceptChanges()
        ' After AcceptChanges the original value is "a". Setting "b" makes "b" the current value,
        ' and BeginEdit then proposes "b" again. Current and proposed match while the original
        ' differs, and no change is expected, so the check compares current with proposed.
        tb.Rows(0)(0) = "b"
        tb.Rows(0).BeginEdit()
        tb.Rows(0)(0) = "b"
        Dim bs As New BindingSource With {.DataSource = tb}
        Dim changed As Boolean = True
        Drive(Sub() changed = New oDBase(Folder, "").isCurROWChanged(bs), Message())
        Assert.False(changed)
        Assert.Equal("The original and the proposed are the same.", Shown(0)("Message"))
        tb.Rows(0)(0) = "c"
        Drive(Sub() changed = New oDBase(Folder, "").isCurROWChanged(bs), Message())
        Assert.True(changed)
    End Sub

    <Fact>
    Sub ResetWithNoConnectionClosesItsOwn()
        Dim db As New oDBase(Folder, "")
        db.openConnection()
        Dim c As Object = Nothing
        Assert.True(db.resetCONNECTION(c))
    End Sub
End Class
