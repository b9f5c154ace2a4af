' Maintains the prp_Banks table through a single form. reload fills ListView1 from the table, and
' clicking a row copies its columns into the text boxes while keeping the original values in
' fields. btnSave inserts or updates depending on whether its caption reads "Save" or "Update".
' That caption is the form's mode switch: a row click sets it to "Update", while the clear button,
' a successful edit and a delete set it back to "Save". Ticking the default box runs
' ChangeDefaultBank to clear the flag on flagged rows before the saved row is written with
' IsDefault 1.
Imports System.Data.SqlClient

Public Class frmBanks
    ''' <summary>
    ''' True when the last clicked row was already the default bank. The insert path uses it to skip
    ''' ChangeDefaultBank, and clear, close, the clear button and delete reset it to False.
    ''' </summary>
    Dim IsDefaultBank As Boolean = False
    Dim bankname As String
    ''' <summary>
    ''' The Branch, BankCode and ShortName of the clicked row, used with bankname to find it.
    ''' </summary>
    Dim origBranch As String
    Dim origBankCode As String
    Dim origShortName As String

    ''' <summary>
    ''' The column order of the SELECT matters. ListView1_Click reads sub-items 0 to 3 as BankName,
    ''' Branch, BankCode and ShortName, and sub-item 4 as the default marker, which the CASE turns
    ''' into "Yes" for IsDefault = 1 and an empty string otherwise. When connected is False nothing
    ''' is read and the list keeps its current items.
    ''' </summary>
    Sub reload()
        Call Conn()

        If connected = True Then

            Dim cmd As New SqlClient.SqlCommand
            Dim rst As SqlClient.SqlDataReader = Nothing

            cmd.CommandText = "SELECT [BankName], [Branch], [BankCode], [ShortName], case when IsDefault= 1 then 'Yes' else '' end FROM [prp_Banks]"
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn()
            rst = cmd.ExecuteReader

            PopulateListView(ListView1, rst)

            Conn.Close()

        End If
    End Sub

    ''' <summary>
    ''' Resets the input boxes and the default flag but leaves btnSave's caption and btnDelete
    ''' alone; callers that leave edit mode set those themselves.
    ''' </summary>
    Sub clear()
        txtBankname.Text = ""
        txtBranch.Text = ""
        txtBankCode.Text = ""
        txtShortName.Text = ""
        chkDefault.Checked = False
        IsDefaultBank = False
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        IsDefaultBank = False
        chkDefault.Enabled = False
        Me.Close()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        IsDefaultBank = False
        chkDefault.Enabled = False
        clear()
        btnDelete.Enabled = False
        btnSave.Text = "Save"
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' Only the short name box is checked here, so an empty bank name, branch or code is still
        ' written as an empty string.
        If txtShortName.Text = "" Then
            MsgBox("Bank name is Required", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If btnSave.Text = "Save" Then

            Call Conn()
            If connected = True Then

                Dim cmd As New SqlCommand
                Dim i As Integer

                ' For a new row, the existing default is cleared only when the box is ticked and
                ' the clicked row was not already the default. ChangeDefaultBank does its own Conn
                ' call and close before this insert runs.
                If IsDefaultBank = False And chkDefault.Checked = True Then ChangeDefaultBank()

                cmd.CommandText = "INSERT INTO [prp_Banks] (BankName, Branch, BankCode, ShortName, IsDefault) VALUES (@BankName, @Branch, @BankCode, @ShortName, @IsDefault)"


                cmd.CommandType = CommandType.Text
                cmd.Connection = Conn

                Dim prmPrm(5) As SqlParameter

                prmPrm(0) = New SqlParameter("@BankName", SqlDbType.Text)
                prmPrm(0).Value = txtBankname.Text

                prmPrm(1) = New SqlParameter("@Branch", SqlDbType.Text)
                prmPrm(1).Value = txtBranch.Text

                prmPrm(2) = New SqlParameter("@BankCode", SqlDbType.Text)
                prmPrm(2).Value = txtBankCode.Text

                prmPrm(3) = New SqlParameter("@ShortName", SqlDbType.Text)
                prmPrm(3).Value = txtShortName.Text

                ' IsDefault is written as 1 or 0, which is the value the CASE in reload tests to
                ' show "Yes".
                prmPrm(4) = New SqlParameter("@IsDefault", SqlDbType.BigInt)
                If chkDefault.Checked = True Then
                    prmPrm(4).Value = 1
                Else
                    prmPrm(4).Value = 0
                End If

                cmd.Parameters.Add(prmPrm(0))
                cmd.Parameters.Add(prmPrm(1))
                cmd.Parameters.Add(prmPrm(2))
                cmd.Parameters.Add(prmPrm(3))
                cmd.Parameters.Add(prmPrm(4))

                i = cmd.ExecuteNonQuery

                Call Conn().Close()
                cmd.Parameters.Clear()

                MsgBox("Record Saved Successfully")
                clear()
                reload()
            Else
                MsgBox("Error occured while saving the record: Please check on database connection")

            End If

        ElseIf btnSave.Text = "Update" Then
            Call Conn()
            If connected = True Then
                Dim cmd As New SqlCommand
                Dim i As Integer

                ' In edit mode the flag is cleared on every flagged row whenever the box is
                ' ticked, including the row being edited; the UPDATE below then sets that row back
                ' to 1. For example, saving the current default with the box still ticked clears
                ' it and restores it in the same click.
                If chkDefault.Checked = True Then ChangeDefaultBank()

                ' Rows are matched on the values captured when the row was clicked, not on the
                ' edited text. This lets a rename reach the old row. Only rows sharing all of
                ' those values are updated.
                cmd.CommandText = "Update [prp_Banks] set BankName = @BankName, Branch = @Branch, BankCode=@BankCode, ShortName=@ShortName, IsDefault=@IsDefault Where BankName =@BankName1 AND ISNULL(Branch,'') = @Branch1 AND BankCode = @BankCode1 AND ISNULL(ShortName,'') = @ShortName1"

                cmd.CommandType = CommandType.Text
                cmd.Connection = Conn

                Dim prmPrm(7) As SqlParameter

                prmPrm(0) = New SqlParameter("@BankName", SqlDbType.Text)
                prmPrm(0).Value = txtBankname.Text

                prmPrm(1) = New SqlParameter("@Branch", SqlDbType.Text)
                prmPrm(1).Value = txtBranch.Text

                prmPrm(2) = New SqlParameter("@BankName1", SqlDbType.VarChar)
                prmPrm(2).Value = bankname

                prmPrm(3) = New SqlParameter("@BankCode", SqlDbType.Text)
                prmPrm(3).Value = txtBankCode.Text

                prmPrm(4) = New SqlParameter("@ShortName", SqlDbType.Text)
                prmPrm(4).Value = txtShortName.Text

                prmPrm(5) = New SqlParameter("@IsDefault", SqlDbType.BigInt)

                If chkDefault.Checked = True Then
                    prmPrm(5).Value = 1
                Else
                    prmPrm(5).Value = 0
                End If


                cmd.Parameters.Add(prmPrm(0))
                cmd.Parameters.Add(prmPrm(1))
                cmd.Parameters.Add(prmPrm(2))
                cmd.Parameters.Add(prmPrm(3))
                cmd.Parameters.Add(prmPrm(4))
                cmd.Parameters.Add(prmPrm(5))
                ' Branch and ShortName pass through ISNULL in the WHERE clause, so a stored NULL
                ' matches an empty captured value. BankName and BankCode are compared directly, so
                ' a row with NULL in either of them is not matched.
                cmd.Parameters.Add("@Branch1", SqlDbType.VarChar).Value = origBranch
                cmd.Parameters.Add("@BankCode1", SqlDbType.VarChar).Value = origBankCode
                cmd.Parameters.Add("@ShortName1", SqlDbType.VarChar).Value = origShortName

                i = cmd.ExecuteNonQuery

                Call Conn().Close()
                cmd.Parameters.Clear()

                MsgBox("Record edited Successfully")
                clear()
                reload()
                ' The caption returns to "Save" only on this success path; after a connection
                ' failure the form stays in Update mode.
                btnSave.Text = "Save"
            Else
                MsgBox("Error occured while editing the record: Please check on database connection")
            End If
        End If

        ' Runs on every path that passes the short-name check, so the list is read again even
        ' after a connection error message. The checkbox then stays disabled until another row is
        ' clicked.
        reload()
        chkDefault.Enabled = False
    End Sub

    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click
        If (ListView1.SelectedItems.Count > 0) Then
            btnSave.Text = "Update"
            btnDelete.Enabled = True

            bankname = ListView1.SelectedItems(0).SubItems(0).Text
            origBranch = ListView1.SelectedItems(0).SubItems(1).Text
            origBankCode = ListView1.SelectedItems(0).SubItems(2).Text
            origShortName = ListView1.SelectedItems(0).SubItems(3).Text

            txtBankname.Text = ListView1.SelectedItems(0).SubItems(0).Text
            txtBranch.Text = ListView1.SelectedItems(0).SubItems(1).Text
            txtBankCode.Text = ListView1.SelectedItems(0).SubItems(2).Text
            txtShortName.Text = ListView1.SelectedItems(0).SubItems(3).Text

            ' Sub-item 4 holds the "Yes" or empty string produced by reload's CASE, and this test
            ' is the only place the form learns the row's default state.
            If ListView1.SelectedItems(0).SubItems(4).Text = "Yes" Then
                chkDefault.Checked = True
                IsDefaultBank = True
            Else
                chkDefault.Checked = False
                IsDefaultBank = False
            End If

            ' The default checkbox becomes editable only here; close, the clear button, save and
            ' delete disable it again.
            chkDefault.Enabled = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        IsDefaultBank = False
        chkDefault.Enabled = False

        If (ListView1.SelectedItems.Count > 0) Then
            Call Conn()

            ' Conn is called before the confirmation, but connected is tested only after the user
            ' answers Yes.
            If MsgBox("Are you sure you want to delete: " & vbCrLf & ListView1.SelectedItems(0).SubItems(0).Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If connected = True Then
                    Dim cmd As New SqlCommand
                    Dim i As Integer

                    ' Rows are matched on BankName alone, so every row sharing the selected name
                    ' is removed, whatever its branch, code or short name.
                    cmd.CommandText = "DELETE FROM [dbo].[prp_Banks] WHERE  BankName = @BankName"
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = Conn

                    Dim prmPrm(0) As SqlParameter

                    prmPrm(0) = New SqlParameter("@BankName", SqlDbType.VarChar)
                    prmPrm(0).Value = Me.ListView1.SelectedItems(0).SubItems(0).Text

                    cmd.Parameters.Add(prmPrm(0))
                    i = cmd.ExecuteNonQuery

                    Call Conn().Close()
                    cmd.Parameters.Clear()

                    MsgBox("Record deleted")
                    clear()
                    reload()
                    btnSave.Text = "Save"
                Else
                    MsgBox("Error occured while deleting the record: Please check on database connection")

                End If
            End If
        End If
    End Sub

    Private Sub frmBanks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clear()
        reload()
    End Sub

    Private Sub txtBranch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBranch.TextChanged
        ToTitleCase(txtBranch)
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to txtShortName, not txtBankname.
    ''' </summary>
    Private Sub txtBankname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShortName.TextChanged
        ToUpperCase(txtShortName)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub txtBankname_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBankname.TextChanged
        ToTitleCase(txtBankname)
    End Sub

    ''' <summary>
    ''' Sets IsDefault to 0 on every row where it is currently 1, leaving no default until the
    ''' caller's insert or update writes one. Without a connection it does nothing, and the calling
    ''' save still goes ahead.
    ''' </summary>
    Public Sub ChangeDefaultBank()
        Call Conn()
        If connected = True Then
            Dim cmd As New SqlCommand
            Dim i As Integer

            cmd.CommandText = "Update [prp_Banks] set IsDefault=@IsDefault Where IsDefault ='1'"

            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn

            Dim prmPrm(7) As SqlParameter

            prmPrm(0) = New SqlParameter("@IsDefault", SqlDbType.BigInt)
            prmPrm(0).Value = 0

            cmd.Parameters.Add(prmPrm(0))


            i = cmd.ExecuteNonQuery

            Call Conn().Close()
            cmd.Parameters.Clear()

        End If
    End Sub


    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class
