' A Windows form for editing a user group's per-module permissions: view, read, write, edit and
' delete, shown as checkbox columns in dgvAccessLevels. After the two combos are filled,
' CheckAllModules lists every active module for the chosen group. Modules that CheckModule reports
' are filled from LoadExistingModule, and the rest appear in red with every flag cleared. Picking
' a module narrows the grid through AccessRightsByModule. OK sends each grid row to the
' SetAccessLevels procedure, and the SaveFailed field gathers failures across rows. Every command
' uses the shared Conn and closes it afterwards, and each loader does nothing while IsLoading is
' True.
Imports System.Data.SqlClient
Public Class frmSetAccessLevel
    ''' <summary>
    ''' Reset to False before the save loop and set to True by SaveAccessLevels on any exception, so
    ''' one failed row suppresses the success message and the reload.
    ''' </summary>
    Private SaveFailed As Boolean

    Private Sub frmSetAccessLevel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The combos must be filled first because the grid loaders read their SelectedValue; when
        ' a group is selected, CheckAllModules then replaces whatever AccessRightsByGroup put in
        ' the grid.
        PopulateUserGroups(cboUserGroup)
        PopulateModules(cboModules)
        AccessRightsByGroup(CType(cboUserGroup.SelectedValue, Integer))

        CheckAllModules(CType(cboUserGroup.SelectedValue, Integer), CType(cboModules.SelectedValue, Integer))

    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' CType turns a SelectedValue of Nothing into 0, so with no module chosen UserModule is 0
        ' and the reload below takes the by-group branch.
        Dim UserGrp As Integer = CType(cboUserGroup.SelectedValue, Integer)
        Dim UserModule As Integer = CType(cboModules.SelectedValue, Integer)
        If dgvAccessLevels.RowCount > 0 Then
            If UserGrp < 1 Then
                ErrorProvider1.SetError(cboUserGroup, "Select UserGroup")
                MsgBox("Select UserGroup", MsgBoxStyle.Exclamation, "User Group")
                Return
            Else
                ErrorProvider1.Clear()
            End If
            ' r starts at the current row's index and rises by one before each save, so with the
            ' cursor on row 2 and three rows the calls receive 3, 4 and 5.
            Dim r As Integer = dgvAccessLevels.CurrentRow.Index
            Dim row As DataGridViewRow
            SaveFailed = False
            ' Every row is sent, including the red rows that CheckAllModules adds for modules with
            ' no stored rights; those rows have an empty AccessID cell.
            For Each row In dgvAccessLevels.Rows
                If UserGrp > 0 Then
                    r = r + 1
                    SaveAccessLevels(row, r)
                End If
            Next

            ' SaveAccessLevels displays each error and returns. If any row failed, the success
            ' message and the reload are skipped.
            If SaveFailed Then
                MsgBox("Some settings could not be saved", MsgBoxStyle.Exclamation, "Set Access Levels")
                Return
            End If
            ' After a successful save the grid is reloaded to match the current filter: a single
            ' module's rights when one is selected, otherwise the group's.
            If UserGrp > 0 Then
                MsgBox("Settings Saved Successfully", MsgBoxStyle.Information, "Set Access Levels")
                If UserModule > 0 Then
                    AccessRightsByModule(CType(cboUserGroup.SelectedValue, Integer), CType(cboModules.SelectedValue, Integer))
                Else
                    AccessRightsByGroup(CType(cboUserGroup.SelectedValue, Integer))
                End If

            Else
                AccessRightsByGroup(CType(cboUserGroup.SelectedValue, Integer))
            End If
        Else
            MsgBox("No Record to Update")
        End If
    End Sub

    ''' <summary>
    ''' Builds one SetAccessLevels call from a grid row: the group comes from cboUserGroup rather
    ''' than the row's UserGroup cell, and each checkbox becomes 1 or 0. Only the execute step is
    ''' caught, and the connection is closed whether it succeeds or fails.
    ''' </summary>
    Public Sub SaveAccessLevels(ByVal currentRow As DataGridViewRow, ByVal i As Integer)
        Dim strsql As String = "SetAccessLevels"
        Dim dataread As SqlDataReader = Nothing
        Dim selcmd As New SqlCommand(strsql, Conn)

        selcmd.CommandType = CommandType.StoredProcedure


        ' CInt of an empty cell (Nothing) gives 0, so rows for modules without a stored record
        ' send AccessID 0; a non-numeric cell value throws here, outside the Try.
        Dim AccessID As Integer = CInt(currentRow.Cells("AccessID").Value)
        If String.IsNullOrEmpty(AccessID) Then
            AccessID = 0
        End If
        selcmd.Parameters.AddWithValue("@AccessID", AccessID)

        selcmd.Parameters.AddWithValue("@GroupID", cboUserGroup.SelectedValue)
        selcmd.Parameters.AddWithValue("@ModuleID", currentRow.Cells("ModuleID").Value)

        ' Loose comparison: a checked cell sends 1, while an unchecked or empty cell sends 0.
        If currentRow.Cells("cView").Value = True Then
            selcmd.Parameters.AddWithValue("@cView", 1)
        Else
            selcmd.Parameters.AddWithValue("@cView", 0)
        End If

        If currentRow.Cells("cRead").Value = True Then
            selcmd.Parameters.AddWithValue("@cRead", 1)
        Else
            selcmd.Parameters.AddWithValue("@cRead", 0)
        End If

        If currentRow.Cells("cWrite").Value = True Then
            selcmd.Parameters.AddWithValue("@cWrite", 1)
        Else
            selcmd.Parameters.AddWithValue("@cWrite", 0)
        End If

        If currentRow.Cells("cEdit").Value = True Then
            selcmd.Parameters.AddWithValue("@cEdit", 1)
        Else
            selcmd.Parameters.AddWithValue("@cEdit", 0)
        End If

        If currentRow.Cells("cDelete").Value = True Then
            selcmd.Parameters.AddWithValue("@cDelete", 1)
        Else
            selcmd.Parameters.AddWithValue("@cDelete", 0)
        End If

        ' An exception here is reported and flagged, and btnok_Click carries on with the next row
        ' instead of stopping.
        Try
            selcmd.ExecuteNonQuery()
        Catch ex As Exception
            SaveFailed = True
            MsgBox(ex.Message)
        End Try
        selcmd.Connection.Close()

    End Sub


    ''' <summary>
    ''' Clears the grid first, so a group or module value of 0, or IsLoading being True, leaves it
    ''' empty. Columns from AccessRights are read by position: 0 AccessID, 1 group, 2 module name,
    ''' 3–7 the five flags, 8 ModuleID.
    ''' </summary>
    Public Sub AccessRightsByModule(ByVal UserGroup As Integer, ByVal UserModule As Integer)
        dgvAccessLevels.Rows.Clear()
        If UserGroup > 0 And UserModule > 0 And IsLoading = False Then
            Dim strsql As String = "AccessRights"

            Dim dataread As SqlDataReader = Nothing
            Dim selcmd As New SqlCommand(strsql, Conn)
            selcmd.CommandType = CommandType.StoredProcedure
            selcmd.Parameters.AddWithValue("@UserGroup", UserGroup)
            selcmd.Parameters.AddWithValue("@UserModule", UserModule)
            dataread = selcmd.ExecuteReader

            Do While dataread.Read
                Dim n As Integer = dgvAccessLevels.Rows.Add()

                dgvAccessLevels.Rows(n).Cells("AccessID").Value = CType(dataread(0).ToString(), String)
                dgvAccessLevels.Rows(n).Cells("UserGroup").Value = CType(dataread(1).ToString(), String)
                dgvAccessLevels.Rows(n).Cells("ModuleName").Value = CType(dataread(2).ToString(), String)

                ' Each flag's text is parsed as a Double, and only exactly 1 means checked: "1"
                ' gives True, while "0" or "2" give False. A NULL column becomes "" and makes CDbl
                ' throw.
                If CDbl(dataread(3).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cView").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cView").Value = False
                End If
                If CDbl(dataread(4).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cRead").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cRead").Value = False
                End If
                If CDbl(dataread(5).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cWrite").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cWrite").Value = False
                End If
                If CDbl(dataread(6).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cEdit").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cEdit").Value = False
                End If
                If CDbl(dataread(7).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cDelete").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cDelete").Value = False
                End If
                dgvAccessLevels.Rows(n).Cells("ModuleID").Value = dataread(8).ToString()

            Loop
            ' Closes the shared connection once the reader is exhausted, so the next command works
            ' with it closed.
            selcmd.Connection.Close()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same row mapping as AccessRightsByModule, but it uses AccessRightsByGrp with only the group,
    ''' returning the group's rows across all modules.
    ''' </summary>
    Public Sub AccessRightsByGroup(ByVal UserGroup As Integer)
        dgvAccessLevels.Rows.Clear()
        If UserGroup > 0 And IsLoading = False Then
            Dim strsql As String = "AccessRightsByGrp"

            Dim dataread As SqlDataReader = Nothing
            Dim selcmd As New SqlCommand(strsql, Conn)
            selcmd.CommandType = CommandType.StoredProcedure
            selcmd.Parameters.AddWithValue("@UserGroup", UserGroup)
            dataread = selcmd.ExecuteReader

            Do While dataread.Read
                Dim n As Integer = dgvAccessLevels.Rows.Add()

                dgvAccessLevels.Rows(n).Cells("AccessID").Value = CType(dataread(0).ToString(), String)
                dgvAccessLevels.Rows(n).Cells("UserGroup").Value = CType(dataread(1).ToString(), String)
                dgvAccessLevels.Rows(n).Cells("ModuleName").Value = CType(dataread(2).ToString(), String)

                If CDbl(dataread(3).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cView").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cView").Value = False
                End If
                If CDbl(dataread(4).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cRead").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cRead").Value = False
                End If
                If CDbl(dataread(5).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cWrite").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cWrite").Value = False
                End If
                If CDbl(dataread(6).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cEdit").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cEdit").Value = False
                End If
                If CDbl(dataread(7).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cDelete").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cDelete").Value = False
                End If
                dgvAccessLevels.Rows(n).Cells("ModuleID").Value = dataread(8).ToString()

            Loop
            selcmd.Connection.Close()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Clearing the module selection first makes the grid show the whole group; CheckAllModules
    ''' then replaces what AccessRightsByGroup loaded.
    ''' </summary>
    Private Sub cboUserGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUserGroup.SelectedIndexChanged
        If IsLoading = False Then
            ErrorProvider1.Clear()
            cboModules.SelectedValue = -1
            AccessRightsByGroup(CType(cboUserGroup.SelectedValue, Integer))
            CheckAllModules(CType(cboUserGroup.SelectedValue, Integer), CType(cboModules.SelectedValue, Integer))
        End If


    End Sub

    ''' <summary>
    ''' With no module selected the value is 0, and AccessRightsByModule leaves the grid empty.
    ''' </summary>
    Private Sub cboModules_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboModules.SelectedIndexChanged
        If IsLoading = False Then
            ErrorProvider1.Clear()
            AccessRightsByModule(CType(cboUserGroup.SelectedValue, Integer), CType(cboModules.SelectedValue, Integer))
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the full module list, which also picks up modules added through btnNewModule.
    ''' </summary>
    Private Sub btnUpdateModules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateModules.Click
        CheckAllModules(CType(cboUserGroup.SelectedValue, Integer), CType(cboModules.SelectedValue, Integer))
    End Sub
    ''' <summary>
    ''' Adds one grid row per module in prp_Modules with IsActive = 1. When CheckModule returns more
    ''' than 0, the row is filled from stored rights and shown in black; otherwise it shows defaults
    ''' in red. Does nothing without a group or while IsLoading is True.
    ''' </summary>
    Public Sub CheckAllModules(ByVal UserGroup As Integer, ByVal UserModule As Integer)

        If UserGroup > 0 And IsLoading = False Then
            dgvAccessLevels.Rows.Clear()
            ' Resetting the module combo happens after the clear and before the fill, so if it
            ' fires cboModules_SelectedIndexChanged, that handler's clearing of the grid cannot
            ' wipe the rows added below.
            cboModules.SelectedValue = -1

            Dim strsql As String = "SELECT ModuleID,ModuleName FROM dbo.prp_Modules WHERE IsActive=@IsActive"
            Dim dataread As SqlDataReader = Nothing
            Dim selcmd As New SqlCommand(strsql, Conn)
            selcmd.CommandType = CommandType.Text
            selcmd.Parameters.AddWithValue("@IsActive", 1)
            dataread = selcmd.ExecuteReader

            Do While dataread.Read
                Dim n As Integer = dgvAccessLevels.Rows.Add()
                ' ModuleID is needed both for the CheckModule test and for LoadExistingModule;
                ' non-numeric text would throw here.
                Dim ModuleID As Integer = CInt(dataread(0).ToString())

                If CheckModule(UserGroup, ModuleID) > 0 Then
                    LoadExistingModule(UserGroup, ModuleID, n)
                    dgvAccessLevels.Rows(n).Cells("ModuleName").Style.ForeColor = Color.Black
                Else
                    ' Modules without stored rights still get a row, with all flags False and no
                    ' AccessID, so saving sends AccessID 0 for them.
                    dgvAccessLevels.Rows(n).Cells("ModuleName").Style.ForeColor = Color.Red
                    dgvAccessLevels.Rows(n).Cells("ModuleName").ToolTipText = CType(dataread(1).ToString(), String) + " Module is not Activated"
                    dgvAccessLevels.Rows(n).Cells("UserGroup").Value = cboUserGroup.SelectedValue
                    dgvAccessLevels.Rows(n).Cells("ModuleID").Value = CType(dataread(0).ToString(), String)
                    dgvAccessLevels.Rows(n).Cells("ModuleName").Value = CType(dataread(1).ToString(), String)
                    dgvAccessLevels.Rows(n).Cells("cView").Value = False
                    dgvAccessLevels.Rows(n).Cells("cRead").Value = False
                    dgvAccessLevels.Rows(n).Cells("cWrite").Value = False
                    dgvAccessLevels.Rows(n).Cells("cEdit").Value = False
                    dgvAccessLevels.Rows(n).Cells("cDelete").Value = False
                End If
            Loop
            selcmd.Connection.Close()
        Else
        End If
    End Sub


    ''' <summary>
    ''' Fills the existing row at cRowIndex instead of adding one, using the same column order as
    ''' the other loaders. If the procedure returns several rows, the last one's values stay; if it
    ''' returns none, the row is left blank.
    ''' </summary>
    Public Sub LoadExistingModule(ByVal UserGroup As Integer, ByVal ModuleID As Integer, ByVal cRowIndex As Integer)
        If UserGroup > 0 And IsLoading = False Then
            Dim strsql As String = "LoadExistingModule"

            Dim dataread As SqlDataReader = Nothing
            Dim selcmd As New SqlCommand(strsql, Conn)
            selcmd.CommandType = CommandType.StoredProcedure
            selcmd.Parameters.AddWithValue("@UserGroup", UserGroup)
            selcmd.Parameters.AddWithValue("@ModuleID", ModuleID)
            dataread = selcmd.ExecuteReader

            Do While dataread.Read
                Dim n As Integer = cRowIndex

                dgvAccessLevels.Rows(n).Cells("AccessID").Value = CType(dataread(0).ToString(), String)
                dgvAccessLevels.Rows(n).Cells("UserGroup").Value = CType(dataread(1).ToString(), String)
                dgvAccessLevels.Rows(n).Cells("ModuleName").Value = CType(dataread(2).ToString(), String)

                If CDbl(dataread(3).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cView").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cView").Value = False
                End If
                If CDbl(dataread(4).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cRead").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cRead").Value = False
                End If
                If CDbl(dataread(5).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cWrite").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cWrite").Value = False
                End If
                If CDbl(dataread(6).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cEdit").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cEdit").Value = False
                End If
                If CDbl(dataread(7).ToString()) = 1 Then
                    dgvAccessLevels.Rows(n).Cells("cDelete").Value = True
                Else
                    dgvAccessLevels.Rows(n).Cells("cDelete").Value = False
                End If
                dgvAccessLevels.Rows(n).Cells("ModuleID").Value = dataread(8).ToString()

            Loop
            selcmd.Connection.Close()
        Else
        End If
    End Sub

    Private Sub btnNewModule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewModule.Click
        ' ShowDialog blocks until the add form closes, and the grid is not refreshed afterwards; a
        ' new module appears only once CheckAllModules runs again.
        frmAddModules.ShowDialog()
    End Sub
End Class
