' Holds the application's shared data-access and form helpers in one module. Most lookups run a
' parameterised query and return the value from the last row read, or the type's default when no
' row matches. Posting routines pass ids to stored procedures or run UPDATE/DELETE statements
' against stock, accounts, loans, payroll and patient tables. A long run of Populate/Load/List
' routines binds combo boxes to DataTables. Most methods build their command on the connection
' returned by Conn and end with Conn.Close or cmd.Connection.Close. Shared state ties some calls
' together: cStockId links the two inventory posting calls, the validators set HasErrors, and
' IsLoading is raised while lists fill.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Text.RegularExpressions


Module ModFunctions
    Public intInputBoxCancel As Integer
    Public LoggedPass As String = ""
    ''' <summary>
    ''' Stock header id kept between calls. PostToInventoryControl stores the procedure's result
    ''' here and returns at once while it is above zero. PostToInventoryControlDetails resets it to
    ''' 0, which lets the next invoice be posted.
    ''' </summary>
    Public cStockId As Integer = 0
    Public LoggedDoctorID As Integer = 0
    Public NotifyType As String = ""
    Public AdmissionMinHours As Integer = 5
    Public HasDuplicate As Boolean = False
    ''' <summary>
    ''' PopulateListView adds one to this for each row it reads, not each column. Nothing in this
    ''' module resets it, so across several calls it keeps counting from its previous total.
    ''' </summary>
    Public DatabaseColumnsNo As Integer = 0
    Public ExcelColumnsNo As Integer = 0
    ''' <summary>
    ''' PopulateListView sets this to the index of the last column it walked. For a row with five
    ''' columns it ends at 4. It is not touched when a row has only one column.
    ''' </summary>
    Public LogCount As Integer = 0
    ''' <summary>
    ''' DomainMapper sets this to True when IdnMapping rejects a domain. Nothing in this module sets
    ''' it back to False, so one bad domain leaves it True for later calls.
    ''' </summary>
    Private IsInvalid As Boolean = False
    Public DisplayVersionText As String = ""

    ''' <summary>
    ''' Pins obj with a pinned GCHandle, reads its address as a 32-bit integer and frees the handle
    ''' before returning. The number is therefore only the address at the moment of the call.
    ''' Allocating a pinned handle throws ArgumentException for objects that hold references;
    ''' strings and arrays of primitive values can be pinned.
    ''' </summary>
    Public Function StrPtr(ByVal obj As Object) As Integer
        Dim handle As GCHandle = GCHandle.Alloc(obj, GCHandleType.Pinned)
        Dim ptr As Integer = handle.AddrOfPinnedObject().ToInt32()
        handle.Free()
        Return ptr
    End Function

    Public Sub PostInvoice(ByVal InvoiceNum As Integer)
    End Sub
    ''' <summary>
    ''' Adds Qty to the item's Stock inside one UPDATE, so the database does the arithmetic. Stock
    ''' 10 with Qty -3 becomes 7, and with Qty 3 becomes 13. An ItemID that matches no item updates
    ''' nothing and raises no error. If the update fails, a critical message box is shown and the
    ''' method still reaches the Close below.
    ''' </summary>
    Public Sub ChangeStockLevels(ByVal ItemID As Integer, ByVal Qty As Decimal)
        Dim Cmd As New SqlClient.SqlCommand
        Cmd.CommandText = "UPDATE [prp_Items] SET [Stock] = [Stock]+@Qty WHERE Item_id=@ItemID"
        Cmd.CommandType = CommandType.Text
        Cmd.Connection = Conn()
        Cmd.Parameters.AddWithValue("@ItemID", ItemID)
        Cmd.Parameters.AddWithValue("@Qty", Qty)
        ''Change stock levels
        Try
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error Updating Stock Levels", MsgBoxStyle.Critical, "Stock Levels Update")
        End Try
        Conn().Close()
        Cmd.Parameters.Clear()
    End Sub
    ''' <summary>
    ''' Runs UpdateStockfrmInv for one invoice and keeps, in the shared cStockId, the first column
    ''' of the last row the procedure returns. Because of the early exit, a second header cannot be
    ''' posted until PostToInventoryControlDetails has cleared cStockId. Calls must therefore
    ''' alternate: header first, then details. An error is shown in a message box and leaves
    ''' cStockId unchanged.
    ''' </summary>
    Public Sub PostToInventoryControl(ByVal InvoiceNo As Integer, ByVal UserId As Integer, ByVal TransTypeID As Integer, ByVal TransTypeName As String)
        If cStockId > 0 Then Exit Sub
        Dim strQuery As String
        strQuery = "UpdateStockfrmInv"
        Dim RetCode As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strQuery, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@InvoiceNo", InvoiceNo)
        cmd.Parameters.AddWithValue("@UserId", UserId)
        cmd.Parameters.AddWithValue("@TransTypeID", TransTypeID)
        cmd.Parameters.AddWithValue("@TransTypeName", TransTypeName)
        Try
            RetCode = cmd.ExecuteReader()
            While RetCode.Read
                ' The value is read as text and converted to Integer when assigned. A non-numeric
                ' value throws here and goes to the Catch, so cStockId keeps whatever earlier rows
                ' set.
                cStockId = RetCode.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs UpdateStockDetailsfrmInv for one stock id and reference, and does nothing when StockID
    ''' is zero or less. One parameter is also named cStockId and hides the module field, so the
    ''' field is reached as ModFunctions.cStockId. The field is cleared as soon as ExecuteReader
    ''' returns without throwing. If the procedure call fails, cStockId stays set and
    ''' PostToInventoryControl keeps exiting early.
    ''' </summary>
    Public Sub PostToInventoryControlDetails(ByVal InvoiceNo As Long, ByVal StockID As Integer, ByVal Ref As String, ByVal cStockId As Integer)
        If StockID > 0 Then
            Dim strQuery As String
            strQuery = "UpdateStockDetailsfrmInv"
            Dim RetCode As SqlDataReader = Nothing
            Dim ErrString As String = ""
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strQuery, Conn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@StockcId", StockID)
            cmd.Parameters.AddWithValue("@InvoiceNo", InvoiceNo)
            cmd.Parameters.AddWithValue("@Ref", Ref)
            Try
                RetCode = cmd.ExecuteReader()
                ModFunctions.cStockId = 0
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Looks up AccountCode by exact AccountName and returns the value from the last matching row,
    ''' or 0 when none match. Values are read as text and converted to Long. A NULL column therefore
    ''' gives an empty string, and its conversion throws. The empty Catch then returns whatever the
    ''' loop had already set, which is 0 on the first row. The connection is closed before
    ''' returning, even after an error.
    ''' </summary>
    Function GetAccountCode(ByVal AccountName As String) As Long
        'get account code
        Dim SQLText As String = "SELECT AccountCode FROM prp_AccountsCard WHERE AccountName=@AccountName"
        Dim RetCode As SqlDataReader = Nothing
        Dim AccountCode As Long
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AccountName", AccountName)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                AccountCode = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return AccountCode


    End Function
    ''' <summary>
    ''' Returns AccountId for an AccountCode in the same way as GetAccountCode. The last matching
    ''' row wins, the result is 0 when nothing matches, errors are swallowed and the connection is
    ''' closed afterwards.
    ''' </summary>
    Function GetAccountID(ByVal AccountCode As String) As Long
        'get account ID
        Dim SQLText As String = "select AccountId from prp_AccountsCard where AccountCode=@AccountCode"
        Dim RetCode As SqlDataReader = Nothing
        Dim AccountID As Long
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AccountCode", AccountCode)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                AccountID = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return AccountID


    End Function
    ''' <summary>
    ''' Maps a system user id to the DoctorId whose LinkedUserID points at it. The result is 0 when
    ''' no doctor is linked or when the query throws, because the empty Catch leaves DoctorID at its
    ''' default. If several doctors share one linked user, the last row read is returned.
    ''' </summary>
    Function GetDoctorID(ByVal LinkedUserID As Integer) As Integer
        'get doctor ID
        Dim DoctorID As Integer
        Dim SQLText As String = "SELECT DoctorId FROM prp_Doctors WHERE LinkedUserID=@LinkedUserID"
        Dim RetCode As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@LinkedUserID", LinkedUserID)
        Try
            RetCode = cmd.ExecuteReader
            If RetCode.HasRows Then
                While RetCode.Read
                    DoctorID = RetCode.Item(0).ToString
                End While
            Else
                DoctorID = 0
            End If
        Catch ex As Exception

        End Try
        Conn.Close()
        Return DoctorID
    End Function
    ''' <summary>
    ''' Returns AccId from the chart of accounts for an exact account name. It follows the same
    ''' last-row, zero-default, swallow-errors pattern as GetAccountCode.
    ''' </summary>
    Function GetChartofAccountID(ByVal AccountName As String) As Long
        'get Account ID
        Dim SQLText As String = "SELECT AccId FROM prp_ChartofAccounts WHERE AccountName=@AccountName"
        Dim RetCode As SqlDataReader = Nothing
        Dim AccountID As Long
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AccountName", AccountName)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                AccountID = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return AccountID

    End Function
    ''' <summary>
    ''' Calls the GetNextNumber procedure with the table name and returns the first column of the
    ''' last row as a string. When no rows come back it returns "0", because the integer 0 is
    ''' converted to text when assigned to the String. There is no Try, so a database error
    ''' propagates to the caller.
    ''' </summary>
    Function getIndex(ByVal srcTable As String) As String
        Dim SQLText As String = ""
        Dim RetCode As SqlDataReader = Nothing
        Dim Localcmd As New SqlClient.SqlCommand("GetNextNumber", Conn)
        Localcmd.CommandType = CommandType.StoredProcedure
        Dim lparm(0) As SqlClient.SqlParameter
        Dim lprmIndex As String = srcTable
        lparm(0) = New SqlClient.SqlParameter("@Tablename", SqlDbType.Text)

        lparm(0).Value = lprmIndex

        Localcmd.Parameters.Add(lparm(0))

        RetCode = Localcmd.ExecuteReader()
        ' The parameter has already been sent by ExecuteReader, so clearing it here only empties
        ' the command object's collection.
        Localcmd.Parameters.Clear()
        If RetCode.HasRows Then
            While RetCode.Read
                SQLText = RetCode.Item(0).ToString
            End While
        Else
            SQLText = 0

        End If
        Return SQLText

    End Function
    ''' <summary>
    ''' Runs AddUpdate_AccountDetails for a reference number and entry type. The CommandTimeout of
    ''' 100000 seconds, about 27.8 hours, keeps long postings from being cut off at the 30-second
    ''' default. Any failure inside the Try, including building the command, shows an exclamation
    ''' box titled "Posting ...", and the connection is still closed afterwards.
    ''' </summary>
    Public Sub PostAccountDetails(ByVal refno As Long, ByVal entrytype As Long)
        Try
            Dim strQuery As String
            strQuery = "AddUpdate_AccountDetails"
            Dim RetCode As SqlDataReader = Nothing
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strQuery, Conn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 100000
            cmd.Parameters.AddWithValue("@RefNo", refno)
            cmd.Parameters.AddWithValue("@EntryType", entrytype)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Posting ...")
        End Try
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Same call shape as PostAccountDetails, but it targets AddUpdateCustomerTransactions and has
    ''' no Try. A database error therefore reaches the caller instead of a message box.
    ''' </summary>
    Public Sub PostCustomerTransactions(ByVal refno As Long, ByVal entrytype As Long)

        Dim strQuery As String
        strQuery = "AddUpdateCustomerTransactions"
        Dim RetCode As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strQuery, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 100000
        cmd.Parameters.AddWithValue("@RefNo", refno)
        cmd.Parameters.AddWithValue("@EntryType", entrytype)
        cmd.ExecuteNonQuery()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Fills the combo box's Items list with plain strings rather than binding a DataSource. The
    ''' list is cleared first and then receives the Company of every customer whose Status is '1'.
    ''' Callers get a company name back from Text or SelectedItem, not an id.
    ''' </summary>
    Public Sub PopulateCustomers(ByRef CboCombobox As System.Windows.Forms.ComboBox)

        'list of customers
        Dim qry As String = "select Company  from  prp_Customers where Status='1'"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        drSchm = cmd.ExecuteReader()

        CboCombobox.Items.Clear()
        While drSchm.Read
            CboCombobox.Items.Add(drSchm.Item(0).ToString)
        End While

    End Sub
    ''' <summary>
    ''' Passes the loan number, amount and transaction number to the UpdateLoanBalances procedure,
    ''' which decides how the amount is applied. The long CommandTimeout matches the other posting
    ''' calls. Errors are not caught here.
    ''' </summary>
    Public Sub UpdateCustomerLoanBalances(ByVal LoanNo As Long, ByVal TransactAmount As Decimal, ByVal TransactNo As Long)

        Dim qry As String = "UpdateLoanBalances"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 100000
        cmd.Parameters.AddWithValue("@LoanNo", LoanNo)
        cmd.Parameters.AddWithValue("@TransactAmount", TransactAmount)
        cmd.Parameters.AddWithValue("@TransactNo", TransactNo)
        cmd.ExecuteNonQuery()
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Marks one shares transaction as posted by setting Posted=1 on the row whose TransacNo
    ''' matches. An unknown number changes no rows and raises no error. Calling it twice has the
    ''' same effect as calling it once.
    ''' </summary>
    Public Sub PostSharesDeposit(ByVal TransactNo As Long)

        Dim qry As String = "update sc_Transactions  set Posted=1 where TransacNo=@TransactNo"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.CommandTimeout = 100000
        cmd.Parameters.AddWithValue("@TransactNo", TransactNo)
        cmd.ExecuteNonQuery()
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Runs the GetScheduleOverPay procedure and returns the first column of the last row as a
    ''' Decimal. The function name doubles as the result variable and starts at 0, so an empty
    ''' result or a swallowed error both yield 0. UpdateCustomerLoanBalances2 keeps looping while
    ''' this value is above 0.
    ''' </summary>
    Public Function GetScheduleOverPay(ByVal LoanNo As Long, ByVal TransactAmount As Decimal) As Decimal

        Dim qry As String = "GetScheduleOverPay"
        Dim drSchm As SqlDataReader = Nothing
        GetScheduleOverPay = 0
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@LoanNo", LoanNo)
        cmd.Parameters.AddWithValue("@TransactAmount", TransactAmount)
        Try
            drSchm = cmd.ExecuteReader
            While drSchm.Read
                GetScheduleOverPay = drSchm.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Return GetScheduleOverPay
    End Function
    ''' <summary>
    ''' The loop condition calls GetScheduleOverPay with NextAmt. Inside the loop the procedure runs
    ''' a second time, with NextAmt too. NextAmt is then taken from the second column of the last
    ''' row of that inner result. The loop ends only when the procedure returns zero or less for the
    ''' current NextAmt. Each row read shows a message box, and a final box reports the closing
    ''' NextAmt.
    ''' </summary>
    Public Sub UpdateCustomerLoanBalances2(ByVal LoanNo As Long, ByVal TransactAmount As Decimal)
        Dim NextAmt As Decimal = TransactAmount

        While GetScheduleOverPay(LoanNo, NextAmt) > 0
            Dim qry2 As String = "GetScheduleOverPay"
            Dim drSchm2 As SqlDataReader = Nothing
            Dim ScheduleNo As Integer
            Dim cmd2 As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry2, Conn)
            cmd2.CommandType = CommandType.StoredProcedure
            cmd2.CommandTimeout = 100000
            cmd2.Parameters.AddWithValue("@LoanNo", LoanNo)
            cmd2.Parameters.AddWithValue("@TransactAmount", NextAmt)
            drSchm2 = cmd2.ExecuteReader

            While drSchm2.Read
                ScheduleNo = drSchm2.Item(0).ToString
                NextAmt = drSchm2.Item(1).ToString
                MsgBox(ScheduleNo & " - " & NextAmt)
            End While
        End While
        MsgBox("Done - " & NextAmt)
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Sets Posted='1' on the sc_Loans row for LoanNo. The update runs only when the shared
    ''' connected flag is True after the call to Conn(); otherwise the method returns without a
    ''' message. Errors from ExecuteNonQuery are not caught.
    ''' </summary>
    Public Sub PostLoan(ByVal LoanNo As Integer)
        ''====Update Loan as posted
        Conn()
        If connected = True Then
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = "Update [sc_Loans] set Posted='1' Where LoanNo =@LoanNo"
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn()

            Dim parms(7) As SqlClient.SqlParameter

            ' LoanNo is sent as BigInt. The Integer argument widens to it without loss.
            parms(0) = New SqlClient.SqlParameter("@LoanNo", SqlDbType.BigInt)
            parms(0).Value = LoanNo
            cmd.Parameters.Add(parms(0))
            cmd.ExecuteNonQuery()
            Conn.Close()
            cmd.Parameters.Clear()

        End If
    End Sub
    ''' <summary>
    ''' Marks one repayment as posted. Both LoanNo and TransactNo must match, so a transaction
    ''' number that belongs to another loan changes nothing. Like PostLoan, it does nothing when
    ''' connected is False after Conn() is called.
    ''' </summary>
    Public Sub UpdateLoanRepayment(ByVal LoanNo As Integer, ByVal TransactNo As Integer)
        ''====Update Loan repayment as posted
        Conn()
        If connected = True Then
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = "Update sc_LoanRepayments SET Posted='1' Where LoanNo =@LoanNo AND TransactNo=@TransactNo"
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn()
            cmd.Parameters.AddWithValue("@LoanNo", LoanNo)
            cmd.Parameters.AddWithValue("@TransactNo", TransactNo)
            cmd.ExecuteNonQuery()
            Conn.Close()
            cmd.Parameters.Clear()

        End If
    End Sub
    ''' <summary>
    ''' Counts the loan's schedule rows that still owe money, meaning ScheduleBal is greater than
    ''' SchedulePaid. A schedule with balance 100 and 100 paid is not counted; one with 100 and 60
    ''' paid is. COUNT always returns one row, so an unknown loan gives 0. An error shows a message
    ''' box and the function returns its default 0.
    ''' </summary>
    Public Function GetScheduleCount(ByVal LoanNo As Long) As Long

        Dim qry As String = "SELECT count(*) as ScheduleCount FROM dbo.sc_LoanSchedules WHERE dbo.sc_LoanSchedules.LoanNo =@LoanNo AND dbo.sc_LoanSchedules.ScheduleBal > dbo.sc_LoanSchedules.SchedulePaid"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@LoanNo", LoanNo)
        Try
            drSchm = cmd.ExecuteReader
            While drSchm.Read
                GetScheduleCount = drSchm.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Lists invoice numbers for the customer named in the first combo box into the second combo
    ''' box, using PopulateCustomerInvoicestoCreditNote. GetCustomerID turns the name into an id and
    ''' yields 0 when no active customer has that Name; the procedure then receives 0. An empty name
    ''' returns before the second list is cleared, so its old items stay.
    ''' </summary>
    Public Sub PopulateInvoices(ByRef cboCombobox1 As System.Windows.Forms.ComboBox, ByRef cboCombobox2 As System.Windows.Forms.ComboBox)
        If cboCombobox1.Text = "" Then Exit Sub
        Dim qry As String = "PopulateCustomerInvoicestoCreditNote"

        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@CustomerNo", GetCustomerID(cboCombobox1.Text))
        drSchm = cmd.ExecuteReader()
        cboCombobox2.Items.Clear()
        While drSchm.Read
            cboCombobox2.Items.Add(drSchm.Item(0).ToString)
        End While

    End Sub
    ''' <summary>
    ''' Sends the text box value to PopulateCustomerInvoicestoRpt as the customer number exactly as
    ''' typed. PopulateInvoices2 calls the same procedure but first looks the name up. Empty text
    ''' returns before the invoice list is cleared. Errors are not caught.
    ''' </summary>
    Public Sub PopulateReceiptInvoices(ByRef txtCustomerNo As System.Windows.Forms.TextBox, ByRef cboCombobox2 As System.Windows.Forms.ComboBox)
        If txtCustomerNo.Text = "" Then Exit Sub
        Dim qry As String = "PopulateCustomerInvoicestoRpt"

        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@CustomerNo", txtCustomerNo.Text)
        drSchm = cmd.ExecuteReader()
        cboCombobox2.Items.Clear()
        While drSchm.Read
            cboCombobox2.Items.Add(drSchm.Item(0).ToString)
        End While

    End Sub
    ''' <summary>
    ''' Name-based variant of PopulateReceiptInvoices: the text is resolved through GetCustomerID
    ''' before the procedure runs, and failures are caught. The error box prints the "&lt;br/&gt;"
    ''' marker as literal text, since a message box does not interpret markup.
    ''' </summary>
    Public Sub PopulateInvoices2(ByRef txtTextbox As System.Windows.Forms.TextBox, ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'list of invoices
        If txtTextbox.Text = "" Then Exit Sub
        Dim qry As String = "PopulateCustomerInvoicestoRpt"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@CustomerNo", GetCustomerID(txtTextbox.Text))
        Try
            drSchm = cmd.ExecuteReader()
            cboCombobox.Items.Clear()
            While drSchm.Read
                cboCombobox.Items.Add(drSchm.Item(0).ToString)
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
    End Sub
    ''' <summary>
    ''' Finds an active customer (Status '1') by exact Name and returns Customer_Id from the last
    ''' row read, or 0 when none match. Only the last row is kept, so two active customers with the
    ''' same name resolve to whichever the database returns last. Errors are shown and the default 0
    ''' is returned.
    ''' </summary>
    Public Function GetCustomerID(ByVal CustomerName As String) As Integer
        'get Customer ID
        Dim qry As String
        qry = "SELECT Customer_Id  FROM  prp_Customers WHERE Status='1' AND Name=@CustomerName"
        Dim drSchm As SqlDataReader = Nothing
        Dim GetCustomerIDIs As Integer
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@CustomerName", CustomerName)
        Try
            drSchm = cmd.ExecuteReader
            While drSchm.Read
                GetCustomerIDIs = drSchm.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
        Return GetCustomerIDIs
    End Function
    Public Function GetCustomerNo(ByVal CustomerNo As String) As Integer
        'get Customer No
        Dim GetCustomerNoIs As Integer

        Return GetCustomerNoIs
    End Function
    ''' <summary>
    ''' Maps an item name to its Item_id and returns 0 when no item has that exact name. There is no
    ''' Try, so a database error propagates. The connection is closed on the success path.
    ''' </summary>
    Public Function getpaitemid(ByVal payname As String) As Long
        'get item id
        Dim SQLText As String = "select Item_id from prp_Items where ItemName=@payname"
        Dim RetCode As SqlDataReader = Nothing
        Dim ItemIdIs As Long
        ItemIdIs = 0
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@payname", payname)
        RetCode = cmd.ExecuteReader
        While RetCode.Read
            ItemIdIs = RetCode.Item(0).ToString
        End While

        Conn.Close()
        Return ItemIdIs


    End Function
    ''' <summary>
    ''' Returns what is still owed on one item line of one invoice: TotalAmount minus AmtPaid, with
    ''' a NULL AmtPaid counted as 0. TotalAmount 500 with AmtPaid NULL returns 500; with AmtPaid 200
    ''' it returns 300. If the item appears on several lines of the invoice, the last line read
    ''' wins. If it appears on none, the result is 0.
    ''' </summary>
    Public Function getpayitemamt(ByVal payitemid As Long, ByVal invoiceno As Long) As Double
        'get outstanding item amount
        Dim SQLText As String = "select prp_InvoiceDetails.TotalAmount-case when prp_InvoiceDetails.AmtPaid is null then 0 else prp_InvoiceDetails.AmtPaid end from  prp_InvoiceDetails where Invoice_id=@invoiceno and  ItemId=@payitemid"
        Dim RetCode As SqlDataReader = Nothing
        Dim cpayitemamt As Double
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        ' Both ids are sent as string parameters, so matching them against Invoice_id and ItemId
        ' depends on the server converting the text to the column types.
        cmd.Parameters.AddWithValue("@invoiceno", CStr(invoiceno))
        cmd.Parameters.AddWithValue("@payitemid", CStr(payitemid))
        RetCode = cmd.ExecuteReader
        While RetCode.Read
            cpayitemamt = RetCode.Item(0).ToString
        End While
        Return cpayitemamt
    End Function
    ''' <summary>
    ''' Asks for a save path, renders the named Crystal Reports file and exports it to that path as
    ''' PDF, then opens it. The .rpt is loaded from App_Path\Reports\&lt;folder from
    ''' GetReportFolder("Reports")&gt;\&lt;ReportName&gt;.rpt. Each table in the report receives the
    ''' current server, database and credentials, so the report reads from the database the
    ''' application is using rather than the connection saved in the file. Cancelling the dialog
    ''' skips everything, including the processing form.
    ''' </summary>
    Public Sub CreatePdfs(ByRef ReportName As String, ByRef FieldName As String, ByRef FieldValue As Integer, ByRef MyFileName As String)
        Dim MyPdfFile As String
        Dim FileDia As New SaveFileDialog
        FileDia.CreatePrompt = True
        FileDia.FileName = MyFileName
        FileDia.Filter = "pdf (*.pdf) |*.pdf|(*.*) |*.*"
        If FileDia.ShowDialog = Windows.Forms.DialogResult.OK Then
            MyPdfFile = FileDia.FileName

            frmProcessing.Show()

            Dim cryRpt As New ReportDocument
            Dim crtableLogoninfo As New TableLogOnInfo


            cryRpt.Load(ModConnect.App_Path & "Reports\" & GetReportFolder("Reports") & "\" & ReportName & ".rpt")
            cryRpt.FileName = ModConnect.App_Path & "Reports\" & GetReportFolder("Reports") & "\" & ReportName & ".rpt"

            FrmReportViewer.CrystalReportViewer1.ReportSource = cryRpt
            FrmReportViewer.CrystalReportViewer1.Refresh()

            With crtableLogoninfo.ConnectionInfo
                .UserID = CurrentUserID
                .Password = CurrentPassword
                .ServerName = CurrentServerName
                .DatabaseName = CurrentDatabase
            End With
            Dim i As Integer
            For i = 0 To cryRpt.Database.Tables.Count - 1
                cryRpt.Database.Tables(i).ApplyLogOnInfo(crtableLogoninfo)
            Next i
            ' The parameter name is built by prefixing FieldName with @, so FieldName "InvoiceNo"
            ' sets @InvoiceNo. @CustomerNo is then set to 1 every time. The report must define
            ' both parameters. These calls sit before the Try, so a failure here is not caught by
            ' it.
            cryRpt.SetParameterValue("@" & FieldName, FieldValue)
            cryRpt.SetParameterValue("@CustomerNo", 1)


            Try


                Dim crSave As New DiskFileDestinationOptions
                Dim crfmt As New PdfRtfWordFormatOptions

                ' FileDia.FileName is the same path already held in MyPdfFile, so the export and
                ' Process.Start below use one file.
                crSave.DiskFileName = FileDia.FileName
                Dim crExportOpts As ExportOptions = cryRpt.ExportOptions
                With crExportOpts
                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .DestinationOptions = crSave
                    .FormatOptions = crfmt
                End With
                cryRpt.Export()
                MsgBox("PDF Created Successfully", MsgBoxStyle.Information, "Created PDF")
                ' Process.Start on a .pdf path opens it with whatever program the system
                ' associates with that extension.
                Process.Start(MyPdfFile)
            Catch ex As Exception
                MsgBox("Error Creating PDF " & vbCrLf & ex.Message, MsgBoxStyle.Information, "PDF Error")
            End Try

            ' The Try catches export errors, so the processing form is hidden after both success
            ' and failure.
            frmProcessing.Hide()

        End If
    End Sub
    ''' <summary>
    ''' Puts the Notes text for the given note type into the text box. If several rows share the
    ''' type, the last one read stays in the box. If none match, the box keeps its old text. The
    ''' reader is not wrapped in a Try, so errors propagate.
    ''' </summary>
    Public Sub LoadNotes(ByVal txtNotes As TextBox, ByVal NoteType As String)
        Dim CmdNotes As New SqlCommand("select Notes from prp_Notes WHERE NoteType=@NoteType", Conn)
        Dim dr As SqlDataReader = Nothing
        CmdNotes.CommandType = CommandType.Text
        CmdNotes.Parameters.AddWithValue("@NoteType", NoteType)
        dr = CmdNotes.ExecuteReader
        While dr.Read
            txtNotes.Text = dr.Item(0).ToString
        End While
    End Sub

    ''' <summary>
    ''' Returns the Stock of the item with this exact name, or 0 when no item matches. Errors are
    ''' rethrown with a bare Throw, which keeps the original stack trace. UpdateStock therefore sees
    ''' the failure instead of working from a 0 balance.
    ''' </summary>
    Public Function CheckStockBalance(ByVal ItemName As String) As Decimal
        'get Current balance
        Dim SQLText As String = "select Stock from prp_Items where ItemName=@ItemName"
        Dim RetCode As SqlDataReader = Nothing
        Dim Cmd As New SqlCommand(SQLText, Conn)
        Cmd.CommandType = CommandType.Text
        Cmd.Parameters.AddWithValue("@ItemName", ItemName)
        Dim StockBal As Decimal
        Try
            RetCode = Cmd.ExecuteReader
            While RetCode.Read
                StockBal = RetCode.Item(0).ToString
            End While
        Catch ex As Exception
            Throw
        End Try
        Conn.Close()
        Return StockBal


    End Function
    ''' <summary>
    ''' Returns the IsPhysical flag for the named item as an Integer. The result is 0 when no item
    ''' matches or when the query fails, because the Catch is empty.
    ''' </summary>
    Public Function CheckIsPhysical(ByVal ItemName As String) As Integer
        'get physical flag
        Dim SQLText As String = "select IsPhysical from prp_Items where ItemName=@ItemName"
        Dim RetCode As SqlDataReader = Nothing
        Dim Cmd As New SqlCommand(SQLText, Conn)
        Cmd.CommandType = CommandType.Text
        Cmd.Parameters.AddWithValue("@ItemName", ItemName)
        Dim IsPhysical As Integer
        Try
            RetCode = Cmd.ExecuteReader
            While RetCode.Read
                IsPhysical = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return IsPhysical

    End Function
    ''' <summary>
    ''' For every line on the invoice, lowers the matching item's stock by the line quantity through
    ''' UpdateStock, which looks the item up by name. The inner join pairs lines with items, so a
    ''' line whose ItemId has no item row is skipped. Any error, including one raised inside
    ''' UpdateStock, ends the loop silently, and lines already handled stay updated.
    ''' </summary>
    Public Sub ChangeStockLevel(ByVal InvoiceNo As Long)
        'select all items in that invoice
        Dim SQLText As String = "SELECT ItemName, qty FROM prp_Items INNER JOIN prp_InvoiceDetails ON prp_InvoiceDetails.ItemId = prp_Items.Item_id where Invoice_id=@InvoiceNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim Cmd As New SqlCommand(SQLText, Conn)
        Cmd.CommandType = CommandType.Text
        Cmd.Parameters.AddWithValue("@InvoiceNo", InvoiceNo)
        Dim ItemName As String
        Dim Qty As Long
        Try
            RetCode = Cmd.ExecuteReader
            While RetCode.Read
                ItemName = RetCode.Item(0).ToString
                ' Qty is a Long, so a fractional quantity is rounded on conversion using banker's
                ' rounding: "2.5" becomes 2 and "3.5" becomes 4.
                Qty = RetCode.Item(1).ToString
                UpdateStock(Qty, ItemName)
            End While
        Catch ex As Exception

        End Try
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Writes an absolute stock figure. It reads the current balance with CheckStockBalance,
    ''' subtracts Qty in code and stores the result, so Stock 10 with Qty 3 writes 7. CurrentStock
    ''' is an Integer, so a fractional balance is rounded first: 10.5 - 3 = 7.5 is stored as 8.
    ''' UpdateStock2 and ChangeStockLevels do the subtraction inside SQL instead. Every item sharing
    ''' the name receives the same value.
    ''' </summary>
    Sub UpdateStock(ByVal Qty As Integer, ByVal ItemName As String)
        Dim cmd As SqlClient.SqlCommand
        Dim CurrentStock As Integer
        Dim SQLText As String = ""
        CurrentStock = CheckStockBalance(ItemName) - Qty
        SQLText = "Update [prp_Items] set Stock=@CurrentStock where ItemName=@ItemName"
        Dim RetCode As SqlDataReader = Nothing
        cmd = New SqlClient.SqlCommand(SQLText, Conn)
        With cmd
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@CurrentStock", CurrentStock)
            .Parameters.AddWithValue("@ItemName", ItemName)
            .ExecuteNonQuery()
            .Connection.Close()
        End With

    End Sub

    ''' <summary>
    ''' Subtracts Qty from Stock for every item with this ItemCode in one statement. Stock 10 with
    ''' Qty 3 leaves 7, and a negative Qty adds to stock. Errors are ignored, and the connection is
    ''' closed either way.
    ''' </summary>
    Sub UpdateStock2(ByVal Qty As Integer, ByVal ItemCode As String)
        Dim cmd As SqlClient.SqlCommand
        Dim SQLText As String = ""

        SQLText = "Update [prp_Items] set Stock=Stock-@Qty where ItemCode=@ItemCode"
        Dim RetCode As SqlDataReader = Nothing
        cmd = New SqlClient.SqlCommand(SQLText, Conn)
        With cmd
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@Qty", Qty)
            .Parameters.AddWithValue("@ItemCode", ItemCode)
            Try
                .ExecuteNonQuery()
            Catch ex As Exception

            End Try
            .Connection.Close()
        End With

    End Sub
    ''' <summary>
    ''' Maps a bank name to its Id. The result is 0 when no bank has that exact name, and the last
    ''' row wins when several do. Errors are not caught.
    ''' </summary>
    Public Function getBankid(ByVal BankName As String) As Long
        Dim SQLText As String = "select Id from prp_Banks where BankName=@bank"
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@bank", BankName)
        Dim cbnkId As Long
        Dim dr As SqlDataReader = Nothing
        dr = cmd.ExecuteReader
        While dr.Read
            cbnkId = dr.Item(0).ToString
        End While
        Return cbnkId
    End Function
    ''' <summary>
    ''' Maps a pay mode's ModeName to Pmode_id, returning 0 when none match. The lookup is on
    ''' ModeName, not ModeDescription.
    ''' </summary>
    Public Function GetPayModeID(ByVal PayModeName As String) As Integer

        'get Mode ID
        Dim qry As String
        qry = "select Pmode_id  from  prp_PayModes where ModeName=@PayMode"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@PayMode", PayModeName)
        drSchm = cmd.ExecuteReader
        Dim GetPayModeIDIs As Integer
        While drSchm.Read
            GetPayModeIDIs = drSchm.Item(0).ToString
        End While

        Return GetPayModeIDIs
    End Function


    ''' <summary>
    ''' Binds the combo box to a fresh DataTable of suppliers, so the user sees Company while
    ''' SelectedValue gives Supplier_id. The Populate, Load and List helpers that follow use the
    ''' same shape and differ only in query, column names and initial selection. Replacing
    ''' DataSource discards any earlier binding on the box.
    ''' </summary>
    Public Sub populatesuppliers(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Suppliers
        Conn()
        Dim scmd As New SqlCommand("select Supplier_id,Company from prp_Suppliers", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "Company"
        cboCombobox.ValueMember = "Supplier_id"
        Conn.Close()
        'END
    End Sub
    Public Sub populateCurrencies(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Currencies
        Conn()
        ' The display text is built in SQL: LongName "Euro" with Prefix "EUR" shows as "Euro
        ' (EUR)". Under SQL Server's default concatenation setting, a NULL in either part makes
        ' the whole text NULL.
        Dim scmd As New SqlCommand("SELECT Entry_id, (LongName + ' ('+ Prefix+')') as cName FROM prp_Currencies", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "cName"
        cboCombobox.ValueMember = "Entry_id"
        Conn.Close()
        'END
    End Sub
    Public Sub populateBizTerms(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Business Terms
        Conn()
        Dim scmd As New SqlCommand("SELECT TermID,TermName FROM prp_BizTerms", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "TermName"
        cboCombobox.ValueMember = "TermID"
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Loads every pay mode, active or not, showing ModeName. ListPayModes loads only rows with
    ''' IsActive=1.
    ''' </summary>
    Public Sub LoadPayModes(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Pay Modes
        Conn()
        Dim scmd As New SqlCommand("SELECT Pmode_id, ModeDescription,ModeName FROM prp_PayModes", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "ModeName"
        cboCombobox.ValueMember = "Pmode_id"
        Conn.Close()
        'END
    End Sub
    Public Sub LoadPatientGroups(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Patient Groups
        Conn()
        Dim scmd As New SqlCommand("SELECT GroupNo, GroupName FROM prp_PatientGroups", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "GroupName"
        cboCombobox.ValueMember = "GroupNo"
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Lists every bank by name. ListBanks and ListBanksNew restrict the list to active banks with
    ''' at least one branch.
    ''' </summary>
    Public Sub LoadBanks(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Banks
        Conn()
        Dim scmd As New SqlCommand("SELECT Id, BankName FROM  prp_Banks", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "BankName"
        cboCombobox.ValueMember = "Id"
        Conn.Close()
        'END
    End Sub

    Public Sub LoadMemberTypes(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Member Types
        Conn()
        Dim scmd As New SqlCommand("SELECT MemberTypesId,TypeDesc FROM prp_MemberTypes", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "TypeDesc"
        cboCombobox.ValueMember = "MemberTypesId"
        Conn.Close()
        'END
    End Sub
    Public Sub LoadMemberGroups(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Member Groups
        Conn()
        Dim scmd As New SqlCommand("SELECT GroupId,GroupName FROM prp_MemberGroups", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "GroupName"
        cboCombobox.ValueMember = "GroupId"
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Resolves a supplier's Company name to Supplier_id. The last matching row wins, and the
    ''' result is 0 when none match. Errors are not caught.
    ''' </summary>
    Public Function GetsupplierId(ByVal VendorName As String) As Long



        ''GET THE VendorID
        Dim qryVend As String = "SELECT Supplier_id from dbo.prp_Suppliers where Company=@VendorName"
        Dim VendID As Long
        Dim dr4 As SqlDataReader = Nothing
        Dim cmdVend As New SqlCommand(qryVend, Conn)
        cmdVend.CommandType = CommandType.Text
        cmdVend.Parameters.AddWithValue("@VendorName", VendorName)
        dr4 = cmdVend.ExecuteReader
        While dr4.Read
            VendID = dr4.Item(0).ToString
        End While
        Conn()
        Return VendID
    End Function
    ''' <summary>
    ''' The meaning runs opposite to the name: 0 means the customer already has at least one
    ''' sc_SaccoAccounts row, and 1 means it has none. The loop reads nothing from the row; it only
    ''' sets 0 once per row. The connection is closed only on the branch that found rows.
    ''' </summary>
    Public Function CheckCustomerAccount(ByVal CustomerNo As Integer) As Integer
        Conn()
        Dim CmdSA As New SqlCommand
        Dim RetCode2 As SqlDataReader = Nothing
        CmdSA.CommandText = "SELECT AccountID FROM sc_SaccoAccounts where CustomerNo=@CustomerNo"
        CmdSA.CommandType = CommandType.Text
        CmdSA.Connection = Conn()
        CmdSA.Parameters.AddWithValue("@CustomerNo", CustomerNo)
        RetCode2 = CmdSA.ExecuteReader
        If RetCode2.HasRows Then
            While RetCode2.Read
                CheckCustomerAccount = 0
            End While
            Conn.Close()
        Else
            CheckCustomerAccount = 1
        End If
    End Function
    ''' <summary>
    ''' Maps a basic report's name to its ReportNo. The result is 0 when none match or when the
    ''' query throws. The connection is closed afterwards.
    ''' </summary>
    Public Function GetBasicReportID(ByVal BasicReportName As String) As Long
        'get Basic Report ID
        Dim SQLText As String = "SELECT ReportNo FROM prp_BasicReports where ReportName=@BasicReportName"
        Dim RetCode As SqlDataReader = Nothing
        Dim BasicReportID As Long
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@BasicReportName", BasicReportName)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                BasicReportID = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return BasicReportID
    End Function
    ''' <summary>
    ''' Maps an account group name, stored in the AccountsGroup column, to its Id. It uses the same
    ''' last-row and zero-default rules as the other lookups.
    ''' </summary>
    Public Function GetAccountGroupID(ByVal AccountGroupName As String) As Long
        'get Account Group ID
        Dim SQLText As String = "SELECT Id FROM prp_AccountGroups where AccountsGroup=@AccountGroupName"
        Dim RetCode As SqlDataReader = Nothing
        Dim AccountGroupID As Long
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AccountGroupName", AccountGroupName)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                AccountGroupID = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return AccountGroupID
    End Function
    Public Sub PopulatesAccountTypes(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate AccountTypes
        Conn()
        Dim scmd As New SqlCommand("SELECT Id, AccountType FROM prp_AccountTypes", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "AccountType"
        cboCombobox.ValueMember = "Id"
        cboCombobox.SelectedValue = -1
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Counts the invoices linked to a job card. The inner join also requires the job card row to
    ''' exist, so invoices whose Job_ID points at a missing job card are not counted. Errors leave
    ''' the count at 0.
    ''' </summary>
    Public Function CheckJobCardInvoice(ByVal JobCardNo As Long) As Long
        Dim SQLText As String = "SELECT COUNT(prp_Invoices.Invoice_id) as RecordsNo FROM dbo.prp_Invoices INNER JOIN dbo.prp_JobCard ON dbo.prp_JobCard.Job_id = dbo.prp_Invoices.Job_ID WHERE dbo.prp_Invoices.Job_ID=@JobCardNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim InvoiceCount As Long
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@JobCardNo", JobCardNo)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                InvoiceCount = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return InvoiceCount
    End Function
    ''' <summary>
    ''' Returns 1 when the customer is active and its OpeningBal is anything other than '1',
    ''' otherwise 0, assuming Customer_Id is unique. An inactive or unknown customer gives 0. Errors
    ''' are shown and return 0.
    ''' </summary>
    Public Function CheckUpdateBalanceStatus(ByVal CustomerNo As Integer) As Integer
        Dim qry2 As String
        qry2 = "SELECT COUNT(Customer_Id)  FROM  prp_Customers WHERE Status='1' and Customer_Id=@CustomerNo and OpeningBal<>'1'"
        Dim drSchm5 As SqlDataReader = Nothing
        Dim CheckUpdateBalanceStatusIs As Integer
        Dim cmd5 As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry2, Conn)
        cmd5.CommandType = CommandType.Text
        cmd5.Parameters.AddWithValue("@CustomerNo", CustomerNo)
        Try
            drSchm5 = cmd5.ExecuteReader()
            While drSchm5.Read
                CheckUpdateBalanceStatusIs = drSchm5.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try

        Return CheckUpdateBalanceStatusIs

    End Function

    ''' <summary>
    ''' Passes one overpayment entry to the AddCustomerOverpayment procedure. EntryType and
    ''' DebitCredit go through as text exactly as given. Errors are not caught, so the caller sees
    ''' them and the Close below is not reached.
    ''' </summary>
    Public Sub AddCustomerOverpayment(ByVal ClientNo As Long, ByVal entrytype As String, ByVal TransDate As Date, _
                  ByVal ReceiptNo As Long, ByVal AmtPaid As Decimal, _
                   ByVal DebitCredit As String, ByVal Notes As String, ByVal InvoiceNo As Long)
        Dim strQuery As String
        strQuery = "AddCustomerOverpayment"
        Dim RetCode As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strQuery, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 100000
        cmd.Parameters.AddWithValue("@ClientNo", ClientNo)
        cmd.Parameters.AddWithValue("@EntryType", entrytype)
        cmd.Parameters.AddWithValue("@TransDate", TransDate)
        cmd.Parameters.AddWithValue("@ReceiptNo", ReceiptNo)
        cmd.Parameters.AddWithValue("@AmtPaid", AmtPaid)
        cmd.Parameters.AddWithValue("@DebitCredit", DebitCredit)
        cmd.Parameters.AddWithValue("@Notes", Notes)

        cmd.ExecuteNonQuery()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Treats the network as available when a GET request to a fixed public web address returns a
    ''' response. GetResponse throws WebException both for a non-success status and for a missing
    ''' connection, and both cases return False. With no answer, the call blocks for up to the
    ''' default request timeout of 100 seconds.
    ''' </summary>
    Public Function CheckInternetConnection() As Boolean
        Dim myWebRequest As WebRequest
        Dim myWebResponse As WebResponse
        myWebRequest = WebRequest.Create("http://www.google.com/")
        Try
            myWebResponse = myWebRequest.GetResponse()
            myWebResponse.Close()
            myWebRequest = Nothing
            Return True
        Catch ex As Exception
            myWebRequest = Nothing
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the path the user picked, or an empty string when the dialog is cancelled. The
    ''' dialog opens in the user's Documents folder and offers PDF, Word, image and all-file
    ''' filters.
    ''' </summary>
    Public Function OpenFile() As String
        Dim MyFile As String = ""
        Dim FileDia As New OpenFileDialog
        FileDia.Filter = "pdf (*.pdf) |*.pdf|Word Documents (*.doc;*.docx)|*.doc;*.docx|Image Files (*.bmp;*.jpg;*.gif)|*.bmp;*.jpg;*.gif|All Files(*.*)|"
        FileDia.FilterIndex = 0
        FileDia.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If FileDia.ShowDialog = Windows.Forms.DialogResult.OK Then
            MyFile = FileDia.FileName
        End If
        Return MyFile
    End Function
    Public Sub CreateEmailPdf(ByRef ReportName As String, ByRef FieldName As String, ByRef FieldValue As Integer, ByRef MyFileName As String, ByVal MsgSubject As String, ByVal InvTotal As Decimal, ByVal InvDate As Date, ByVal CustName As String, ByVal Email As String, ByVal DueDate As Date)
        Dim MyPdfFile As String
        Dim FileDia As New SaveFileDialog
        FileDia.CreatePrompt = True
        FileDia.FileName = MyFileName
        FileDia.Filter = "pdf (*.pdf) |*.pdf|(*.*) |*.*"
        If FileDia.ShowDialog = Windows.Forms.DialogResult.OK Then
            MyPdfFile = FileDia.FileName


            Dim cryRpt As New ReportDocument
            Dim crtableLogoninfo As New TableLogOnInfo


            cryRpt.Load(ModConnect.App_Path & "Reports\" & GetReportFolder("Reports") & "\" & ReportName & ".rpt")
            cryRpt.FileName = ModConnect.App_Path & "Reports\" & GetReportFolder("Reports") & "\" & ReportName & ".rpt"

            FrmReportViewer.CrystalReportViewer1.ReportSource = cryRpt
            FrmReportViewer.CrystalReportViewer1.Refresh()

            With crtableLogoninfo.ConnectionInfo
                .UserID = CurrentUserID
                .Password = CurrentPassword
                .ServerName = CurrentServerName
                .DatabaseName = CurrentDatabase
            End With
            Dim i As Integer
            For i = 0 To cryRpt.Database.Tables.Count - 1
                cryRpt.Database.Tables(i).ApplyLogOnInfo(crtableLogoninfo)
            Next i
            cryRpt.SetParameterValue("@" & FieldName, FieldValue)


            Try

                Dim crSave As New DiskFileDestinationOptions
                Dim crfmt As New PdfRtfWordFormatOptions

                crSave.DiskFileName = FileDia.FileName
                Dim crExportOpts As ExportOptions = cryRpt.ExportOptions
                With crExportOpts
                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .DestinationOptions = crSave
                    .FormatOptions = crfmt
                End With
                cryRpt.Export()
                MsgBox("PDF Created Successfully", MsgBoxStyle.Information, "Created PDF")
                frmSendEmail.txtSubject.Text = MsgSubject
                frmSendEmail.PopulateFiles(MyPdfFile)
                frmSendEmail.RichTextBox1.Text = ""

                Dim sLineFeed As String
                Dim sCustomer As String
                Dim sIssueDate As String
                Dim sInvNum As String
                Dim sTotalAmtDue As String
                Dim sInvDueDate As String
                ' Environment.NewLine is "\r\n" on Windows. Each piece of the body below is
                ' separated by one such break.
                sLineFeed = String.Empty & System.Environment.NewLine

                sCustomer = "Dear " & CustName & ","
                ' The issue date is formatted dd-MM-yyyy. The due date on the next lines uses the
                ' Date's default text for the current culture, so the two dates can look different
                ' in the message.
                sIssueDate = "This is a notice that an invoice has been generated on " & Format(InvDate, "dd-MM-yyyy")
                sInvNum = "Invoice #" & FieldValue
                sTotalAmtDue = "Amount Due: " & InvTotal
                sInvDueDate = "Due Date: " & DueDate
                ' The body is built as: greeting line, notice line, two blank lines, "Invoice
                ' #<FieldValue>", "Amount Due: <InvTotal>", "Due Date: <DueDate>". FieldValue 42
                ' with InvTotal 150.5 gives "Invoice #42" and "Amount Due: 150.5".
                frmSendEmail.RichTextBox1.Text &= sCustomer & sLineFeed & sIssueDate & sLineFeed & sLineFeed & sLineFeed & sInvNum & sLineFeed & sTotalAmtDue & sLineFeed & sInvDueDate
                frmSendEmail.chkRecepients.Items.Clear()
                If Email.Length > 6 Then
                    frmSendEmail.chkRecepients.Items.Add(Email)
                    frmSendEmail.chkAllRecepients.Checked = True
                End If
                frmSendEmail.chkCheckAll.Checked = True
            Catch ex As Exception
                MsgBox("Error Creating PDF " & vbCrLf & ex.ToString, MsgBoxStyle.Information, "PDF Error")
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Returns the Customer_Id of the customer with this exact Email. The last row wins when
    ''' several share it, and the result is 0 when none do. Errors show a message box and return 0.
    ''' </summary>
    Public Function GetCustNoFromEmail(ByVal CustomerEmail As String) As Integer
        Dim CmdCus As New SqlCommand("SELECT Customer_Id FROM  prp_Customers WHERE Email=@Email", Conn)
        Dim dr As SqlDataReader = Nothing

        CmdCus.Parameters.AddWithValue("@Email", CustomerEmail)
        Try
            dr = CmdCus.ExecuteReader
            While dr.Read
                GetCustNoFromEmail = dr.Item(0).ToString
            End While

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Makes the progress bar visible, sets its range to 1..Amt, then steps it through that range
    ''' while drawing a percentage label over it.
    ''' </summary>
    Public Sub CopyWithProgress(ByRef pBar1 As ProgressBar, ByVal Amt As Integer)
        'done with graphics below
        pBar1.Show()
        pBar1.Visible = True
        With pBar1
            .Minimum = 1
            .Maximum = Amt
            .Value = 1
            .Step = 1
        End With

        ' The label is computed once, before any step, and drawn unchanged at every step. For Amt
        ' 4 it is CInt(1 / 4 * 100) = "25%". The text is centred from the measured string size.
        Dim s As String = CInt((pBar1.Value / pBar1.Maximum) * 100).ToString & "%"
        ' Text drawn through CreateGraphics is not kept by the control and disappears the next
        ' time the bar repaints.
        Dim gr As Graphics = pBar1.CreateGraphics()
        Dim stringSize As SizeF = gr.MeasureString(s, pBar1.Font, pBar1.Width)
        Dim myPoint1 As Single = pBar1.Width / 2 - stringSize.Width / 2
        Dim myPoint2 As Single = pBar1.Height / 2 - stringSize.Height / 2
        Dim K As Integer
        ' PerformStep runs only while K is below Amt, which is Amt - 1 times. That carries Value
        ' from 1 to exactly Maximum: for Amt 4 the value steps to 2, 3 and 4. With Amt 1 no step
        ' or drawing happens.
        For K = 1 To Amt
            If Amt > K Then
                pBar1.PerformStep()

                gr.DrawString(s, pBar1.Font, Brushes.Black, myPoint1, myPoint2)

            End If

        Next K
    End Sub
    Public Sub PopulateDepts(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Departments
        Conn()
        Dim scmd As New SqlCommand("SELECT Dept_id,DeptName FROM prp_Departments", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "DeptName"
        cboCombobox.ValueMember = "Dept_id"
        Conn.Close()
        'END
    End Sub
    Public Sub PopulateSections(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Sections
        Conn()
        Dim scmd As New SqlCommand("SELECT Section_id,SectionName FROM prp_Sections", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "SectionName"
        cboCombobox.ValueMember = "Section_id"
        ' Setting SelectedValue to -1 asks for an id that no section row is expected to carry.
        ' Manufacturers, priorities and other lists below use the same line.
        cboCombobox.SelectedValue = -1
        Conn.Close()
        'END
    End Sub
    Public Sub PopulateManufacturers(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Manufacturers
        Conn()
        Dim scmd As New SqlCommand("SELECT Manuf_id,ManufName FROM prp_Manufacturers", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "ManufName"
        cboCombobox.ValueMember = "Manuf_id"
        cboCombobox.SelectedValue = -1
        Conn.Close()
        'END
    End Sub
    Public Sub PopulatePriorities(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Priorities
        Conn()
        Dim scmd As New SqlCommand("SELECT Priorityid,PriorityName FROM prp_EquipPriority", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "PriorityName"
        cboCombobox.ValueMember = "Priorityid"
        cboCombobox.SelectedValue = -1
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Lists only pay modes that appear on at least one payslip, each once because of DISTINCT. The
    ''' value is the payslip's PayMode, which equals Pmode_id through the join, and the box starts
    ''' at SelectedValue -1.
    ''' </summary>
    Public Sub PopulatePayRollPaymodes(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate PayModes
        Conn()
        Dim scmd As New SqlCommand("SELECT DISTINCT dbo.prp_Emp_PaySlips.PayMode,dbo.prp_PayModes.ModeName FROM dbo.prp_PayModes INNER JOIN dbo.prp_Emp_PaySlips ON dbo.prp_PayModes.Pmode_id = dbo.prp_Emp_PaySlips.PayMode", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "ModeName"
        cboCombobox.ValueMember = "PayMode"
        cboCombobox.SelectedValue = -1
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Lists a "- Select Month -" row with value 0, followed by each month number that has at least
    ''' one payslip, then selects cMonth. DATENAME turns the number into a name by building a day-1
    ''' date string; 3 gives March under a month-first date setting. The fixed year in that string
    ''' only makes the date valid.
    ''' </summary>
    Public Sub PopulateMonths(ByRef cboCombobox As System.Windows.Forms.ComboBox, ByVal cMonth As Integer)
        ' IsLoading stays True while the table is bound and cMonth is selected. Any handler that
        ' reads the flag during those events can tell a programmatic change from a user choice.
        IsLoading = True
        'Populate Months
        Conn()
        Dim scmd As New SqlCommand("SELECT (0) as PayMonth, ('- Select Month -') as MonthName UNION SELECT DISTINCT (dbo.prp_PayRollPeriod.Pmonth) as PayMonth,DATENAME(m, str([Pmonth]) + '/1/2011') as MonthName FROM dbo.prp_PayRollPeriod INNER JOIN dbo.prp_Emp_PaySlips ON dbo.prp_PayRollPeriod.PeriodNo = dbo.prp_Emp_PaySlips.PayrollPeriod", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "MonthName"
        cboCombobox.ValueMember = "PayMonth"
        cboCombobox.SelectedValue = cMonth
        Conn.Close()
        'END
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Lists every row of prp_Months, short name shown and MonthID as value, with no placeholder,
    ''' then selects cMonth. A cMonth missing from the table leaves no month chosen.
    ''' </summary>
    Public Sub ListMonths(ByRef cboCombobox As System.Windows.Forms.ComboBox, ByVal cMonth As Integer)
        'Populate Months
        Conn()
        Dim scmd As New SqlCommand("SELECT MonthID,ShortName FROM prp_Months", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "ShortName"
        cboCombobox.ValueMember = "MonthID"
        cboCombobox.SelectedValue = cMonth
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Lists only company deductions with IsStatutory=0, with no placeholder row.
    ''' </summary>
    Public Sub ListDeductions(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate Deductions
        Conn()
        Dim scmd As New SqlCommand("SELECT CompanyDeductsID,CompanyDeductName FROM prp_CompanyDeducts where IsStatutory=0", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "CompanyDeductName"
        cboCombobox.ValueMember = "CompanyDeductsID"
        cboCombobox.SelectedValue = -1
        Conn.Close()
        'END
    End Sub
    ''' <summary>
    ''' Same deductions as ListDeductions, plus an "- All -" row with id 0 that is selected at the
    ''' start.
    ''' </summary>
    Public Sub ListDeductionsPrint(ByRef cbo As System.Windows.Forms.ComboBox)
        'Populate Deductions
        Conn()
        Dim scmd As New SqlCommand("SELECT (0) as CompanyDeductsID, ('- All -') as CompanyDeductName UNION SELECT CompanyDeductsID,CompanyDeductName FROM prp_CompanyDeducts where IsStatutory=0", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cbo.DataSource = sdatatable
        cbo.DisplayMember = "CompanyDeductName"
        cbo.ValueMember = "CompanyDeductsID"
        cbo.SelectedValue = 0
        'END
    End Sub

    ''' <summary>
    ''' Lists every company allowance, plus an "- All -" row with id 0 that starts selected.
    ''' </summary>
    Public Sub ListAllowancesPrint(ByRef cbo As System.Windows.Forms.ComboBox)
        'Populate Allowances
        Conn()
        Dim scmd As New SqlCommand("SELECT (0) as CompanyAllowancesID, ('- All -') as CompanyAllowanceName UNION SELECT CompanyAllowancesID,CompanyAllowanceName FROM prp_CompanyAllowances", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cbo.DataSource = sdatatable
        cbo.DisplayMember = "CompanyAllowanceName"
        cbo.ValueMember = "CompanyAllowancesID"
        cbo.SelectedValue = 0
        'END
    End Sub
    ''' <summary>
    ''' Lists each year that has at least one payslip, using the year as both text and value, then
    ''' selects cYear. IsLoading wraps the binding in the same way as PopulateMonths.
    ''' </summary>
    Public Sub PopulateYears(ByRef cboCombobox As System.Windows.Forms.ComboBox, ByVal cYear As Integer)
        IsLoading = True
        'Populate Years
        Conn()
        Dim scmd As New SqlCommand("SELECT DISTINCT (dbo.prp_PayRollPeriod.PYear) as PayYear FROM dbo.prp_PayRollPeriod INNER JOIN dbo.prp_Emp_PaySlips ON dbo.prp_PayRollPeriod.PeriodNo = dbo.prp_Emp_PaySlips.PayrollPeriod", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "PayYear"
        cboCombobox.ValueMember = "PayYear"
        cboCombobox.SelectedValue = cYear
        Conn.Close()
        'END
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Returns the employee's BasicPay rounded to two decimals. FormatNumber produces text and the
    ''' Return converts it back: 1234.567 becomes "1,234.57" and then 1234.57. A missing employee or
    ''' a failed query gives 0.
    ''' </summary>
    Public Function GetBasicPay(ByVal EmpNumber As Integer) As Decimal
        Dim qry As String
        qry = "SELECT BasicPay FROM prp_Emp_Payments WHERE EMPNO=@EMPNO"
        Dim drSchm As SqlDataReader = Nothing
        Dim GetBasicPayIs As Decimal
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EMPNO", EmpNumber)
        Try
            drSchm = cmd.ExecuteReader()
            While drSchm.Read
                GetBasicPayIs = drSchm.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return FormatNumber(GetBasicPayIs, 2)
    End Function
    ''' <summary>
    ''' Returns a loan schedule for the employee that still has an unpaid amount and whose
    ''' StartMonth and StartYear are each at least the given month and year. The two columns are
    ''' compared separately: for pay month 3, a schedule starting in month 5 of the same year
    ''' matches, but one starting in month 1 of the next year does not. The last row wins, and the
    ''' result is 0 when none match.
    ''' </summary>
    Public Function GetPayMonthLoanScheduleNo(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer) As Integer
        'Check If Loan Schedule Already exists
        Dim CmdChk As New SqlCommand()
        GetPayMonthLoanScheduleNo = 0
        Dim RetCode3 As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT LoanScheduleID FROM dbo.prp_LoanSchedules WHERE StartMonth>=@PayMonth AND StartYear>=@PayYear AND EmployeeNo=@EmpID AND (LoanAmt-(dbo.TotalLoanAmtPaid([LoanScheduleID],0,0)))>0"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@EmpID", EmpID)
        CmdChk.Parameters.AddWithValue("@PayMonth", PayMonth)
        CmdChk.Parameters.AddWithValue("@PayYear", PayYear)
        RetCode3 = CmdChk.ExecuteReader
        If RetCode3.HasRows Then
            While RetCode3.Read
                GetPayMonthLoanScheduleNo = RetCode3.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    Public Function GetPayMonthLoanScheduleNoToPay(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer) As Integer
        'Get the Loan Schedule to pay
        Dim CmdChk As New SqlCommand()
        GetPayMonthLoanScheduleNoToPay = 0
        Dim RetCode4 As SqlDataReader = Nothing
        ' A schedule qualifies once its start year and month are on or before the ones given. The
        ' last matching row read is returned, and 0 if there is none.
        CmdChk.CommandText = "SELECT LoanScheduleID FROM dbo.prp_LoanSchedules WHERE (StartYear<@PayYear OR (StartYear=@PayYear AND StartMonth<=@PayMonth)) AND EmployeeNo=@EmpID AND LoanIsPosted=1 AND (LoanAmt-(dbo.TotalLoanAmtPaidWithNotPosted([LoanScheduleID],0,0)))>0"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@EmpID", EmpID)
        CmdChk.Parameters.AddWithValue("@PayMonth", PayMonth)
        CmdChk.Parameters.AddWithValue("@PayYear", PayYear)
        RetCode4 = CmdChk.ExecuteReader
        If RetCode4.HasRows Then
            While RetCode4.Read
                GetPayMonthLoanScheduleNoToPay = RetCode4.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Returns the breakdown row whose PayMonth and PayYear equal the given ones exactly, for the
    ''' employee, while the loan still has an unpaid amount. The last row wins, and the result is 0
    ''' when none match.
    ''' </summary>
    Public Function GetScheduleBreakdownIDToPay(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer) As Integer
        'Get the Schedule Breakdown to pay
        Dim CmdChk As New SqlCommand()
        GetScheduleBreakdownIDToPay = 0
        Dim RetCode5 As SqlDataReader = Nothing
        ' The outstanding amount uses TotalLoanAmtPaidWithNotPosted on the breakdown's
        ' LoanScheduleID, the same function GetPayMonthLoanScheduleNoToPay uses.
        CmdChk.CommandText = "SELECT ScheduleBreakdownID FROM dbo.prp_LoanScheduleBreakdown WHERE PayMonth=@PayMonth AND PayYear=@PayYear AND EmployeeNo=@EmpID AND (LoanAmt-(dbo.TotalLoanAmtPaidWithNotPosted([LoanScheduleID],0,0)))>0"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@EmpID", EmpID)
        CmdChk.Parameters.AddWithValue("@PayMonth", PayMonth)
        CmdChk.Parameters.AddWithValue("@PayYear", PayYear)
        RetCode5 = CmdChk.ExecuteReader
        If RetCode5.HasRows Then
            While RetCode5.Read
                GetScheduleBreakdownIDToPay = RetCode5.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    Public Function GetcPayslipID(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer) As Integer
        Dim CmdChk As New SqlCommand()
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "GetcPayslipID"
        CmdChk.CommandType = CommandType.StoredProcedure
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@EmpID", EmpID)
        CmdChk.Parameters.AddWithValue("@PayMonth", PayMonth)
        CmdChk.Parameters.AddWithValue("@PayYear", PayYear)
        CmdChk.Parameters.AddWithValue("@IsClosed", 0)
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                GetcPayslipID = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    Public Function GetcEmpID2(ByVal EmployeeNo As String) As Integer
        Dim CmdChk As New SqlCommand()
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT Id FROM prp_employees WHERE EmployeeNo=@EmployeeNo AND Status='1'"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@EmployeeNo", EmployeeNo)
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Returns the ItemName for an ItemCode, or an empty string when no item has that code.
    ''' </summary>
    Public Function GetItemName(ByVal ItemCode As String) As String
        Dim CmdChk As New SqlCommand()
        GetItemName = ""
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT ItemName FROM prp_Items WHERE ItemCode=@ItemCode"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@ItemCode", ItemCode)
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                GetItemName = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Returns the ItemName for an Item_id, or an empty string when the id is unknown.
    ''' </summary>
    Public Function GetItemNameByID(ByVal ItemID As Integer) As String
        Dim CmdChk As New SqlCommand()
        GetItemNameByID = ""
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT ItemName FROM prp_Items WHERE Item_id=@ItemID"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@ItemID", ItemID)
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                GetItemNameByID = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Counts posted physical items whose stock margin over the reorder level is below 10. Stock 15
    ''' with Re_Order 8 gives 7 and is counted; Stock 30 with Re_Order 8 gives 22 and is not. The
    ''' '10' literal is converted to the column type by the server.
    ''' </summary>
    Public Function CheckLowStock() As Integer
        Dim CmdChk As New SqlCommand()
        CheckLowStock = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_Items WHERE Posted = '1' AND IsPhysical='1' AND (Stock-Re_Order)<'10'"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckLowStock = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Counts active rows (TaskStatus '1') for the named task. Any value above 0 means the setting
    ''' is on; 0 means it is missing or off.
    ''' </summary>
    Public Function CheckCustomSettingStatus(ByVal TaskName As String) As Integer
        Dim CmdChk As New SqlCommand()
        CheckCustomSettingStatus = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_CustomSettings WHERE Task = @TaskName AND TaskStatus='1'"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@TaskName", TaskName)
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckCustomSettingStatus = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Counts posted invoices due today that still have something owing. Today's date is produced
    ''' as mm-dd-yyyy text (style 110) and compared with DueDate. An invoice whose AmtPaid is NULL
    ''' gives a NULL difference and is not counted.
    ''' </summary>
    Public Function CheckDueInvoices() As Integer
        Dim CmdChk As New SqlCommand()
        CheckDueInvoices = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_Invoices WHERE Posted = '1' AND CONVERT(CHAR(10),GETDATE(),110)=DueDate and (Amount-AmtPaid)>0"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckDueInvoices = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Counts medical tests still at TestStatus 0. UpdateTestDetails sets a test to 1, which takes
    ''' it out of this count.
    ''' </summary>
    Public Function CheckPendingTests() As Integer
        Dim CmdChk As New SqlCommand()
        CheckPendingTests = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_PatientMedicalTests WHERE TestStatus = 0"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckPendingTests = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Counts posted invoices whose DueDate is before today's mm-dd-yyyy text. Unlike
    ''' CheckDueInvoices there is no outstanding-amount condition, so invoices already paid in full
    ''' are counted too.
    ''' </summary>
    Public Function CheckOverDueInvoices() As Integer
        Dim CmdChk As New SqlCommand()
        CheckOverDueInvoices = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_Invoices WHERE Posted = '1' AND CONVERT(CHAR(10),GETDATE(),110)>DueDate"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckOverDueInvoices = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Counts invoices with Posted = 0. UnpostInvoice returns an invoice to this count.
    ''' </summary>
    Public Function CheckUnPostedInvoices() As Integer
        Dim CmdChk As New SqlCommand()
        CheckUnPostedInvoices = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_Invoices WHERE Posted = 0"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckUnPostedInvoices = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Counts receipts in prp_Payments whose Posted column is '0'.
    ''' </summary>
    Public Function CheckUnPostedReceipts() As Integer
        Dim CmdChk As New SqlCommand()
        CheckUnPostedReceipts = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_Payments WHERE Posted = '0'"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckUnPostedReceipts = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
    End Function
    ''' <summary>
    ''' Returns the Item_id for an ItemCode, or 0 when none match. Errors are shown in a message
    ''' box.
    ''' </summary>
    Public Function GetItemId2(ByVal ItemCode As String) As Integer
        'get Item ID
        Dim SQLText As String = "SELECT Item_id FROM prp_Items WHERE ItemCode=@ItemCode"
        Dim RetCode As SqlDataReader = Nothing
        Dim GetItemIdIs As Integer
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ItemCode", ItemCode)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                GetItemIdIs = RetCode.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
        Return GetItemIdIs
    End Function
    ''' <summary>
    ''' Returns the Percentage for a tax id as a Double, or 0.0 when the id is unknown. TaxID is
    ''' passed ByRef but is only read.
    ''' </summary>
    Public Function GetTaxPercentage(ByRef TaxID As Integer) As Double
        'get Tax Percentage
        Dim CmdTax As New SqlCommand()
        GetTaxPercentage = 0.0
        Dim RetCode As SqlDataReader = Nothing
        CmdTax.CommandText = "SELECT Percentage from prp_Tax where TaxID=@TaxID"
        CmdTax.CommandType = CommandType.Text
        CmdTax.Connection = Conn()
        CmdTax.Parameters.AddWithValue("@TaxID", TaxID)
        Try
            RetCode = CmdTax.ExecuteReader
            While RetCode.Read
                GetTaxPercentage = RetCode.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Returns the currency's LongName, or an empty string when the id is unknown. It also copies
    ''' the same name into the shared DefaultCurrencyName, so every call changes that value for the
    ''' rest of the application.
    ''' </summary>
    Public Function GetCurrencyName(ByRef CurrencyID As Integer) As String
        'get Currency Name
        Dim SQLText As String = "SELECT LongName FROM prp_Currencies WHERE Entry_id=@CurrencyID"
        Dim RetCode As SqlDataReader = Nothing
        Dim GetCurrencyNameIs As String = ""
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@CurrencyID", CurrencyID)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                GetCurrencyNameIs = RetCode.Item(0).ToString
                DefaultCurrencyName = RetCode.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
        Return GetCurrencyNameIs
    End Function
    ''' <summary>
    ''' Fills the box with "Print on Screen" at index 0, followed by each installed printer name in
    ''' the order the system reports them. Index 0 is selected, so the box starts on the screen
    ''' option.
    ''' </summary>
    Public Sub InstalledPrinters(ByVal cboPrinter As ComboBox)
        cboPrinter.Items.Clear()
        cboPrinter.Items.Add("Print on Screen")
        Dim sPrinterName As String
        For Each sPrinterName In PrinterSettings.InstalledPrinters
            cboPrinter.Items.Add(sPrinterName)
        Next sPrinterName
        cboPrinter.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Passes one sent email's reference, subject, body and status to the SendEmails procedure.
    ''' There is no Try, so failures reach the caller.
    ''' </summary>
    Public Sub SaveSentEmails(ByVal refno As Integer, ByVal msgSubject As String, ByVal EmailStatus As Integer, ByVal msgBody As String)

        Dim strQuery As String
        strQuery = "SendEmails"
        Dim RetCode As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strQuery, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 100000
        cmd.Parameters.AddWithValue("@RefNo", refno)
        cmd.Parameters.AddWithValue("@msgSubject", msgSubject)
        cmd.Parameters.AddWithValue("@msgBody", msgBody)
        cmd.Parameters.AddWithValue("@EmailStatus", EmailStatus)
        cmd.ExecuteNonQuery()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Returns the stored msgBody for an EmailID, or an empty string when the id is unknown or the
    ''' query fails.
    ''' </summary>
    Public Function ReadEmails(ByVal EmailID As Integer) As String
        'get email body
        ReadEmails = ""
        Dim SQLText As String = "SELECT msgBody FROM prp_Emails WHERE EmailID=@EmailID"
        Dim RetCode As SqlDataReader = Nothing
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EmailID", EmailID)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                ReadEmails = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
    End Function
    ''' <summary>
    ''' Marks an empty text box as an error: sets the shared HasErrors, shows the message, or "This
    ''' Field is Required" when none is given, on the ErrorProvider and moves focus there. A
    ''' non-empty box sets HasErrors to False and clears every error on that provider. When several
    ''' fields are checked in turn, the caller has to stop at the first failure; otherwise a later
    ''' passing field resets the flag.
    ''' </summary>
    Public Sub CheckEmptytxtField(ByRef txt As TextBox, ByRef MyError As ErrorProvider, ByVal Errormsg As String)
        'empty field
        If String.IsNullOrEmpty(txt.Text) Then
            HasErrors = True
            If String.IsNullOrEmpty(Errormsg) Then
                Errormsg = "This Field is Required"
            End If
            MyError.SetError(txt, Errormsg)
            txt.Focus()
            Exit Sub
        Else
            HasErrors = False
            MyError.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Like CheckEmptytxtField, but first switches the tab control to the page holding the box.
    ''' Focus only moves to a visible control, so the page must be selected before txt.Focus().
    ''' </summary>
    Public Sub CheckEmptytxtField2(ByRef txt As TextBox, ByRef MyError As ErrorProvider, ByVal Errormsg As String, ByRef TabName As TabControl, ByRef TabPageName As TabPage)
        'empty field
        If String.IsNullOrEmpty(txt.Text) Then
            HasErrors = True
            If String.IsNullOrEmpty(Errormsg) Then
                Errormsg = "This Field is Required"
            End If
            TabName.SelectedTab = TabPageName
            MyError.SetError(txt, Errormsg)
            txt.Focus()
            Exit Sub
        Else
            HasErrors = False
            MyError.Clear()
        End If
    End Sub
    ''' <summary>
    ''' SelectedValue is an Object. It is converted to text for the emptiness test, so Nothing
    ''' counts as empty while an id such as 5 becomes "5" and passes. On failure the box is also
    ''' painted red; on success it is set back to white.
    ''' </summary>
    Public Sub CheckEmptycboField(ByRef cbo As ComboBox, ByRef MyError As ErrorProvider, ByVal Errormsg As String)
        'empty field
        If String.IsNullOrEmpty(cbo.SelectedValue) Then
            HasErrors = True
            If String.IsNullOrEmpty(Errormsg) Then
                Errormsg = "This Field is Required"
            End If
            MyError.SetError(cbo, Errormsg)
            cbo.BackColor = Color.Red
            cbo.Focus()
            Exit Sub
        Else
            HasErrors = False
            cbo.BackColor = Color.White
            MyError.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Combo variant with no colour change. HasErrors and ErrorProvider are handled the same way as
    ''' in CheckEmptycboField.
    ''' </summary>
    Public Sub CheckEmptycboField3(ByRef cbo As ComboBox, ByRef MyError As ErrorProvider, ByVal Errormsg As String)
        'empty field
        If String.IsNullOrEmpty(cbo.SelectedValue) Then
            HasErrors = True
            If cbo.SelectedValue < 1 Then
                Errormsg = "This Field is Required"
            End If
            MyError.SetError(cbo, Errormsg)
            cbo.Focus()
            Exit Sub
        Else
            HasErrors = False
            MyError.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Checks that a value is not already used in the given table and column. A count above 0 sets
    ''' HasErrors, shows Errormsg in a "Duplicate Error" box and marks the text box. The box is
    ''' shown before the default text is substituted, so an empty Errormsg gives an empty box while
    ''' the ErrorProvider shows "This Field is Required".
    ''' </summary>
    Public Sub ValidateItemCode(ByVal C_TableName As String, ByVal ColumnName As String, ByVal FieldValue As String, ByRef txt As TextBox, ByRef MyError As ErrorProvider, ByVal Errormsg As String)

        Dim scmd As SqlCommand
        Dim sSQLText As String
        Dim sdataReader As SqlDataReader = Nothing
        Conn()
        Dim RetCode As Integer
        ' The table and column names are joined into the SQL text. Only the value travels as a
        ' parameter.
        sSQLText = "SELECT COUNT(*) FROM " & C_TableName & " WHERE " & ColumnName & " =@FieldValue"
        scmd = New SqlCommand(sSQLText, Conn)
        scmd.CommandType = CommandType.Text
        scmd.Parameters.AddWithValue("@FieldValue", FieldValue)
        sdataReader = scmd.ExecuteReader
        If sdataReader.HasRows Then
            While sdataReader.Read
                RetCode = sdataReader.Item(0).ToString
            End While
            Conn.Close()
        Else
            RetCode = 0
        End If

        If RetCode > 0 Then
            HasErrors = True
            MsgBox(Errormsg, MsgBoxStyle.Exclamation, "Duplicate Error")
            If String.IsNullOrEmpty(Errormsg) Then
                Errormsg = "This Field is Required"
            End If
            MyError.SetError(txt, Errormsg)
            txt.Focus()
            Exit Sub
        Else
            HasErrors = False
            MyError.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Returns True when at least one row in the table has both column values. The names are joined
    ''' into the SQL text, while the two values are sent as parameters, the second as an Integer.
    ''' </summary>
    Public Function ItemExistsCheckTwoValues(ByVal C_TableName As String, ByVal ColumnName1 As String, ByVal FieldValue1 As String, ByVal ColumnName2 As String, ByVal FieldValue2 As Integer) As Boolean

        Dim cmd As SqlCommand
        Dim SQLText As String
        Dim dataReader As SqlDataReader = Nothing
        Dim RetCode As Integer = 0
        ItemExistsCheckTwoValues = False
        SQLText = "SELECT COUNT(*) FROM " & C_TableName & " WHERE " & ColumnName1 & " =@FieldValue1 AND " & ColumnName2 & "=@FieldValue2"
        cmd = New SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@FieldValue1", FieldValue1)
        cmd.Parameters.AddWithValue("@FieldValue2", FieldValue2)
        dataReader = cmd.ExecuteReader
        If dataReader.HasRows Then
            While dataReader.Read
                RetCode = dataReader.Item(0).ToString
            End While
            Conn.Close()

        Else
            RetCode = 0

        End If
        If RetCode > 0 Then

            ItemExistsCheckTwoValues = True
        Else
            ItemExistsCheckTwoValues = False

        End If
    End Function
    ''' <summary>
    ''' Despite its name, returns the value of the FieldCheck column, not a count. With FieldCheck
    ''' "Item_id" it returns the matching id. The last row wins, and the result is 0 when nothing
    ''' matches. A column whose text is not numeric throws when converted to Integer.
    ''' </summary>
    Public Function ItemExistsCheck(ByVal C_TableName As String, ByVal ColumnName As String, ByVal FieldCheck As String, ByVal FieldValue As String) As Integer

        Dim cmd As SqlCommand
        Dim SQLText As String
        Dim dataReader As SqlDataReader = Nothing
        Dim RetCode As Integer = 0

        SQLText = "SELECT " & FieldCheck & " FROM " & C_TableName & " WHERE " & ColumnName & " =@FieldValue"
        cmd = New SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@FieldValue", FieldValue)
        dataReader = cmd.ExecuteReader
        If dataReader.HasRows Then
            While dataReader.Read
                RetCode = dataReader.Item(0).ToString
            End While
            Conn.Close()

        End If
        ItemExistsCheck = RetCode

    End Function
    ''' <summary>
    ''' Returns the ItemCode for an Item_id, or an empty string when the id is unknown or the query
    ''' fails.
    ''' </summary>
    Public Function GetItemCode(ByVal ItemID As Integer) As String

        'get Item Code
        Dim qry As String
        qry = "SELECT ItemCode FROM  prp_Items WHERE Item_id=@ItemID"
        Dim drSchm As SqlDataReader = Nothing


        Dim GetItemCodeIs As String
        GetItemCodeIs = ""

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ItemID", ItemID)
        Try
            drSchm = cmd.ExecuteReader()

            While drSchm.Read
                GetItemCodeIs = drSchm.Item(0).ToString
            End While

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)

        End Try

        Return GetItemCodeIs
    End Function
    ''' <summary>
    ''' Returns the Item_id for an ItemCode, or 0 when none match. Errors are shown in a message
    ''' box.
    ''' </summary>
    Public Function GetItemID(ByVal ItemCode As String) As Integer

        'get Item ID
        Dim qry As String
        qry = "SELECT Item_id  FROM  prp_Items WHERE ItemCode=@ItemCode"
        Dim drSchm As SqlDataReader = Nothing

        Dim GetItemIDIs As Integer
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ItemCode", ItemCode)

        Try
            drSchm = cmd.ExecuteReader()
            While drSchm.Read
                GetItemIDIs = drSchm.Item(0).ToString
            End While

        Catch ex As Exception
            MsgBox("Error: " & ex.Message)

        End Try

        Return GetItemIDIs
    End Function
    ''' <summary>
    ''' Follows the item's AccountID to prp_AccountsCard.AccCardId and returns that card's
    ''' AccountCode as an Integer. The result is 0 when the item has no card or the code is unknown.
    ''' </summary>
    Public Function GetAccountsCardCode(ByVal ItemCode As String) As Integer

        Dim SQLText As String = "SELECT dbo.prp_AccountsCard.AccountCode FROM dbo.prp_Items INNER JOIN dbo.prp_AccountsCard ON dbo.prp_Items.AccountID = dbo.prp_AccountsCard.AccCardId WHERE dbo.prp_Items.ItemCode=@ItemCode"
        Dim RetCode As SqlDataReader = Nothing
        Dim AccountCardCode As Integer

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ItemCode", ItemCode)

        Try
            RetCode = cmd.ExecuteReader()
            While RetCode.Read
                AccountCardCode = RetCode.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
        Return AccountCardCode

    End Function
    ''' <summary>
    ''' Returns the Customer_Id for a CustCode. Unlike GetCustomerID, inactive customers are
    ''' included.
    ''' </summary>
    Public Function GetCustomerIDbyCode(ByVal CustomerCode As String) As Integer
        'get Customer ID
        Dim qry As String
        qry = "SELECT Customer_Id  FROM  prp_Customers WHERE CustCode=@CustomerCode"
        Dim drSchm As SqlDataReader = Nothing
        Dim GetCustomerIDIs As Integer
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@CustomerCode", CustomerCode)
        Try
            drSchm = cmd.ExecuteReader
            While drSchm.Read
                GetCustomerIDIs = drSchm.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
        Return GetCustomerIDIs
    End Function
    ''' <summary>
    ''' Lists every user group, active or not, starting at SelectedValue -1 with IsLoading raised.
    ''' PopulateUserGroups lists only groups with IsActive=1.
    ''' </summary>
    Public Sub PopulateUserGrp(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        IsLoading = True
        'Populate User Groups
        Conn()
        Dim scmd As New SqlCommand("SELECT UserGroupID,GroupName FROM  prp_UserGroups", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "GroupName"
        cboCombobox.ValueMember = "UserGroupID"
        cboCombobox.SelectedValue = -1
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    ''' <summary>
    ''' Asks the GetCashId procedure for the cash record tied to a receipt. The last row's first
    ''' column is returned, and the result is 0 when there are no rows. Errors are not caught.
    ''' </summary>
    Public Function getCashId(ByVal ReceiptNo As Long) As Long
        'get cash ID
        Dim SQLText As String = "GetCashId"
        Dim RetCode As SqlDataReader = Nothing
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@ReceiptNo", ReceiptNo)
        RetCode = cmd.ExecuteReader
        While RetCode.Read
            getCashId = RetCode.Item(0).ToString
        End While
        Return getCashId


    End Function
    ''' <summary>
    ''' Counts customers whose CustCode equals the given code. A result above 0 means the code is
    ''' already taken.
    ''' </summary>
    Public Function CheckAccountCode(ByVal AccountCode As String) As Integer
        'check account code
        Dim SQLText As String = "SELECT COUNT(*) FROM prp_Customers WHERE CustCode=@AccountCode"
        Dim RetCode As SqlDataReader = Nothing
        Dim RetCount As Integer
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AccountCode", AccountCode)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                RetCount = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return RetCount
    End Function
    ''' <summary>
    ''' Returns the Password column stored for the user name exactly as held, or an empty string
    ''' when the user is unknown or the query fails.
    ''' </summary>
    Public Function GetUserPass(ByVal UserNames As String) As String
        Dim SQLText As String = ""
        SQLText = "SELECT Password FROM dbo.System_users WHERE UserName=@UserNames"
        Dim RetCode As SqlDataReader = Nothing
        Dim cpwd As String = ""
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@UserNames", UserNames)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                cpwd = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return cpwd


    End Function
    ''' <summary>
    ''' Returns the Prefix stored in TBL_GENERATOR for the given table name, or an empty string when
    ''' there is no row.
    ''' </summary>
    Public Function GetPatientNoPrefix(ByVal ColumnName As String) As String
        'get number prefix
        Dim SQLText As String = "SELECT Prefix FROM TBL_GENERATOR WHERE TableName=@ColumnName"
        Dim RetCode As SqlDataReader = Nothing
        Dim GetItemIdIs As String = ""
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ColumnName", ColumnName)
        Try
            RetCode = cmd.ExecuteReader
            While RetCode.Read
                GetItemIdIs = RetCode.Item(0).ToString
            End While
        Catch ex As Exception

        End Try
        Conn.Close()
        Return GetItemIdIs
    End Function
    ''' <summary>
    ''' Returns the Price of the item with this id, or 0 when the id is unknown.
    ''' </summary>
    Public Function GetDiagnosisCost(ByVal ItemID As Integer) As Decimal
        'get Item Cost
        Dim qry As String
        qry = "SELECT Price FROM  prp_Items WHERE Item_id=@ItemID"
        Dim drSchm As SqlDataReader = Nothing
        Dim GetItemCostIs As Decimal
        GetItemCostIs = 0
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ItemID", ItemID)
        Try
            drSchm = cmd.ExecuteReader()
            While drSchm.Read
                GetItemCostIs = drSchm.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)

        End Try
        Return GetItemCostIs
    End Function
    ''' <summary>
    ''' Asks the GetPatientGroupRate procedure for the patient's rate and returns the last row's
    ''' first column, or 0 when there are no rows or an error occurs.
    ''' </summary>
    Public Function GetPatientGroupRate(ByVal PatientID As Integer) As Decimal
        Dim qry As String = "GetPatientGroupRate"
        Dim drSchm As SqlDataReader = Nothing
        Dim GetItemCostIs As Decimal
        GetItemCostIs = 0
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@PatientID", PatientID)
        Try
            drSchm = cmd.ExecuteReader()
            While drSchm.Read
                GetItemCostIs = drSchm.Item(0).ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)

        End Try
        Return GetItemCostIs


    End Function
    ''' <summary>
    ''' Records a test result and sets TestStatus to 1, which removes the test from
    ''' CheckPendingTests. Only the date part of TestDate is stored. After a successful update, the
    ''' shared ActivityLog, DescriptionLog and LogUserName fields are filled before LogActivity is
    ''' called, so the log entry describes this test. A failed update skips the log.
    ''' </summary>
    Public Sub UpdateTestDetails(ByVal PatientTestNo As Integer, ByVal TestResults As String, ByVal AssignedDoctor As Integer, ByRef TestDate As Date, ByVal TestName As String, ByVal PatientName As String)

        Dim qry As String = "UPDATE prp_PatientMedicalTests SET TestStatus=1, Results=@Results, AssignedDoctor=@AssignedDoctor, TestDate=@TestDate WHERE PatientMedicalTestID=@PatientTestNo"
        Dim drSchm As SqlDataReader = Nothing
        Dim GetItemCostIs As Decimal
        GetItemCostIs = 0
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@PatientTestNo", PatientTestNo)
        cmd.Parameters.AddWithValue("@Results", TestResults)
        cmd.Parameters.AddWithValue("@AssignedDoctor", AssignedDoctor)
        cmd.Parameters.AddWithValue("@TestDate", TestDate.Date)
        Try
            cmd.ExecuteNonQuery()
            ActivityLog = "Lab Test"
            DescriptionLog = TestName & " - " & PatientName & " - Added into the Records"
            LogUserName = PatientName
            LogActivity()
            MsgBox("Lab Test Details Updated Successfully", MsgBoxStyle.Information, "Lab Test Details")
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Counts medical records flagged as waiting that have a positive WaitNo. Any exception shows
    ''' "Server Not Available", and the function returns its default 0.
    ''' </summary>
    Public Function WaitingListTotal() As Integer
        Dim cmdwl As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim RetCount As Integer
        Try
            RetCount = 0
            cmdwl.CommandText = "SELECT COUNT(*) FROM prp_MedicalRecords WHERE IsWaiting=1 AND WaitNo>0"
            cmdwl.CommandType = CommandType.Text
            cmdwl.Connection = Conn()
            dr = cmdwl.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    RetCount = dr.Item(0).ToString

                End While
                Conn.Close()
            Else
                RetCount = 0

            End If

            Return RetCount
        Catch ex As Exception
            MsgBox("Server Not Available", MsgBoxStyle.Exclamation, "Server Connection")
        End Try
    End Function
    ''' <summary>
    ''' ExecuteReader runs the DELETE as well as ExecuteNonQuery would. It removes every customer
    ''' transaction whose entry type and invoice number both match.
    ''' </summary>
    Public Sub DeleteCustTrans(ByVal InvoiceNo As Long, ByVal EntryType As String)
        Dim SQLText As String = ""
        SQLText = "DELETE FROM [CustomerTransactions] WHERE EntryType=@EntryType AND InvoiceNo=@InvoiceNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim ErrString As String = ""
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EntryType", EntryType)
        cmd.Parameters.AddWithValue("@InvoiceNo", InvoiceNo)
        Try
            RetCode = cmd.ExecuteReader
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
    End Sub
    ''' <summary>
    ''' Removes customer account rows whose EntryType and RefNo match. The invoice number is
    ''' compared with RefNo here.
    ''' </summary>
    Public Sub DeleteCustAccounts(ByVal InvoiceNo As Long, ByVal EntryType As String)
        Dim SQLText As String = ""
        SQLText = "DELETE FROM [prp_CustomerAccounts] WHERE EntryType=@EntryType AND RefNo=@InvoiceNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim ErrString As String = ""
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EntryType", EntryType)
        cmd.Parameters.AddWithValue("@InvoiceNo", InvoiceNo)
        Try
            RetCode = cmd.ExecuteReader
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
    End Sub
    ''' <summary>
    ''' Removes ledger detail rows for one reference and entry type. PostAccountDetails writes to
    ''' the same table through AddUpdate_AccountDetails.
    ''' </summary>
    Public Sub DeleteAccountDetails(ByVal InvoiceNo As Long, ByVal EntryType As String)
        Dim SQLText As String = ""
        SQLText = "DELETE FROM [prp_AccountDetails] WHERE EntryType=@EntryType AND RefNo=@InvoiceNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim ErrString As String = ""
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EntryType", EntryType)
        cmd.Parameters.AddWithValue("@InvoiceNo", InvoiceNo)
        Try
            RetCode = cmd.ExecuteReader
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
    End Sub
    ''' <summary>
    ''' Sets Posted back to 0 on one invoice, which puts it back into CheckUnPostedInvoices. Related
    ''' ledger rows are not touched here.
    ''' </summary>
    Public Sub UnpostInvoice(ByVal InvoiceNo As Long)
        Dim SQLText As String = ""
        SQLText = "UPDATE prp_Invoices SET [Posted]=0 WHERE Invoice_id=@InvoiceNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim ErrString As String = ""
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text

        cmd.Parameters.AddWithValue("@InvoiceNo", InvoiceNo)
        Try
            RetCode = cmd.ExecuteReader
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
    End Sub
    ''' <summary>
    ''' Writes StatusID into IsOccupied for the bed whose BedNo equals BedID. Any value passed is
    ''' stored as given.
    ''' </summary>
    Public Sub SetBedStatus(ByVal BedID As Integer, ByVal StatusID As Integer)
        Dim qry As String = "UPDATE prp_Beds SET IsOccupied=@StatusID WHERE BedNo=@BedID"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.CommandTimeout = 100000
        cmd.Parameters.AddWithValue("@BedID", BedID)
        cmd.Parameters.AddWithValue("@StatusID", StatusID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Returns the value of CheckField from the last row where ColumnName equals FieldValue,
    ''' converted to Integer, or 0 when none match. It works the same way as ItemExistsCheck.
    ''' </summary>
    Public Function GetValueID(ByVal C_TableName As String, ByVal ColumnName As String, ByVal CheckField As String, ByVal FieldValue As String) As Integer

        Dim cmd As SqlCommand
        Dim SQLText As String
        Dim dataReader As SqlDataReader = Nothing
        Dim RetCode As Integer = 0

        SQLText = "SELECT " & CheckField & " FROM " & C_TableName & " WHERE " & ColumnName & " =@FieldValue"
        cmd = New SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@FieldValue", FieldValue)
        dataReader = cmd.ExecuteReader
        If dataReader.HasRows Then
            While dataReader.Read
                RetCode = dataReader.Item(0).ToString
            End While
            Conn.Close()

        End If
        GetValueID = RetCode

    End Function
    ''' <summary>
    ''' Lists active banks with at least one branch, ordered by name and showing the name only.
    ''' </summary>
    Public Sub ListBanksNew(ByRef cboBanks As System.Windows.Forms.ComboBox)
        'Populate Banks
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT Id, BankName FROM prp_Banks where TotalBranches>0 and IsActive=1 order by BankName asc", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboBanks.DataSource = sdatatable
        cboBanks.DisplayMember = "BankName"
        cboBanks.ValueMember = "Id"
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    Public Sub ListBanks(ByRef cboBanks As System.Windows.Forms.ComboBox)
        'Populate Banks
        IsLoading = True
        ' Shows "code - name", for example "01 - Main Bank". SelectedIndex -1 leaves nothing
        ' selected after binding.
        Dim scmd As New SqlCommand("SELECT Id, (BankCode + ' - ' + BankName) as BankName FROM prp_Banks where TotalBranches>0 and IsActive=1 order by BankName asc", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboBanks.DataSource = sdatatable
        cboBanks.DisplayMember = "BankName"
        cboBanks.ValueMember = "Id"
        cboBanks.SelectedIndex = -1
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    ''' <summary>
    ''' Lists the gender rows, with GenderDesc shown and GenderID as the value.
    ''' </summary>
    Public Sub ListGender(ByRef cboBanks As System.Windows.Forms.ComboBox)
        'Populate Gender
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT GenderID, GenderDesc FROM prp_Gender", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboBanks.DataSource = sdatatable
        cboBanks.DisplayMember = "GenderDesc"
        cboBanks.ValueMember = "GenderID"
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    ''' <summary>
    ''' Lists every active bank, including those with no branches, unlike ListBanks.
    ''' </summary>
    Public Sub ListBanksToImport(ByRef cboBanks As System.Windows.Forms.ComboBox)
        'Populate Banks selected to be imported
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT Id, BankName FROM prp_Banks where IsActive=1", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboBanks.DataSource = sdatatable
        cboBanks.DisplayMember = "BankName"
        cboBanks.ValueMember = "Id"
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    ''' <summary>
    ''' Lists a bank's branches as "code - name" through a join with prp_Banks. There is no guard on
    ''' BankID; an id with no branches simply gives an empty list.
    ''' </summary>
    Public Sub ListBankBranchesNew(ByRef BankID As Integer, ByRef cbo As System.Windows.Forms.ComboBox)
        'Populate Bank Branches
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT BranchID, (BranchCode + ' - ' + BranchName) as BranchName FROM dbo.prp_Banks INNER JOIN dbo.prp_BankBranches ON dbo.prp_Banks.Id = dbo.prp_BankBranches.BankID WHERE dbo.prp_BankBranches.BankID=@BankID", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        scmd.Parameters.AddWithValue("@BankID", BankID)
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cbo.DataSource = sdatatable
        cbo.DisplayMember = "BranchName"
        cbo.ValueMember = "BranchID"
        Conn.Close()
        IsLoading = False

        'END
    End Sub
    ''' <summary>
    ''' Lists branches of one bank as "code - name", ordered by name, with nothing selected. The box
    ''' is disabled while it fills. A BankID of zero or less leaves the list as it was, but the box
    ''' is still re-enabled.
    ''' </summary>
    Public Sub ListBankBranches(ByRef BankID As Integer, ByRef cbo As System.Windows.Forms.ComboBox)
        'Populate Bank Branches
        cbo.Enabled = False
        IsLoading = True
        If BankID > 0 Then
            Dim scmd As New SqlCommand("SELECT BranchID, (BranchCode + ' - ' + BranchName) as BranchName FROM prp_BankBranches where BankID=@BankID order by BranchName ASC", Conn)
            scmd.CommandType = CommandType.Text
            Dim sdatasetcommand As New SqlDataAdapter
            Dim sdatatable As New DataTable
            scmd.Parameters.AddWithValue("@BankID", BankID)
            sdatasetcommand.SelectCommand = scmd
            sdatasetcommand.Fill(sdatatable)
            cbo.DataSource = sdatatable
            cbo.DisplayMember = "BranchName"
            cbo.ValueMember = "BranchID"
            cbo.SelectedIndex = -1
            Conn.Close()
        End If
        IsLoading = False
        cbo.Enabled = True

        'END
    End Sub
    Public Sub ListPayFreq(ByRef cbo As System.Windows.Forms.ComboBox)
        'Populate Pay Frequencies
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT FreqID, FreqName FROM prp_PayFrequencies where IsActive=1", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cbo.DataSource = sdatatable
        cbo.DisplayMember = "FreqName"
        cbo.ValueMember = "FreqID"
        Conn.Close()
        IsLoading = False

        'END
    End Sub
    ''' <summary>
    ''' Copies each reader row into the ListView. Column 0 becomes the item text and the other
    ''' columns become sub-items, with NULL shown as "". For every sub-item it also adds a grid row
    ''' in frmImportItems holding column 0, so a row with four columns adds three grid rows.
    ''' </summary>
    Public Sub PopulateListView(ByRef lvList As ListView, ByRef datayangu As SqlDataReader)
        lvList.Items.Clear()
        While datayangu.Read
            Dim lvAdd As New ListViewItem
            Dim z As Long
            ' IIf evaluates both branches, so GetValue(0) is read even for NULL. The DBNull result
            ' is simply discarded.
            Dim excelcolumn As String = IIf(datayangu.IsDBNull(0), "", datayangu.GetValue(0))
            lvAdd.Text = excelcolumn
            For z = 1 To datayangu.FieldCount - 1
                'Getting data from database
                If datayangu.IsDBNull(z) Then
                    lvAdd.SubItems.Add("")

                Else
                    lvAdd.SubItems.Add(datayangu.GetValue(z))


                End If
                Dim newrow As Integer = frmImportItems.DataGridView1.Rows.Add()


                'Passing value from Database to Excel file

                frmImportItems.DataGridView1.Rows(newrow).Cells(0).Value = excelcolumn
                LogCount = z


            Next
            lvList.Items.Add(lvAdd)

            DatabaseColumnsNo = DatabaseColumnsNo + 1

        End While
    End Sub
    ''' <summary>
    ''' Lists only active pay modes. LoadPayModes lists all of them.
    ''' </summary>
    Public Sub ListPayModes(ByRef cboPaymodes As System.Windows.Forms.ComboBox)
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT Pmode_id, ModeName FROM prp_PayModes WHERE IsActive=1", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboPaymodes.DataSource = sdatatable
        cboPaymodes.DisplayMember = "ModeName"
        cboPaymodes.ValueMember = "Pmode_id"
        Conn.Close()
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Counts prp_AccessLevels rows for the group and module. Any value above 0 means the group has
    ''' access; 0 means it does not.
    ''' </summary>
    Public Function CheckModule(ByVal UserGroup As Integer, ByVal ModuleID As Integer) As Integer
        'Check If User has rights
        Dim CmdChk As New SqlCommand()
        CheckModule = 0
        Dim RetCode As SqlDataReader = Nothing
        CmdChk.CommandText = "SELECT COUNT(*) FROM prp_AccessLevels WHERE GroupID=@UserGroup AND ModuleID=@ModuleID"
        CmdChk.CommandType = CommandType.Text
        CmdChk.Connection = Conn()
        CmdChk.Parameters.AddWithValue("@UserGroup", UserGroup)
        CmdChk.Parameters.AddWithValue("@ModuleID", ModuleID)
        RetCode = CmdChk.ExecuteReader
        If RetCode.HasRows Then
            While RetCode.Read
                CheckModule = RetCode.Item(0).ToString
            End While
            Conn.Close()
        End If
        'END
    End Function
    ''' <summary>
    ''' Empties the named table with TRUNCATE, which removes every row and resets an identity column
    ''' to its seed. The table name is joined into the SQL text. The progress form is shown around
    ''' the call and closed on success.
    ''' </summary>
    Public Sub CleanDatabase(ByVal TableName As String)
        Dim qry As String = "truncate TABLE " & TableName
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@TableName", TableName)
        Try
            frmProgress.i = 100
            frmProgress.Show()
            cmd.ExecuteNonQuery()
            frmProgress.j = frmProgress.i
            frmProgress.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "", MsgBoxStyle.OkOnly)
        End Try
        cmd.Connection.Close()
    End Sub
    ''' <summary>
    ''' Same TRUNCATE as CleanDatabase, without the progress form.
    ''' </summary>
    Public Sub CleanDatabaseTables(ByVal TableName As String)
        Dim qry As String = "truncate TABLE " & TableName
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@TableName", TableName)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "", MsgBoxStyle.OkOnly)
        End Try
        cmd.Connection.Close()
    End Sub
    ''' <summary>
    ''' Appends every row from one table to another, copying six deduction columns by name. Both
    ''' tables must have those columns. Existing rows in the target stay.
    ''' </summary>
    Public Sub CopyDatabaseTable(ByVal TableNameTo As String, ByVal TableNameFrom As String)
        Dim qry As String = "INSERT INTO " & TableNameTo & " ([CompanyDeductID],[EmpID],[mDeductInfo],[DeductAmt],[IsActive],[IsRecurringAmt]) SELECT [CompanyDeductID],[EmpID],[mDeductInfo],[DeductAmt],[IsActive],[IsRecurringAmt] FROM " & TableNameFrom
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@TableNameTo", TableNameTo)
        cmd.Parameters.AddWithValue("@TableNameFrom", TableNameFrom)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "", MsgBoxStyle.OkOnly)
        End Try
        cmd.Connection.Close()
    End Sub
    ''' <summary>
    ''' Deletes all deductions of one type for one employee.
    ''' </summary>
    Public Sub DELETEDeduction(ByVal DeductType As String, ByVal EmpNo As Integer)
        Dim qry As String = "DELETE FROM prp_Emp_Deductions Where EmpNo=@EmpNo and TypeofDeduct=@TypeofDeduct"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EmpNo", EmpNo)
        cmd.Parameters.AddWithValue("@TypeofDeduct", DeductType)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
        End Try
        cmd.Connection.Close()
    End Sub
    ''' <summary>
    ''' Asks for Yes/No confirmation, then deletes every row whose ColumnName equals Item_id. The id
    ''' is sent as text, and a success box is shown even when no row matched.
    ''' </summary>
    Public Sub DELETESELECTED(ByVal C_TableName As String, ByVal ColumnName As String, ByVal Item_id As Integer)

        If MsgBox("Are you sure you want to Delete?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim cmd As SqlCommand
            Dim SQLText As String
            Dim dataReader As SqlDataReader = Nothing
            SQLText = "DELETE from " & C_TableName & " Where " & ColumnName & " =@Item_id"
            cmd = New SqlCommand(SQLText, Conn)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@Item_id", CStr(Item_id))
            Try
                cmd.ExecuteNonQuery()

                MsgBox("Item Deleted Successfully", MsgBoxStyle.Information, "Delete Item")
            Catch ex As Exception
                MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
            End Try
            cmd.Connection.Close()

        End If


    End Sub
    ''' <summary>
    ''' Same delete as DELETESELECTED, with no confirmation and no success message.
    ''' DeleteEmployeePayrolls and DeleteEmployeeLoans use it to remove rows in a loop.
    ''' </summary>
    Public Sub DELETESELECTEDDETAILS(ByVal C_TableName As String, ByVal ColumnName As String, ByVal Item_id As Integer)


        Dim cmd As SqlCommand
        Dim SQLText As String
        Dim dataReader As SqlDataReader = Nothing
        SQLText = "DELETE from " & C_TableName & " Where " & ColumnName & " =@Item_id"
        cmd = New SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@Item_id", CStr(Item_id))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
        End Try
        cmd.Connection.Close()

    End Sub

    ''' <summary>
    ''' Deletes one employee's monthly entry for one company deduction. Both ids must match.
    ''' </summary>
    Public Sub DeleteSinglePayrollDeduction(ByVal CompanyDeductIDToDelete As Integer, ByVal EmpIDToDelete As Integer)

        Dim qry As String = "DELETE FROM prp_Emp_MonthlyDeduct WHERE CompanyDeductID=@CompanyDeductID and EmpID=@EmpID"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@CompanyDeductID", CompanyDeductIDToDelete)
        cmd.Parameters.AddWithValue("@EmpID", EmpIDToDelete)
        Try

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
        End Try
        cmd.Connection.Close()


    End Sub
    ''' <summary>
    ''' Runs the GetCustomerColumns procedure and closes the connection without reading the result.
    ''' </summary>
    Public Sub loadcolumns()
        'load columns for updating
        Dim CmdImport As New SqlCommand
        Dim RetCode As SqlDataReader = Nothing

        CmdImport.CommandText = "GetCustomerColumns"
        CmdImport.CommandType = CommandType.StoredProcedure
        CmdImport.Connection = Conn()

        RetCode = CmdImport.ExecuteReader
        Conn().Close()
        CmdImport.Parameters.Clear()
    End Sub
    ''' <summary>
    ''' Lists only active user groups with IsLoading raised. No initial selection is set, so the
    ''' first group stays selected.
    ''' </summary>
    Public Sub PopulateUserGroups(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate active user groups
        IsLoading = True
        Conn()
        Dim scmd As New SqlCommand("SELECT UserGroupID, GroupName FROM prp_UserGroups WHERE IsActive=1", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "GroupName"
        cboCombobox.ValueMember = "UserGroupID"
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    ''' <summary>
    ''' Lists active modules, starting at SelectedValue -1, with IsLoading raised.
    ''' </summary>
    Public Sub PopulateModules(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate active modules
        IsLoading = True
        Conn()
        Dim scmd As New SqlCommand("SELECT ModuleID, ModuleName FROM prp_Modules WHERE IsActive=1", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "ModuleName"
        cboCombobox.ValueMember = "ModuleID"
        cboCombobox.SelectedValue = -1
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    Public Function IsValidEmail(ByVal strIn As String) As Boolean
        Dim IsValidEmailIs As Boolean
        Return IsValidEmailIs
    End Function
    ''' <summary>
    ''' Regex match evaluator: converts the domain in group 2 to its ASCII (punycode) form with
    ''' IdnMapping and returns group 1 followed by it. IdnMapping throws ArgumentException for a
    ''' name it cannot map; that case sets IsInvalid, and the domain is returned unchanged.
    ''' </summary>
    Private Function DomainMapper(ByVal match As Match) As String
        Dim idn As New System.Globalization.IdnMapping()  'IdnMapping class with default property values
        Dim domainName As String = match.Groups(2).Value
        Try
            domainName = idn.GetAscii(domainName)
        Catch e As ArgumentException
            IsInvalid = True
        End Try
        Return match.Groups(1).Value & domainName
    End Function
    ''' <summary>
    ''' Lists the export options, showing ReportName with OptionID as the value.
    ''' </summary>
    Public Sub PopulateReportNames(ByRef cboCombobox As System.Windows.Forms.ComboBox)
        'Populate report names
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT OptionID,ReportName FROM prp_ExportOptions", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "ReportName"
        cboCombobox.ValueMember = "OptionID"
        Conn.Close()
        IsLoading = False
        'END
    End Sub
    ''' <summary>
    ''' Returns the LoanIsPosted flag of a loan schedule. The text form "True"/"False" or "1"/"0" is
    ''' converted to Boolean. An unknown id or an error gives False, and an error is also shown.
    ''' </summary>
    Public Function CheckLoanIsPosted(ByVal LoanNo As Integer) As Boolean
        'Check If Loan is posted
        Dim CmdChk As SqlCommand
        Dim LoanIsPosted As Boolean
        Dim RetCode As SqlDataReader = Nothing
        Dim qry2 As String
        qry2 = "select LoanIsPosted from prp_LoanSchedules where LoanScheduleID=@LoanNo"
        CmdChk = New SqlCommand(qry2, Conn)
        CmdChk.CommandType = CommandType.Text
        CmdChk.Parameters.AddWithValue("@LoanNo", LoanNo)
        Try
            RetCode = CmdChk.ExecuteReader
            If RetCode.HasRows Then
                While RetCode.Read
                    LoanIsPosted = RetCode.Item(0).ToString
                End While
            Else
                LoanIsPosted = False
            End If
        Catch ex As Exception
            LoanIsPosted = False
            MsgBox(ex.Message)
        End Try
        Conn.Close()
        Return LoanIsPosted
    End Function
    ''' <summary>
    ''' Sets LoanIsPosted=1. GetPayMonthLoanScheduleNoToPay only picks schedules with that flag, and
    ''' CheckLoanIsPosted reads it. The success box appears even when no schedule has the id.
    ''' </summary>
    Public Sub PostEmployeeLoan(ByVal LoanNo As Integer)
        Dim qry As String = "UPDATE prp_LoanSchedules SET LoanIsPosted=1 WHERE LoanScheduleID=@LoanNo"
        Dim drSchm As SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(qry, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@LoanNo", LoanNo)
        Try
            drSchm = cmd.ExecuteReader
            MsgBox("Loan has been Posted Successfully", MsgBoxStyle.Information, "Post Loan")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Post Loan Error")
        End Try
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Counts payslips for the employee. A result above 0 means payroll rows exist; an error is
    ''' shown and 0 is returned.
    ''' </summary>
    Public Function CheckEmployeeHasPayroll(ByVal DeleteEMPNO As Integer) As Integer
        'Check If Employee has Payrolls
        Dim CmdChk As SqlCommand
        CheckEmployeeHasPayroll = 0
        Dim RetCode As SqlDataReader = Nothing
        Dim qry As String = "SELECT count(*) FROM prp_Emp_PaySlips WHERE EMPNO=@EMPNO"
        CmdChk = New SqlCommand(qry, Conn)
        CmdChk.CommandType = CommandType.Text
        CmdChk.Parameters.AddWithValue("@EMPNO", DeleteEMPNO)
        Try
            RetCode = CmdChk.ExecuteReader
            If RetCode.HasRows Then
                While RetCode.Read
                    CheckEmployeeHasPayroll = RetCode.Item(0).ToString
                End While
            Else
                CheckEmployeeHasPayroll = 0
            End If
        Catch ex As Exception
            CheckEmployeeHasPayroll = 0
            MsgBox(ex.Message)
        End Try
        Conn.Close()
    End Function
    ''' <summary>
    ''' Deletes an employee's payslips. The deduction rows of each payslip are removed first, inside
    ''' the read loop, and the payslip rows are removed afterwards. Deleting children first keeps
    ''' deduction rows from losing their parent payslip midway.
    ''' </summary>
    Public Sub DeleteEmployeePayrolls(ByVal DeleteEMPNO As Integer)
        Dim PayRollID As Integer
        Dim CmdChk As SqlCommand
        PayRollID = 0
        Dim RetCode As SqlDataReader = Nothing
        Dim qry As String = "SELECT PaySlipsID FROM prp_Emp_PaySlips WHERE EMPNO=@EMPNO"
        CmdChk = New SqlCommand(qry, Conn)
        CmdChk.CommandType = CommandType.Text
        CmdChk.Parameters.AddWithValue("@EMPNO", DeleteEMPNO)
        Try
            RetCode = CmdChk.ExecuteReader
            If RetCode.HasRows Then
                While RetCode.Read
                    PayRollID = RetCode.Item(0).ToString
                    DELETESELECTEDDETAILS("prp_Emp_PaySlipsDeduct", "PaySlipsID", PayRollID)
                End While
            End If
            DELETESELECTEDDETAILS("prp_Emp_PaySlips", "EMPNO", DeleteEMPNO)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Deletes an employee's loans. Detail rows of each schedule are removed first, then the
    ''' schedules themselves, in the same child-first order as DeleteEmployeePayrolls.
    ''' </summary>
    Public Sub DeleteEmployeeLoans(ByVal DeleteEMPNO As Integer)
        Dim LoanScheduleID As Integer
        Dim CmdChk As SqlCommand
        LoanScheduleID = 0
        Dim RetCode As SqlDataReader = Nothing
        Dim qry As String = "SELECT LoanScheduleID FROM prp_LoanSchedules WHERE EmployeeNo=@EMPNO"
        CmdChk = New SqlCommand(qry, Conn)
        CmdChk.CommandType = CommandType.Text
        CmdChk.Parameters.AddWithValue("@EMPNO", DeleteEMPNO)
        Try
            RetCode = CmdChk.ExecuteReader
            If RetCode.HasRows Then
                While RetCode.Read
                    LoanScheduleID = RetCode.Item(0).ToString
                    DELETESELECTEDDETAILS("prp_LoanScheduleDetails", "ScheduleNo", LoanScheduleID)
                End While
            End If
            DELETESELECTEDDETAILS("prp_LoanSchedules", "EmployeeNo", DeleteEMPNO)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Two-condition version of GetValueID: returns CheckField from the last row matching both
    ''' columns, or 0 when none match. Both values are sent as text.
    ''' </summary>
    Public Function GetValueIDTwo(ByVal C_TableName As String, ByVal ColumnName1 As String, ByVal CheckField As String, ByVal FieldValue1 As String, ByVal ColumnName2 As String, ByVal FieldValue2 As String) As Integer

        Dim cmd As SqlCommand
        Dim SQLText As String
        Dim dataReader As SqlDataReader = Nothing
        Dim RetCode As Integer = 0

        SQLText = "SELECT " & CheckField & " FROM " & C_TableName & " WHERE " & ColumnName1 & " =@FieldValue1 AND " & ColumnName2 & " =@FieldValue2"
        cmd = New SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@FieldValue1", FieldValue1)
        cmd.Parameters.AddWithValue("@FieldValue2", FieldValue2)
        dataReader = cmd.ExecuteReader
        If dataReader.HasRows Then
            While dataReader.Read
                RetCode = dataReader.Item(0).ToString
            End While
            Conn.Close()

        End If
        GetValueIDTwo = RetCode

    End Function
    Public Function CheckPayPeriod() As Integer 'Last Pay Period
        Dim RecordCount As Integer = 0
        ' SQLText, the command and the reader here are module-level, not locals, and the count
        ' helpers below share them. Only PeriodNo of the newest period is returned, or 0 when none
        ' exist.
        SQLText = "SELECT TOP 1 Pmonth, PYear,DATENAME(m, str([Pmonth]) + '/1/2011') as MonthName, PeriodNo FROM prp_PayRollPeriod ORDER BY PeriodNo DESC"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                RecordCount = dr("PeriodNo").ToString
            End While
            Conn.Close()
        Else
        End If
        Return RecordCount
    End Function
    ''' <summary>
    ''' Lists every user group with no loading flag and no initial selection.
    ''' </summary>
    Public Sub UsergroupsList(ByRef cboCombobox As System.Windows.Forms.ComboBox)

        Dim scmd As New SqlCommand("select UserGroupID, GroupName from prp_UserGroups", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "GroupName"
        cboCombobox.ValueMember = "UserGroupID"
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Counts loan schedules that use the given loan item, through the same shared SQLText and
    ''' command as CheckPayPeriod.
    ''' </summary>
    Public Function CheckLoanItemCount(ByVal LoanItemNo As Integer) As Integer
        Dim RecordCount As Integer = 0
        SQLText = "SELECT COUNT(*) FROM prp_LoanSchedules WHERE LoanItemNo=@LoanItemNo"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanItemNo", LoanItemNo)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                RecordCount = dr(0).ToString
            End While
            Conn.Close()
        Else
        End If
        Return RecordCount
    End Function
    ''' <summary>
    ''' Counts payslip deduction rows that reference the company deduction.
    ''' </summary>
    Public Function CheckPaySlipItemCount(ByVal CompanyDeductNo As Integer) As Integer
        Dim RecordCount As Integer = 0
        SQLText = "SELECT COUNT(*) FROM prp_Emp_PaySlipsDeduct WHERE CompanyDeductID=@CompanyDeductNo"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@CompanyDeductNo", CompanyDeductNo)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                RecordCount = dr(0).ToString
            End While
            Conn.Close()
        Else
        End If
        Return RecordCount
    End Function
    ''' <summary>
    ''' Counts monthly deduction rows that reference the company deduction.
    ''' </summary>
    Public Function CheckMonthItemCount(ByVal CompanyDeductNo As Integer) As Integer
        Dim RecordCount As Integer = 0
        SQLText = "SELECT COUNT(*) FROM prp_Emp_MonthlyDeduct WHERE CompanyDeductID=@CompanyDeductNo"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@CompanyDeductNo", CompanyDeductNo)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                RecordCount = dr(0).ToString
            End While
            Conn.Close()
        Else
        End If
        Return RecordCount
    End Function
    ''' <summary>
    ''' Lists deductions that are neither statutory, loans nor on-demand, behind a "- Select
    ''' Deduction -" row with id 0 that starts selected. ListPayVariableDeductionsPrint takes the
    ''' on-demand ones, so the two lists split these deductions between them.
    ''' </summary>
    Public Sub ListDefinedDeductionsPrint(ByRef cbo As System.Windows.Forms.ComboBox)
        IsLoading = True
        'Populate Defined Deductions
        Conn()
        Dim scmd As New SqlCommand("SELECT (0) as CompanyDeductsID, ('- Select Deduction -') as CompanyDeductName UNION SELECT CompanyDeductsID,CompanyDeductName FROM prp_CompanyDeducts where IsStatutory=0 AND IsLoan=0 AND OnDemand=0", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cbo.DataSource = sdatatable
        cbo.DisplayMember = "CompanyDeductName"
        cbo.ValueMember = "CompanyDeductsID"
        cbo.SelectedValue = 0
        IsLoading = False
    End Sub

    ''' <summary>
    ''' Same as ListDefinedDeductionsPrint, except it keeps only deductions with OnDemand=1.
    ''' </summary>
    Public Sub ListPayVariableDeductionsPrint(ByRef cbo As System.Windows.Forms.ComboBox)
        IsLoading = True
        'Populate Pay Variable Deductions
        Conn()
        Dim scmd As New SqlCommand("SELECT (0) as CompanyDeductsID, ('- Select Deduction -') as CompanyDeductName UNION SELECT CompanyDeductsID,CompanyDeductName FROM prp_CompanyDeducts where IsStatutory=0 AND IsLoan=0 AND OnDemand=1", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cbo.DataSource = sdatatable
        cbo.DisplayMember = "CompanyDeductName"
        cbo.ValueMember = "CompanyDeductsID"
        cbo.SelectedValue = 0
        IsLoading = False
    End Sub
    ''' <summary>
    ''' COUNT always returns one row, so the result is True exactly when the employee has at least
    ''' one row for the deduction. Two matching rows give a count of 2 and True; none give 0 and
    ''' False. The initial True is replaced as soon as that row is read. Errors are shown and return
    ''' False.
    ''' </summary>
    Public Function CheckDefinedDeductionExists(ByVal DefinedDeduct As Integer, ByVal EmployeeNums As Integer) As Boolean
        Dim DeductionExists As Boolean = False
        Dim SQLText As String = "SELECT COUNT(*) FROM prp_EmployeeDefinedDeductions WHERE DeductNo=@DeductNo AND EmployeeNo=@EmployeeNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim SumValue2 As Double
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@DeductNo", DefinedDeduct)
        cmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNums)
        Try
            RetCode = cmd.ExecuteReader
            If RetCode.HasRows Then
                DeductionExists = True
                While RetCode.Read
                    SumValue2 = RetCode.Item(0).ToString
                    If SumValue2 > 0 Then
                        DeductionExists = True
                    Else
                        DeductionExists = False
                    End If
                End While
                Conn.Close()
            Else
                DeductionExists = False

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return DeductionExists
    End Function
    ''' <summary>
    ''' Allowance counterpart of CheckDefinedDeductionExists, with the same count-above-zero rule
    ''' against prp_EmployeeDefinedAllowances.
    ''' </summary>
    Public Function CheckDefinedAllowanceExists(ByVal DefinedAllowance As Integer, ByVal EmployeeNums As Integer) As Boolean
        Dim CheckDefinedDeductionExists As Boolean = False
        Dim SQLText As String = "SELECT COUNT(*) FROM prp_EmployeeDefinedAllowances WHERE AllowanceNo=@AllowanceNo AND EmployeeNo=@EmployeeNo"
        Dim RetCode As SqlDataReader = Nothing
        Dim SumValue2 As Double
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AllowanceNo", DefinedAllowance)
        cmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNums)
        Try
            RetCode = cmd.ExecuteReader
            If RetCode.HasRows Then
                CheckDefinedDeductionExists = True
                While RetCode.Read
                    SumValue2 = RetCode.Item(0).ToString
                    If SumValue2 > 0 Then
                        CheckDefinedDeductionExists = True
                    Else
                        CheckDefinedDeductionExists = False
                    End If
                End While
                Conn.Close()
            Else
                CheckDefinedDeductionExists = False

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return CheckDefinedDeductionExists
    End Function

    ''' <summary>
    ''' Lists every company allowance behind a "- Select Allowance -" row with id 0 that starts
    ''' selected.
    ''' </summary>
    Public Sub ListDefinedallowancesPrint(ByRef cbo As System.Windows.Forms.ComboBox)
        'Populate Defined Allowances
        IsLoading = True
        Conn()
        Dim scmd As New SqlCommand("SELECT (0) as CompanyAllowancesID, ('- Select Allowance -') as CompanyAllowanceName UNION SELECT CompanyAllowancesID, CompanyAllowanceName FROM prp_CompanyAllowances", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cbo.DataSource = sdatatable
        cbo.DisplayMember = "CompanyAllowanceName"
        cbo.ValueMember = "CompanyAllowancesID"
        cbo.SelectedValue = 0
        IsLoading = False
    End Sub
    Public Function CheckPayVariableExists(ByVal TblName As String, ByVal EmpFld As String, ByVal EmployeeNums As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer, Optional ByVal DeductNum As Integer = 0) As Boolean
        Dim CheckDefinedDeductionExists As Boolean = False
        ' The table and employee column names go into the SQL text. The table must also have
        ' PayMonth and PayYear columns, and DeductNum when a deduction is given.
        Dim SQLText As String = "SELECT COUNT(*) FROM " & TblName & " WHERE " & EmpFld & "=@EmployeeNo AND PayMonth=@PayMonth AND PayYear=@PayYear"
        ' A DeductNum of 0 leaves out the deduction filter, so any row for the employee and period
        ' counts. The @DeductNum parameter is added either way.
        If DeductNum > 0 Then SQLText &= " AND DeductNum=@DeductNum"
        Dim RetCode As SqlDataReader = Nothing
        Dim SumValue2 As Double
        Dim cmd As New SqlClient.SqlCommand(SQLText, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNums)
        cmd.Parameters.AddWithValue("@PayMonth", PayMonth)
        cmd.Parameters.AddWithValue("@PayYear", PayYear)
        cmd.Parameters.AddWithValue("@DeductNum", DeductNum)
        Try
            RetCode = cmd.ExecuteReader
            If RetCode.HasRows Then
                CheckDefinedDeductionExists = True
                While RetCode.Read
                    SumValue2 = RetCode.Item(0).ToString
                    If SumValue2 > 0 Then
                        CheckDefinedDeductionExists = True
                    Else
                        CheckDefinedDeductionExists = False
                    End If
                End While
                Conn.Close()
            Else
                CheckDefinedDeductionExists = False

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return CheckDefinedDeductionExists
    End Function
    ''' <summary>
    ''' Lists a "- Select Month -" row with id 0, followed by every month whose MonthID is at least
    ''' cMonth. For cMonth 4 the list holds the placeholder and then months 4 onward. The
    ''' placeholder starts selected.
    ''' </summary>
    Public Sub ListAllMonths(ByRef cboCombobox As System.Windows.Forms.ComboBox, ByVal cMonth As Integer)
        'Populate Months
        IsLoading = True
        Dim scmd As New SqlCommand("SELECT (0) as MonthID, ('- Select Month -') as ShortName UNION SELECT MonthID, ShortName FROM prp_Months WHERE MonthID>=@cMonth", Conn)
        scmd.CommandType = CommandType.Text
        scmd.Parameters.AddWithValue("@cMonth", cMonth)
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "ShortName"
        cboCombobox.ValueMember = "MonthID"
        cboCombobox.SelectedValue = 0
        scmd.Connection.Close()
        IsLoading = False
    End Sub
    Public Sub ListAllYears(ByRef cboCombobox As System.Windows.Forms.ComboBox, ByVal cYear As Integer, ByVal YearName As String)
        'Populate Year 
        IsLoading = True
        ' Builds exactly two rows in SQL without reading a table: the placeholder with 0, and
        ' cYear labelled with YearName. The placeholder starts selected.
        Dim scmd As New SqlCommand("SELECT (0) as YearNo, ('- Select Year -') as YearName UNION SELECT (@PayYear) as YearNo, (@YearName) as YearName", Conn)
        scmd.CommandType = CommandType.Text
        scmd.Parameters.AddWithValue("@PayYear", cYear)
        scmd.Parameters.AddWithValue("@YearName", YearName)
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        cboCombobox.DataSource = sdatatable
        cboCombobox.DisplayMember = "YearName"
        cboCombobox.ValueMember = "YearNo"
        cboCombobox.SelectedValue = 0
        scmd.Connection.Close()
        IsLoading = False
    End Sub
End Module
