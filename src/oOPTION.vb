''' <summary>
''' Holds the company's settings and details. Get_Options fills them from the [general] and [system]
''' tables, and yesOPTION turns True once that load has finished.
''' </summary>
Public Class oOPTION
    ''' <summary>
    ''' Fields without an initializer stay False, 0 or Nothing until Get_Options copies the matching
    ''' [general] column into them; the properties further down only return these stored values.
    ''' </summary>
    Private _pDialog_v As Boolean
    Private _qtyDecCount_v As Integer
    ''' <summary>
    ''' Holds the max_bill column; the maxSParti getter replaces a stored 0 with 12.
    ''' </summary>
    Private _maxSParti_v As Integer
    Private _ItemCatSupport_v As Boolean
    Private _BillWisePayment_v As Boolean
    Private _BatchSupport_v As Boolean
    Private _WithBlankBatch_v As Boolean
    Private _BillRepo_v As String
    Private _BillTitle_v As String
    ''' <summary>
    ''' Format gives text that is read back to a Date with the same format, so both period dates
    ''' start as today with no time. They stay that way until Get_Options reads [system].
    ''' </summary>
    Private Open_dt_v As Date = Date.ParseExact(Format(Now(), "dd/MM/yy"), "dd/MM/yy", Nothing)
    Private Close_dt_v As Date = Date.ParseExact(Format(Now(), "dd/MM/yy"), "dd/MM/yy", Nothing)
    ''' <summary>
    ''' Set True only as the last step of Get_Options, after both [general] and [system] have been
    ''' read, so an exception part-way through the load leaves it False.
    ''' </summary>
    Private yesOPTION_v As Boolean = False
    Private _showFIFO_v As Boolean = False
    Private _icAfterDisc_v As Boolean = False
    Private _icOnFree_v As Boolean = False
    Private _DOSbill_v As Boolean = False
    Private _ban_exp_days_v As Integer = 0
    Private _hide_ban_exp_v As Boolean = False
    Private _PrintRoute_v As Boolean = False
    Private bill_pay_choose_v As Boolean = False
    Private pur_BtoB_v As Boolean = False
    Private tdis_after_idis_v As Boolean = False
    Private calby_mrp_v As Boolean = False
    Private ban_cr_limit_v As Boolean = False
    Private ban_limit_amt_v As Boolean = False
    Private y_idis_amt_p_v As Boolean = False
    Private y_tdis_amt_p_v As Boolean = False
    Private y_idis_amt_s_v As Boolean = False
    Private y_tdis_amt_s_v As Boolean = False
    ''' <summary>
    ''' Keeps 1 when [general] has no stax_typ column, because Get_Options assigns it only after
    ''' isFIELD finds the column.
    ''' </summary>
    Private stax_typ_v As Integer = 1
    Private _showOthrRepo1st_v As Boolean = False
    Private dos_format_v As Integer = 1
    Private col80_prn_v As Boolean = False
    Private show_ed_v As Boolean = False
    Private idis_by_ptr_v As Boolean = False
    Private show_cst_v As Boolean = False
    Private cr_sal_prefix_v As String = ""
    Private cash_sal_prefix_v As String = ""
    Private juries_v As String = ""
    Private defa_bak_dir_v As String = ""
    Private adj_sal_retu_v As Boolean = False
    Private prn_adj_sal_retu_v As Boolean = False
    Private show_all_bal_v As Boolean = False
    Private expand_pg_v As Boolean = False
    Private add_sale_vat_v As Boolean = False
    Private sal_repl_by_fr_v As Boolean = False
    ''' <summary>
    ''' auto_bak and show_prev_rt also fall back to 1 when their column holds DBNull.
    ''' </summary>
    Private auto_bak_v As Integer = 1
    Private show_prev_rt_v As Double = 1
    Private new_btob_v As Boolean = False
    Private export_format_v As String = ""
    Private edit_by_owner_usr_v As Boolean = False
    Private del_by_owner_usr_v As Boolean = False
    Private s_repl_by_ex_refund_v As Boolean = False
    ''' <summary>
    ''' Reads [general], then [system], through one connection and one command, and copies the
    ''' columns into the fields. Each row read overwrites the fields, so with several rows the last
    ''' row wins. The return value is set True at the start and is not changed afterwards, so a
    ''' failure reaches the caller only as an exception.
    ''' </summary>
    Public Function Get_Options() As Boolean
        Dim xSQL As String = "SELECT TOP 1 * FROM [general] ;"
        ' This second assignment is the query that runs; it reads every row of [general].
        xSQL = "SELECT * FROM [general] ;"
        Get_Options = True
        Dim xConnection As New OleDb.OleDbConnection(oBASE1.cCONNECTION_String_DATA)
        Dim xsqlComm As New OleDb.OleDbCommand(xSQL, xConnection)
        ' An Open error is caught and shown only when oBASE1.z_user is set, and execution still
        ' goes on to ExecuteReader.
        If xConnection.State = ConnectionState.Closed Then
            Try
                xConnection.Open()
            Catch ex As Exception
                If oBASE1.z_user Then MessageBox.Show(ex.Message)
            End Try
        End If
        Dim xReader As OleDb.OleDbDataReader
        xReader = xsqlComm.ExecuteReader()
        If xReader.HasRows Then
            Do While xReader.Read()
                With Me
                    ' Columns assigned directly, with no IsDBNull test, must hold a value; a
                    ' DBNull there cannot convert to Boolean, Integer or String, and the
                    ' assignment throws.
                    ._sRound_v = xReader("sal_round")
                    ._pRound_v = xReader("pur_round")
                    ._pDialog_v = xReader("prnt_d")
                    ._BillWisePayment_v = xReader("bill_wise_pay")
                    ._ItemCatSupport_v = xReader("icat_support")
                    ._BatchSupport_v = xReader("bat_support")
                    ._WithBlankBatch_v = xReader("with_blank_bat")
                    ._qtyDecCount_v = xReader("qty_dec")
                    ._maxSParti_v = xReader("max_bill")
                    ._BillRepo_v = xReader("bill_repo")
                    ._BillTitle_v = xReader("bill_title")
                    ' rem_v is filled here, but the rem2 getter queries the rem column again each
                    ' time it is read.
                    .rem_v = IIf(IsDBNull(xReader("rem")), "", xReader("rem"))
                    ' ToString turns a DBNull into an empty string before Trim, so Back_Pic starts
                    ' from "" rather than failing.
                    .back_pic_v = xReader("back_pic").ToString().Trim
                    .back_colo_v = xReader("back_colo")
                    ._centuryOff_v = xReader("Century_Off")
                    ._routeSupport_v = xReader("rute_support")
                    _showOthrRepo1st_v = xReader("tab_othr")
                    ' print_rut is read only when route support is on; otherwise _PrintRoute_v
                    ' keeps its earlier value, False on a first load.
                    If ._routeSupport_v Then ._PrintRoute_v = xReader("print_rut")
                    ._showFIFO_v = xReader("see_fifo")
                    ._icAfterDisc_v = xReader("ic_after_disc")
                    ._icOnFree_v = xReader("ic_on_free")
                    ._DOSbill_v = xReader("dos_prn")
                    ._ban_exp_days_v = xReader("ban_exp_dy")
                    ._hide_ban_exp_v = xReader("hide_ban_exp")
                    .ban_cr_limit_v = IIf(IsDBNull(xReader("ban_cr_limit")), False, xReader("ban_cr_limit"))
                    .ban_limit_amt_v = IIf(IsDBNull(xReader("ban_limit_amt")), False, xReader("ban_limit_amt"))
                    .bill_pay_choose_v = xReader("bill_pay_choose")
                    .pur_BtoB_v = xReader("pur_BtoB")
                    ' The two flags are read first and then forced off, so this test must stay
                    ' after them. Example: bill_wise_pay False with bill_pay_choose True makes
                    ' bill_pay_choose return False.
                    If Not _BillWisePayment_v Then
                        .bill_pay_choose_v = False
                        .pur_BtoB_v = False
                    End If
                    .tdis_after_idis_v = xReader("tdis_after_idis")
                    .calby_mrp_v = xReader("calby_mrp")
                    ' IIf evaluates both branches, which works here because reading a DBNull
                    ' column returns DBNull.Value without throwing; DBNull gives format 1.
                    .dos_format_v = IIf(IsDBNull(xReader("dos_format")), 1, xReader("dos_format"))
                    .col80_prn_v = xReader("col80_prn")
                    .show_ed_v = xReader("show_ed")
                    .idis_by_ptr_v = xReader("idis_by_ptr")
                    .show_cst_v = xReader("show_cst")
                    .cr_sal_prefix_v = xReader("Cr_sal_prefix")
                    .cash_sal_prefix_v = xReader("Cash_sal_prefix")
                    .juries_v = xReader("juries")
                    .y_idis_amt_p_v = xReader("y_idis_amt_p")
                    .y_tdis_amt_p_v = xReader("y_tdis_amt_p")
                    .y_idis_amt_s_v = xReader("y_idis_amt_s")
                    .y_tdis_amt_s_v = xReader("y_tdis_amt_s")
                    ' DBNull becomes "" before ToString and Trim, so a null backup folder reads as
                    ' an empty string.
                    .defa_bak_dir_v = IIf(IsDBNull(xReader("defa_bak_dir")), "", xReader("defa_bak_dir")).ToString().Trim
                    .adj_sal_retu_v = xReader("adj_sal_retu")
                    .prn_adj_sal_retu_v = xReader("prn_adj_sal_retu")
                    .show_all_bal_v = xReader("show_all_bal")
                    .expand_pg_v = xReader("expand_pg")
                    .add_sale_vat_v = xReader("add_sale_vat")
                    .sal_repl_by_fr_v = xReader("sal_repl_by_fr")
                    .auto_bak_v = IIf(IsDBNull(xReader("auto_bak")), 1, xReader("auto_bak"))
                    .show_prev_rt_v = IIf(IsDBNull(xReader("show_prev_rt")), 1, xReader("show_prev_rt"))
                    'stax_typ
                    If isFIELD("stax_typ", xReader) Then .stax_typ_v = xReader("stax_typ")
                    'export_format
                    If isFIELD("export_format", xReader) Then .export_format_v = IIf(IsDBNull(xReader("export_format")), "", xReader("export_format"))
                    'edit_by_owner_usr
                    If isFIELD("edit_by_owner_usr", xReader) Then .edit_by_owner_usr_v = xReader("edit_by_owner_usr")
                    'del_by_owner_usr
                    If isFIELD("del_by_owner_usr", xReader) Then .del_by_owner_usr_v = xReader("del_by_owner_usr")
                    's_repl_by_ex_refund
                    If isFIELD("s_repl_by_ex_refund", xReader) Then .s_repl_by_ex_refund_v = xReader("s_repl_by_ex_refund")
                End With
            Loop
        End If
        ' The reader must be closed before the same command runs the [system] query on this
        ' connection.
        xReader.Close()
        If xConnection.State = ConnectionState.Closed Then xConnection.Open()
        xsqlComm.CommandText = "SELECT * FROM [system] ;"
        xReader = xsqlComm.ExecuteReader()
        If xReader.HasRows Then
            Do While xReader.Read()
                With Me
                    ' A DBNull date becomes Nothing, which for a Date is its minimum value,
                    ' replacing the today default set at construction.
                    .Open_dt_v = IIf(IsDBNull(xReader("open_dt")), Nothing, xReader("open_dt"))
                    .Close_dt_v = IIf(IsDBNull(xReader("close_dt")), Nothing, xReader("close_dt"))
                    ' The [system] row also updates the shared oBASE1 state, not only this object.
                    oBASE1.SoftUsr = IIf(IsDBNull(xReader("s_usr")), "", xReader("s_usr"))
                    .co_nm_v = IIf(IsDBNull(xReader("co_nm")), "", xReader("co_nm"))
                    ' Co_Nm and cPeriod are refreshed only when the company name differs from the
                    ' one oBASE1 already holds, so new period dates under the same name leave
                    ' cPeriod unchanged. cPeriod then reads as "dd/MM/yy  to  dd/MM/yy", with two
                    ' spaces on each side of "to".
                    If .co_nm_v <> oBASE1.Co_Nm Then
                        oBASE1.Co_Nm = .co_nm_v
                        oBASE1.cPeriod = Format(.Open_dt, "dd/MM/yy").Trim & "  to  " & Format(.Close_dt, "dd/MM/yy").Trim
                    End If
                    .co_add1_v = IIf(IsDBNull(xReader("add1")), "", xReader("add1"))
                    .co_add2_v = IIf(IsDBNull(xReader("add2")), "", xReader("add2"))
                    .co_add3_v = IIf(IsDBNull(xReader("add3")), "", xReader("add3"))
                    .co_add4_v = IIf(IsDBNull(xReader("add4")), "", xReader("add4"))
                    .dl_no_v = IIf(IsDBNull(xReader("dl_no")), "", xReader("dl_no"))
                    .reg_no_v = IIf(IsDBNull(xReader("reg_no")), "", xReader("reg_no"))
                    .tin_v = IIf(IsDBNull(xReader("tin")), "", xReader("tin"))
                    .dl_dt_v = IIf(IsDBNull(xReader("dl_dt")), "", xReader("dl_dt"))
                    ' reg_dt_v and tin_dt_v are Strings: a DBNull stores Nothing, which the next
                    ' two lines turn into "", and a real date is stored as its string conversion.
                    .reg_dt_v = IIf(IsDBNull(xReader("reg_dt")), Nothing, xReader("reg_dt"))
                    .tin_dt_v = IIf(IsDBNull(xReader("tin_dt")), Nothing, xReader("tin_dt"))
                    .reg_dt_v = IIf(.reg_dt_v Is Nothing, "", .reg_dt_v)
                    .tin_dt_v = IIf(.tin_dt_v Is Nothing, "", .tin_dt_v)
                End With
            Loop
        End If
        xReader.Close()
        ' Closing the connection ends the load; the yesOPTION flag is set only after this point.
        If xConnection.State = ConnectionState.Open Then xConnection.Close()
        yesOPTION_v = True
    End Function
    ''' <summary>
    ''' Reports whether the current row has a column named fld. Reading a missing column throws,
    ''' which is caught, shown only when oBASE1.z_user is set, and yields False. A present column
    ''' holding DBNull returns DBNull.Value, not Nothing, so it still counts as present. A reader
    ''' with no rows gives False.
    ''' </summary>
    Private Function isFIELD(ByVal fld As String, ByRef r As OleDb.OleDbDataReader) As Boolean
        Dim rr As Object = Nothing
        If r.HasRows Then
            Try
                rr = r.Item(fld)
            Catch ex As Exception
                If oBASE1.z_user Then MessageBox.Show(fld, "[oOPTION]: Field not present")
            End Try
        End If
        If rr Is Nothing Then
            isFIELD = False
        Else
            isFIELD = True
        End If
    End Function
    ''' <summary>
    ''' Lets callers tell whether Get_Options has finished a full load.
    ''' </summary>
    ReadOnly Property yesOPTION() As Boolean
        Get
            yesOPTION = yesOPTION_v
        End Get
    End Property
    ReadOnly Property showFIFO() As Boolean
        Get
            showFIFO = _showFIFO_v
        End Get
    End Property
    ReadOnly Property icAfterDisc() As Boolean
        Get
            icAfterDisc = _icAfterDisc_v
        End Get
    End Property
    ReadOnly Property icOnFree() As Boolean
        Get
            icOnFree = _icOnFree_v
        End Get
    End Property
    ReadOnly Property DOSbill() As Boolean
        Get
            Return _DOSbill_v
        End Get
    End Property
    ReadOnly Property ban_exp_days() As Integer
        Get
            Return _ban_exp_days_v
        End Get
    End Property
    ReadOnly Property hide_ban_exp() As Boolean
        Get
            Return _hide_ban_exp_v
        End Get
    End Property
    ''' <summary>
    ''' Always False while RouteSupport is off, unless an earlier row of the same load set it.
    ''' </summary>
    ReadOnly Property PrintRoute() As Boolean
        Get
            Return _PrintRoute_v
        End Get
    End Property
    ''' <summary>
    ''' Always False when BillWisePayment is False, because Get_Options clears it in that case;
    ''' pur_BtoB follows the same rule.
    ''' </summary>
    ReadOnly Property bill_pay_choose() As Boolean
        Get
            Return bill_pay_choose_v
        End Get
    End Property
    ReadOnly Property pur_BtoB() As Boolean
        Get
            Return pur_BtoB_v
        End Get
    End Property
    ReadOnly Property tdis_after_idis() As Boolean
        Get
            Return tdis_after_idis_v
        End Get
    End Property
    ReadOnly Property calby_mrp() As Boolean
        Get
            Return calby_mrp_v
        End Get
    End Property
    ReadOnly Property ban_cr_limit() As Boolean
        Get
            Return ban_cr_limit_v
        End Get
    End Property
    ReadOnly Property ban_limit_amt() As Boolean
        Get
            Return ban_limit_amt_v
        End Get
    End Property
    ReadOnly Property y_idis_amt_p() As Boolean
        Get
            Return y_idis_amt_p_v
        End Get
    End Property
    ReadOnly Property y_tdis_amt_p() As Boolean
        Get
            Return y_tdis_amt_p_v
        End Get
    End Property
    ReadOnly Property y_idis_amt_s() As Boolean
        Get
            Return y_idis_amt_s_v
        End Get
    End Property
    ReadOnly Property y_tdis_amt_s() As Boolean
        Get
            Return y_tdis_amt_s_v
        End Get
    End Property
    ReadOnly Property stax_typ() As Integer
        Get
            Return stax_typ_v
        End Get
    End Property
    ReadOnly Property showOthrRepo1st() As Boolean
        Get
            Return _showOthrRepo1st_v
        End Get
    End Property
    ReadOnly Property dos_format() As Integer
        Get
            Return dos_format_v
        End Get
    End Property
    ReadOnly Property col80_prn() As Boolean
        Get
            Return col80_prn_v
        End Get
    End Property
    ReadOnly Property show_ed() As Boolean
        Get
            Return show_ed_v
        End Get
    End Property
    ReadOnly Property idis_by_ptr() As Boolean
        Get
            Return idis_by_ptr_v
        End Get
    End Property
    ReadOnly Property show_cst() As Boolean
        Get
            Return show_cst_v
        End Get
    End Property
    ReadOnly Property cr_sal_prefix() As String
        Get
            Return cr_sal_prefix_v
        End Get
    End Property
    ReadOnly Property cash_sal_prefix() As String
        Get
            Return cash_sal_prefix_v
        End Get
    End Property
    ReadOnly Property juries() As String
        Get
            Return juries_v
        End Get
    End Property
    ReadOnly Property defa_bak_dir() As String
        Get
            Return defa_bak_dir_v
        End Get
    End Property
    ReadOnly Property adj_sal_retu() As Boolean
        Get
            Return adj_sal_retu_v
        End Get
    End Property
    ReadOnly Property prn_adj_sal_retu() As Boolean
        Get
            Return prn_adj_sal_retu_v
        End Get
    End Property
    ReadOnly Property show_all_bal() As Boolean
        Get
            Return show_all_bal_v
        End Get
    End Property
    ReadOnly Property expand_pg() As Boolean
        Get
            Return expand_pg_v
        End Get
    End Property
    ReadOnly Property add_sale_vat() As Boolean
        Get
            Return add_sale_vat_v
        End Get
    End Property
    ReadOnly Property sal_repl_by_fr() As Boolean
        Get
            Return sal_repl_by_fr_v
        End Get
    End Property
    ReadOnly Property auto_bak() As Integer
        Get
            Return auto_bak_v
        End Get
    End Property
    ReadOnly Property show_prev_rt() As Double
        Get
            Return show_prev_rt_v
        End Get
    End Property
    ReadOnly Property new_btob() As Boolean
        Get
            Return new_btob_v
        End Get
    End Property
    ReadOnly Property export_format() As String
        Get
            Return export_format_v
        End Get
    End Property
    ReadOnly Property edit_by_owner_usr() As Boolean
        Get
            Return edit_by_owner_usr_v
        End Get
    End Property
    ReadOnly Property del_by_owner_usr() As Boolean
        Get
            Return del_by_owner_usr_v
        End Get
    End Property
    ReadOnly Property s_repl_by_ex_refund() As Boolean
        Get
            Return s_repl_by_ex_refund_v
        End Get
    End Property
    ''' <summary>
    ''' Each read creates a new, closed connection to the data database; the caller must open it and
    ''' close it.
    ''' </summary>
    ReadOnly Property oOPTION_CONNECTION() As OleDb.OleDbConnection
        Get
            oOPTION_CONNECTION = New OleDb.OleDbConnection(oBASE1.cCONNECTION_String_DATA)
        End Get
    End Property
    ''' <summary>
    ''' These fields are declared here but are filled by Get_Options in the same way as those above.
    ''' </summary>
    Private _sRound_v As Boolean
    Private _pRound_v As Boolean
    Private _centuryOff_v As Boolean
    Private _routeSupport_v As Boolean
    Private back_colo_v As Integer
    ReadOnly Property sRound() As Boolean
        Get
            Return _sRound_v
        End Get
    End Property
    ReadOnly Property pRound() As Boolean
        Get
            Return _pRound_v
        End Get
    End Property
    ReadOnly Property pDialog() As Boolean
        Get
            Return _pDialog_v
        End Get
    End Property
    ReadOnly Property BillWisePayment() As Boolean
        Get
            Return _BillWisePayment_v
        End Get
    End Property
    ReadOnly Property ItemCatSupport() As Boolean
        Get
            Return _ItemCatSupport_v
        End Get
    End Property
    ReadOnly Property BatchSupport() As Boolean
        Get
            Return _BatchSupport_v
        End Get
    End Property
    ReadOnly Property WithBlankBatch() As Boolean
        Get
            Return _WithBlankBatch_v
        End Get
    End Property
    ReadOnly Property CenturyOff() As Boolean
        Get
            Return _centuryOff_v
        End Get
    End Property
    ReadOnly Property RouteSupport() As Boolean
        Get
            Return _routeSupport_v
        End Get
    End Property
    ReadOnly Property qtyDecCount() As Integer
        Get
            Return _qtyDecCount_v
        End Get
    End Property
    ReadOnly Property back_colo() As Integer
        Get
            Return back_colo_v
        End Get
    End Property
    Private _qtyDecSize_v As String
    ReadOnly Property qtyDecSize() As String
        Get
            ' Builds nine '#' characters, then "0.", then one '0' per quantity decimal. Example:
            ' qtyDecCount 3 gives "#########0.000". The string is rebuilt on every read, so it
            ' follows the loaded qty_dec.
            _qtyDecSize_v = StrDup(9, "#") & "0." & StrDup(qtyDecCount, "0")
            Return _qtyDecSize_v
        End Get
    End Property
    Private qtyFormat_v As String
    ReadOnly Property qtyFormat() As String
        Get
            ' Produces the same string as qtyDecSize, from the same qtyDecCount.
            qtyFormat_v = StrDup(9, "#") & "0." & StrDup(qtyDecCount, "0")
            Return qtyFormat_v
        End Get
    End Property
    ReadOnly Property dtFormat() As String
        Get
            ' Selects a two-digit year when Century_Off is set, and a four-digit year otherwise.
            If CenturyOff Then
                Return "dd/MM/yy"
            Else
                Return "dd/MM/yyyy"
            End If
        End Get
    End Property
    ReadOnly Property maxSParti() As Integer
        Get
            ' For an Integer, comparing with Nothing means comparing with 0, so a max_bill of 0
            ' (or no load yet) is replaced by 12 and stored. Example: max_bill 0 makes maxSParti
            ' return 12.
            _maxSParti_v = IIf(_maxSParti_v = Nothing, 12, _maxSParti_v)
            Return _maxSParti_v
        End Get

    End Property
    ''' <summary>
    ''' Returns one [general] column as a Double. cFld is placed directly into the SQL text, so it
    ''' must be a valid column name. No rows returns 0, and a DBNull value fails the conversion.
    ''' Each call opens its own connection.
    ''' </summary>
    Public Function Get_Value(ByVal cFld As String) As Double
        Dim xSQL As String = "SELECT TOP 1 " & cFld & " FROM [general] ;"
        Get_Value = 0
        Dim xConnection As OleDb.OleDbConnection = oOPTION_CONNECTION
        xConnection.Open()
        Dim xsqlComm As New OleDb.OleDbCommand(xSQL, xConnection)
        Dim xReader As OleDb.OleDbDataReader
        xReader = xsqlComm.ExecuteReader()
        Do While xReader.Read()
            Get_Value = xReader(cFld)
        Loop
        xConnection.Close()
    End Function
    ''' <summary>
    ''' Other code may set the period dates, but the next Get_Options overwrites them from [system].
    ''' </summary>
    Property Open_dt() As Date
        Get
            Return Open_dt_v
        End Get
        Set(ByVal value As Date)
            Open_dt_v = value
        End Set
    End Property
    Property Close_dt() As Date
        Get
            Return Close_dt_v
        End Get
        Set(ByVal value As Date)
            Close_dt_v = value
        End Set
    End Property
    Private co_nm_v As String = ""
    ReadOnly Property co_nm() As String
        Get
            Return co_nm_v
        End Get
    End Property
    Private co_add1_v As String = ""
    ReadOnly Property co_add1() As String
        Get
            Return co_add1_v
        End Get
    End Property
    Private co_add2_v As String = ""
    ReadOnly Property co_add2() As String
        Get
            Return co_add2_v
        End Get
    End Property
    Private co_add3_v As String = ""
    ReadOnly Property co_add3() As String
        Get
            Return co_add3_v
        End Get
    End Property
    Private co_add4_v As String = ""
    ReadOnly Property co_add4() As String
        Get
            Return co_add4_v
        End Get
    End Property
    Private dl_no_v As String = ""
    ReadOnly Property dl_no() As String
        Get
            Return dl_no_v
        End Get
    End Property
    Private dl_dt_v As String = ""
    ReadOnly Property dl_dt() As String
        Get
            Return dl_dt_v
        End Get
    End Property
    Private reg_no_v As String = ""
    ReadOnly Property reg_no() As String
        Get
            Return reg_no_v
        End Get
    End Property
    Private reg_dt_v As String = ""
    ReadOnly Property reg_dt() As String
        Get
            Return reg_dt_v
        End Get
    End Property
    Private tin_v As String = ""
    ReadOnly Property tin() As String
        Get
            Return tin_v
        End Get
    End Property
    Private tin_dt_v As String = ""
    ReadOnly Property tin_dt() As String
        Get
            Return tin_dt_v
        End Get
    End Property
    ReadOnly Property BillRepo() As String
        Get
            Return _BillRepo_v
        End Get
    End Property
    ReadOnly Property BillTitle() As String
        Get
            Return _BillTitle_v
        End Get
    End Property
    Private rem1_v As String
    Property rem1() As String
        Get
            ' Returns the stored text when it is not empty; otherwise it falls back to rem2. In
            ' VB, Nothing compares equal to "", so an unset rem1 also falls back and triggers a
            ' database read.
            Return IIf(rem1_v <> "", rem1_v, rem2)
        End Get
        Set(ByVal value As String)
            rem1_v = value
        End Set
    End Property
    Private rem_v As String
    Property rem2() As String
        Get
            ' Each read queries the rem column again and overwrites rem_v, so a value given to the
            ' setter is replaced on the next read.
            rem_v = Get_Value2("rem")
            Return rem_v
        End Get
        Set(ByVal value As String)
            rem_v = value
        End Set
    End Property
    Private back_pic_v As String
    Property Back_Pic() As String
        Get
            ' Returns "" when the path is empty, Nothing or names no existing file. The cleared
            ' value is stored, so later reads stay "" even if the file appears afterwards.
            back_pic_v = IIf(back_pic_v <> "", IIf(IO.File.Exists(back_pic_v), back_pic_v, ""), "")
            Return back_pic_v
        End Get
        Set(ByVal value As String)
            back_pic_v = value
        End Set
    End Property
    ''' <summary>
    ''' The string version of Get_Value: it reads the first [general] row, with the same column-name
    ''' rule, and turns DBNull into "".
    ''' </summary>
    Public Function Get_Value2(ByVal cFld As String) As String
        Dim xSQL As String = "SELECT TOP 1 " & cFld & " FROM [general] ;"
        Get_Value2 = ""
        Dim xConnection As OleDb.OleDbConnection = oOPTION_CONNECTION
        xConnection.Open()
        Dim xsqlComm As New OleDb.OleDbCommand(xSQL, xConnection)
        Dim xReader As OleDb.OleDbDataReader
        xReader = xsqlComm.ExecuteReader()
        Do While xReader.Read()
            Get_Value2 = IIf(IsDBNull(xReader(cFld)), "", xReader(cFld))
        Loop
        xConnection.Close()
        Return Get_Value2
    End Function
    ''' <summary>
    ''' Reads cFldNM1 from the first [system] row and returns it plus 1. When yUpdate is set, it
    ''' also writes that value back. Example: a stored 41 returns 42 and, with yUpdate, the column
    ''' becomes 42. Without yUpdate the number is only returned and the table is unchanged.
    ''' </summary>
    Public Function gen_From_System(ByVal cFldNM1 As String, ByVal yUpdate As Boolean) As Double
        Dim xSQL As String = "SELECT TOP 1 * FROM [system] ;"
        gen_From_System = 0
        Dim xConnection As OleDb.OleDbConnection = oOPTION_CONNECTION
        xConnection.Open()
        Dim xsqlComm As New OleDb.OleDbCommand(xSQL, xConnection)
        Dim DataAdapter As OleDb.OleDbDataAdapter
        Dim DataSet As New DataSet
        Dim oDBase As New oDBase(oBASE1.DATA_PATH, "")
        DataAdapter = oDBase.getdAdapter(DataSet, "SELECT TOP 1 * FROM [system] ;", "[system]")
        DataAdapter.Fill(DataSet, "system")
        xConnection.Close()
        ' [system] must have at least one row, or Rows(0) throws; the stored value must also be
        ' numeric for the + 1.
        gen_From_System = DataSet.Tables("system").Rows(0).Item(cFldNM1) + 1
        ' The UPDATE has no WHERE clause, so it sets the column on every row of [system].
        Dim cSQL As String = "UPDATE [system] SET " & cFldNM1 & " = ? "
        xConnection.Open()
        Dim xsqlUpdt As New OleDb.OleDbCommand(cSQL, xConnection)
        ' The new number is passed as a String parameter in the single ? position of the UPDATE.
        xsqlUpdt.Parameters.AddWithValue("?", String.Format("{0}", gen_From_System))
        If yUpdate Then
            ' The command is attached to the adapter but then run directly with ExecuteNonQuery on
            ' the reopened connection.
            DataAdapter.UpdateCommand = xsqlUpdt
            Try
                DataAdapter.UpdateCommand.ExecuteNonQuery()
            Catch
                Console.WriteLine("Sorry! Error! Canceling request")
                ' A failed update writes a console message and returns 0 instead of the new
                ' number.
                gen_From_System = 0
            End Try
        End If
        xConnection.Close()
    End Function
End Class
