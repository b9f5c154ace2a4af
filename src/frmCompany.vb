' Edits one company record against SQL Server. On load it fills the currency list, reads the
' company's row through a stored procedure into the text boxes, and loads any stored logo into the
' picture box. Saving sends every field to an insert or an update procedure, chosen by the shared
' AddCompany flag. For a new company it takes the returned CompanyID into CurrentCompanyID. The
' logo button writes the picture box image as bytes to the row for CurrentCompanyID, so when
' adding, a save must come before the logo can reach the new row.
Imports System.Data.SqlClient
Imports System.IO
Public Class frmCompany
    ''' <summary>
    ''' Set by GetLogo on each load: the adapter fills dsPictures from the logo query, and the
    ''' command builder is tied to that adapter.
    ''' </summary>
    Protected dsPictures As DataSet
    Protected da As SqlDataAdapter
    Protected cbd As SqlCommandBuilder
    Dim imgName As String
    Dim daImage As OleDb.OleDbDataAdapter
    Dim dsImage As DataSet
    ''' <summary>
    ''' Once a named company is saved, the form switches to update mode, so a second click updates
    ''' the same row instead of inserting a duplicate. With an empty name nothing is saved and the
    ''' flag keeps its value.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveCompanyDetails()
        If txtCompanyName.Text <> "" Then
            AddCompany = False
        End If
    End Sub
    ''' <summary>
    ''' Returns without a message when the company name is empty, so nothing reaches the database.
    ''' </summary>
    Sub SaveCompanyDetails()
        If txtCompanyName.Text = "" Then
            Exit Sub
        End If
        Dim cmd As New SqlCommand
        If connected Then
            Dim cmd1 As New SqlCommand
            Dim dr As SqlDataReader = Nothing

            If AddCompany = True Then
                cmd.CommandText = "SaveCompanyDetails"
            Else
                cmd.CommandText = "UpdateCompanyDetails"
            End If


            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()
            ' Slots 0 to 14 are used. Slot 5 is filled and added only when updating, so the insert
            ' procedure gets 14 parameters and the update procedure gets 15.
            Dim arParams(15) As SqlParameter

            arParams(0) = New SqlParameter("@CompanyName", SqlDbType.Text)
            arParams(0).Value = txtCompanyName.Text

            arParams(1) = New SqlParameter("@Mobile", SqlDbType.Text)
            arParams(1).Value = txtMobile.Text

            arParams(2) = New SqlParameter("@Email", SqlDbType.Text)
            arParams(2).Value = txtEmail.Text

            arParams(3) = New SqlParameter("@Description", SqlDbType.Text)
            arParams(3).Value = txtDescription.Text

            ' Today's date is sent on both insert and update, so an update also rewrites
            ' DateAdded.
            arParams(4) = New SqlParameter("@DateAdded", SqlDbType.Date)
            arParams(4).Value = Today

            If AddCompany = False Then
                arParams(5) = New SqlParameter("@CompanyID", SqlDbType.BigInt)
                arParams(5).Value = CurrentCompanyID
            End If

            arParams(6) = New SqlParameter("@Address", SqlDbType.Text)
            arParams(6).Value = txtAddress.Text

            arParams(7) = New SqlParameter("@Tel", SqlDbType.Text)
            arParams(7).Value = txtPhone.Text

            arParams(8) = New SqlParameter("@Box", SqlDbType.Text)
            arParams(8).Value = txtBoxNo.Text

            arParams(9) = New SqlParameter("@Code", SqlDbType.Text)
            arParams(9).Value = txtCode.Text

            arParams(10) = New SqlParameter("@County", SqlDbType.Text)
            arParams(10).Value = txtCounty.Text

            arParams(11) = New SqlParameter("@PINNO", SqlDbType.Text)
            arParams(11).Value = txtPinNo.Text

            arParams(12) = New SqlParameter("@VATNO", SqlDbType.Text)
            arParams(12).Value = txtVATNO.Text

            arParams(13) = New SqlParameter("@Website", SqlDbType.Text)
            arParams(13).Value = txtWebsite.Text

            arParams(14) = New SqlParameter("@Country", SqlDbType.Text)
            arParams(14).Value = txtCountry.Text

            cmd.Parameters.Add(arParams(0))
            cmd.Parameters.Add(arParams(1))
            cmd.Parameters.Add(arParams(2))
            cmd.Parameters.Add(arParams(3))
            cmd.Parameters.Add(arParams(4))
            If AddCompany = False Then
                cmd.Parameters.Add(arParams(5))
            End If
            cmd.Parameters.Add(arParams(6))
            cmd.Parameters.Add(arParams(7))
            cmd.Parameters.Add(arParams(8))
            cmd.Parameters.Add(arParams(9))
            cmd.Parameters.Add(arParams(10))
            cmd.Parameters.Add(arParams(11))
            cmd.Parameters.Add(arParams(12))
            cmd.Parameters.Add(arParams(13))
            cmd.Parameters.Add(arParams(14))

            ' The rows this returns are read only for their first column and, when adding, for the
            ' new company's CompanyID.
            dr = cmd.ExecuteReader
            Conn.Close()
            Dim sqa As String = ""
            Dim sq As String = ""
            ' Every returned row is read, so if several come back, the last row's values are the
            ' ones kept.
            While dr.Read
                sqa = dr(0).ToString
                ' A new company is the one later saves and the logo go to.
                If AddCompany Then CurrentCompanyID = dr("CompanyID")
            End While

            MsgBox("Details Saved Successfully", MsgBoxStyle.Information)

        Else
            MsgBox("Error occured while saving the record." & vbNewLine & _
               "Database connection Could not be found", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Empties the boxes first. In add mode it stops there, leaving a blank form for a new company.
    ''' </summary>
    Sub GetCompanyDetails()
        Clear()
        If AddCompany Then
            Exit Sub
        End If
        Conn()
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "GetCompanyDetails"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        Dim arParams(1) As SqlParameter

        arParams(0) = New SqlParameter("@CompanyID", SqlDbType.BigInt)
        arParams(0).Value = CurrentCompanyID


        cmd.Parameters.Add(arParams(0))
        dr = cmd.ExecuteReader

        ' Columns are taken by position, 0 to 13, so the procedure must return them in exactly
        ' this order.
        If dr.HasRows Then

            While dr.Read
                txtCompanyName.Text = dr(0).ToString
                txtDescription.Text = dr(1).ToString
                txtAddress.Text = dr(2).ToString
                txtPhone.Text = dr(3).ToString
                txtMobile.Text = dr(4).ToString
                txtEmail.Text = dr(5).ToString
                txtBoxNo.Text = dr(6).ToString
                txtCode.Text = dr(7).ToString
                txtCounty.Text = dr(8).ToString
                txtPinNo.Text = dr(9).ToString
                txtVATNO.Text = dr(10).ToString
                txtWebsite.Text = dr(11).ToString
                txtCountry.Text = dr(12).ToString
                ' Kept as the column's type: Mono selects the item by Equals, not by converting.
                cboCurrency.SelectedValue = dr(13)
            End While
            Conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Currencies are loaded before the details, so the stored currency value has an item to match
    ''' when cboCurrency.SelectedValue is set.
    ''' </summary>
    Private Sub frmCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        populateCurrencies(cboCurrency)
        GetCompanyDetails()
        GetLogo()
    End Sub
    Sub Clear()
        txtCompanyName.Text = ""
        txtDescription.Text = ""
        txtAddress.Text = ""
        txtPhone.Text = ""
        txtMobile.Text = ""
        txtEmail.Text = ""
        txtBoxNo.Text = ""
        txtCode.Text = ""
        txtCounty.Text = ""
        txtPinNo.Text = ""
        txtVATNO.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the flag so the next time the form opens it loads an existing company instead of
    ''' starting blank.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        AddCompany = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' If the dialog is cancelled, whatever image is already shown (for example one loaded by
    ''' GetLogo) is written again. With no image at all it returns without touching the database.
    ''' </summary>
    Private Sub btnLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogo.Click
        Dim dlg As OpenFileDialog = New OpenFileDialog()
        dlg.Filter = "All Picture Files|*.png;*.gif;*.jpeg;*.jpg"
        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Me.PictureBox1.Image = Image.FromFile(dlg.FileName)
            Me.PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        End If
        If Me.PictureBox1.Image Is Nothing Then
            Exit Sub
        End If
        Dim sql As String = "update [prp_Companies] set Logo=@photo where Company_Id=@CompanyID"
        Dim cmd As SqlCommand = New SqlCommand(sql, Conn())
        Dim ms As New MemoryStream()
        ' Saving in the image's own RawFormat keeps the bytes in their file format, for example a
        ' PNG stays PNG. GetLogo later decodes them with Image.FromStream.
        Me.PictureBox1.Image.Save(ms, PictureBox1.Image.RawFormat)
        Dim data As Byte() = ms.ToArray()
        Dim p As New SqlParameter("@photo", SqlDbType.Image)
        p.Value = data
        cmd.Parameters.Add(p)
        ' The ID is passed as a string, so AddWithValue sends a text parameter that SQL Server
        ' converts when comparing it with Company_Id.
        cmd.Parameters.AddWithValue("@CompanyID", CStr(CurrentCompanyID))
        cmd.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Only previews the chosen picture. Nothing is stored until the logo button is clicked.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlg As OpenFileDialog = New OpenFileDialog()
        dlg.Filter = "All Picture Files|*.png;*.gif;*.jpeg;*.jpg"
        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Me.PictureBox1.Image = Image.FromFile(dlg.FileName)
            Me.PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        End If
    End Sub
    ''' <summary>
    ''' The picture box is cleared first, so a company with a null or missing logo shows no image.
    ''' Only rows with a logo match the query, and only the first row is used.
    ''' </summary>
    Sub GetLogo()
        Me.PictureBox1.Image = Nothing
        Conn()
        Dim cmd As SqlCommand = New SqlCommand("select * from prp_Companies where not Logo is null and Company_Id=@CompanyID", Conn())
        cmd.Parameters.AddWithValue("@CompanyID", CStr(CurrentCompanyID))

        da = New SqlDataAdapter(cmd)
        cbd = New SqlCommandBuilder(da)

        dsPictures = New DataSet()
        da.Fill(dsPictures)

        If dsPictures.Tables(0).Rows.Count > 0 Then

            Dim data As Byte() = CType(dsPictures.Tables(0).Rows(0)("Logo"), Byte() _
                                                )

            Dim stream As New MemoryStream(data)
            ' The image is decoded from a new stream over the same bytes, separate from the stream
            ' variable closed below.
            PictureBox1.Image = System.Drawing.Image.FromStream(New MemoryStream(data))
            PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
            stream.Close()
        End If
    End Sub

    ''' <summary>
    ''' Declared without a Handles clause, so it runs only if attached with AddHandler.
    ''' </summary>
    Private Sub txtCountry_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ToTitleCase(txtCountry)
    End Sub
End Class
