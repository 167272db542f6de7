Imports Mono.Data.Sqlite

''' <summary>
''' Each test starts as a new run of the program past the access check: fresh globals, its own
''' company data folder made from schema.sql, and the report files it lays in the server folder.
''' </summary>
Public MustInherit Class ProgramRun
    Implements IDisposable
    ''' <summary>The server's report folder when the program's own folder is no server.</summary>
    Protected Const ServerReports As String = "/HISAB_MDB1/REPORTS/CRYSTAL/"
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "hisab-" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly laid As New List(Of String)

    Sub New()
        oBASE1 = New oBASE : oOPTION1 = New oOPTION : oCRYSTAL1 = New oCRYSTAL
        Directory.CreateDirectory(Folder)
        Sql(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
        oBASE1.DATA_PATH = Folder
    End Sub

    ''' <summary>Runs a statement on the company's tables; dates go in as yyyy-MM-dd.</summary>
    Protected Sub Sql(statement As String, ParamArray values() As Object)
        Using db As New SqliteConnection("Data Source=" & Folder & "hisab.db"), cmd As New SqliteCommand(statement, db)
            db.Open()
            For Each v In values
                cmd.Parameters.Add(New SqliteParameter With {.Value = If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd"), v)})
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Protected Sub LayReports(ParamArray names() As String)
        Directory.CreateDirectory(ServerReports)
        For Each name In names
            File.WriteAllText(ServerReports & name, "")
            laid.Add(ServerReports & name)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In laid
            File.Delete(f)
        Next
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' Answers the program's windows the way a user would, while a call that opens them runs.
''' </summary>
Public Module Screen
    ''' <summary>
    ''' What each answered message or report window showed, in order: "Message", or "Title",
    ''' "GroupTree", "StatusBar", "GroupButton" and each viewer line ("Report", "Selection",
    ''' "reportTitle", "Parameter 0", "Page" ...).
    ''' </summary>
    Public Shown As New List(Of Dictionary(Of String, String))

    ''' <summary>
    ''' Runs act while a timer offers the newest window to the next answer, which returns True
    ''' once it has dealt with it. A window no answer takes is closed after a while, and fails the
    ''' test; so does an answer left over.
    ''' </summary>
    Sub Drive(act As Action, ParamArray answers() As Func(Of Form, Boolean))
        Shown.Clear()
        Dim i As Integer = 0, waited As Integer = 0, stray As String = Nothing
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Newest()
                               If f Is Nothing Then Exit Sub
                               If i < answers.Length AndAlso answers(i)(f) Then
                                   i += 1 : waited = 0
                               Else
                                   waited += 1
                                   If waited > 40 Then stray = f.Text : waited = 0 : f.Close()
                               End If
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
        Assert.Null(stray)
        Assert.Equal(answers.Length, i)
    End Sub

    Private Function Newest() As Form
        For k As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Dim f As Form = Application.OpenForms(k)
            If f.Visible And Not TypeOf f Is frmWAIT Then Return f
        Next
        Return Nothing
    End Function

    Function Answer(Of T As Form)(act As Action(Of T)) As Func(Of Form, Boolean)
        Return Function(f)
                   If Not TypeOf f Is T Then Return False
                   act(CType(f, T))
                   Return True
               End Function
    End Function

    Sub Click(b As Button)
        b.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
    End Sub

    Function Period(from As Date, till As Date) As Func(Of Form, Boolean)
        Return Answer(Of frmPERIOD)(Sub(p)
                                        p.dtpADMIN_DT1.Value = from
                                        p.dtpADMIN_DT2.Value = till
                                        Click(p.btnSHOW)
                                    End Sub)
    End Function

    ''' <summary>Reads a message box and presses OK.</summary>
    Function Message() As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "MessageBoxForm" Then Return False
                   Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                   Shown.Add(New Dictionary(Of String, String) From {{"Message", text}})
                   f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                   Return True
               End Function
    End Function

    ''' <summary>Reads a report window, with "/" for "\" in what it shows, and closes it.</summary>
    Function Report() As Func(Of Form, Boolean)
        Return Answer(Of frmCRYSTAL_REPORT)(Sub(r)
                                                Dim v = r.CrystalReportViewer1
                                                Dim seen As New Dictionary(Of String, String) From {
                                                    {"Title", r.Text}, {"GroupTree", v.DisplayGroupTree},
                                                    {"StatusBar", v.DisplayStatusBar}, {"GroupButton", v.ShowGroupTreeButton}}
                                                For Each line In v.Lines
                                                    Dim k = line.IndexOf(": ")
                                                    ' The program's report paths keep their backslashes; MONO_IOMAP reads them as "/".
                                                    seen(line.Substring(0, k)) = line.Substring(k + 2).Replace("\", "/")
                                                Next
                                                Shown.Add(seen)
                                                r.BeginInvoke(New MethodInvoker(AddressOf r.Close))
                                            End Sub)
    End Function

    ''' <summary>Presses Escape in a window, as the message loop hands the key on.</summary>
    Function PressEscape() As Func(Of Form, Boolean)
        Return Answer(Of Form)(Sub(f)
                                   Dim c As Control = If(f.ActiveControl, f)
                                   Dim keyDown = System.Windows.Forms.Message.Create(c.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero)
                                   If Not c.PreProcessMessage(keyDown) Then GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {keyDown})
                               End Sub)
    End Function
End Module
