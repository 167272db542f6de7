' Loads sale lines joined with their sale header and item description into a new DataSet through
' OLE DB. The connection, query and table name are fixed constants, and the shared CustomerDataSet
' property runs the query on each access.
Imports System.Data
Imports System.Data.OleDb

Public Class oDataSetConfig

    Private Const CONNECTION_STRING As String = "Provider=VFPOLEDB.1;Data Source=E:\HISABxp\DATA\001;Password='';Collating Sequence=MACHINE;"
    Private Const QUERY_STRING As String = "SELECT * FROM SALES,SALTRAN,ITEM WHERE sales.invoice_no=saltran.invoice_no and saltran.itemno=item.itemno"
    Private Const DATATABLE_NAME As String = "saltran"
    Private Const sql As String = "SELECT `item`.`descript`, `sales`.`invoice_no`, `sales`.`s_date`, `sales`.`challan_no`, `sales`.`cashmem_no`, `sales`.`bill_no`, `sales`.`net`, `sales`.`orgname`, `sales`.`add`, `sales`.`route`, `sales`.`HROW_NO`, `saltran`.`itemno`, `saltran`.`qty`, `saltran`.`i_amount`,  `saltran`.`ic_charge`, `saltran`.`net_ic`  FROM   (`sales` `sales` INNER JOIN `saltran` `saltran` ON `sales`.`invoice_no`=`saltran`.`invoice_no`) INNER JOIN `item` `item` ON `saltran`.`itemno`=`item`.`itemno`  ORDER BY `sales`.`invoice_no`"

    ''' <summary>
    ''' Each read builds a fresh DataSet and queries the database again, so keep the result if it is
    ''' needed more than once.
    ''' </summary>
    Public Shared ReadOnly Property CustomerDataSet() As DataSet
        Get
            Dim customerDS As New DataSet()

            Dim oleDBConn As New OleDbConnection(CONNECTION_STRING)
            Dim oleDBAdapter As New OleDbDataAdapter(sql, oleDBConn)

            ' Fill opens the closed connection and closes it again. The rows go into a table named
            ' "saltran", sorted by invoice number. The inner joins drop sale lines that have no
            ' matching sale or item.
            oleDBAdapter.Fill(customerDS, DATATABLE_NAME)
            Return customerDS
        End Get
    End Property
End Class
