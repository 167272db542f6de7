''' <summary>Main's access check, and reports run by any other name (runAnyREPORT).</summary>
Public Class StartTests
    Inherits ProgramRun

    <Fact>
    Sub WrongKeyIsRefusedAndOpensNoReport()
        ' Both spellings of the report file are laid, so only the key check can keep the report
        ' from opening.
        LayReports("tb.rpt", "TB.rpt")
        Dim result As Integer
        ' Drive supplies one message-box answer and no report answer, so an opened report window
        ' would fail the test.
        Drive(Sub() result = Module1.Main({"not-the-key", Folder, "tb"}), Message())
        Assert.Equal(-1, result)
        Assert.StartsWith("Sorry! Unauthorised use not permit.", Shown(0)("Message"))
    End Sub

    <Fact>
    Sub ReportByAnyNameOpensItsFileAsTheArgumentsSay()
        LayReports("MYREP.rpt")
        oOPTION1.Get_Options()
        With oCRYSTAL1
            .winTITLE = "Win" : .reportTitle = "T1" : .reportTitle2 = "T2"
            .filterFormula = "{sales.net} > 5"
            ' The viewer should show these options as Page "2" with GroupTree and StatusBar
            ' "False".
            .viewOPT = "grtree-,statusbar-,pp(2),escclose-"
            .aParamVALs.Add("a") : .aParamVALs.Add("") : .aParamVALs.Add("b")
        End With
        Dim ok As Boolean
        ' Escape comes first; with escclose- the window must stay open, or the Report answer is
        ' left over and Drive fails.
        Drive(Sub() ok = New oREPORTS().runAnyREPORT("myrep"), PressEscape(), Report())
        Assert.True(ok)
        Dim r = Shown(0)
        Assert.Equal("Win", r("Title"))
        Assert.Equal(ServerReports & "MYREP.rpt", r("Report"))
        Assert.Equal("{sales.net} > 5", r("Selection"))
        Assert.Equal({"T1", "T2", "a", "", "b", "2", "False", "False"},
                     {r("reportTitle"), r("reportTitle2"), r("Parameter 0"), r("Parameter 1"), r("Parameter 2"), r("Page"), r("GroupTree"), r("StatusBar")})
        ' The empty middle value still fills "Parameter 1", and only three parameters are passed.
        Assert.False(r.ContainsKey("Parameter 3"))
    End Sub

    <Fact>
    Sub ReportNameWithNoFileIsRefused()
        oOPTION1.Get_Options()
        Dim ok As Boolean = True
        Drive(Sub() ok = New oREPORTS().runAnyREPORT("norep"), Message())
        Assert.False(ok)
        ' The lower-case name comes back upper-cased in the message.
        Assert.Equal("Cannot find the report file: NOREP", Shown(0)("Message"))
    End Sub

    <Fact>
    Sub ItemledgWithNoFileOpensTheEmbeddedReport()
        oOPTION1.Get_Options()
        Dim ok As Boolean
        Drive(Sub() ok = New oREPORTS().runAnyREPORT("itemledg", 1), Report())
        Assert.True(ok)
        Assert.Equal("Itemledg.rpt", Shown(0)("Report"))
    End Sub
End Class
