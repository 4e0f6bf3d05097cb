''' <summary>
''' Data source pane, docked right in frmMain: None, the layout's Custom database or an ODBC
''' source. The choice is kept in frmMain.lProperties.DBMode and, for ODBC, in DSNConfiguration;
''' both are saved with the layout and brought back by loadDBInfo.
''' </summary>
Public Class frmDB
    ' Set while the ODBC lists are refilled, so their change events leave DSNConfiguration alone.
    Private bLoading As Boolean = False

    ''' <summary>
    ''' Searches nested controls for the named radio button and runs its handler. It throws if no
    ''' control has that name, and does nothing unless that button is already checked.
    ''' </summary>
    Public Sub InvokeCheckChanged(ByVal sName As String)
        rbtn_CheckedChanged(pnlDBConfig.Controls.Find(sName, True)(0), EventArgs.Empty)
    End Sub

    Private Sub rbtn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnNone.CheckedChanged, rbtnCustom.CheckedChanged, rbtnExternal.CheckedChanged
        ' Changing the checked radio button raises this once for the button being cleared and once
        ' for the one being set; only the checked one does the work.
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        pnlCustom.Visible = rbtnCustom.Checked
        pnlODBC.Visible = rbtnExternal.Checked
        tvData.Nodes.Clear()
        lvFields.Clear()
        If rbtnCustom.Checked Then
            frmMain.lProperties.DBMode = "Custom"
            loadCustomFields()
        ElseIf rbtnExternal.Checked Then
            frmMain.lProperties.DBMode = "ODBC"
            LoadDSNList()
        Else
            frmMain.lProperties.DBMode = "None"
        End If
    End Sub

#Region "Custom"
    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        ' The field goes to createNewField as "name|length", e.g. "Dept|20"; the length may be
        ' empty.
        If txtFieldName.Text = "" Then Exit Sub
        If createNewField(txtFieldName.Text & "|" & txtFieldLength.Text) Then
            txtFieldName.Text = ""
            CustomFieldsChanged()
        Else
            MsgBox("Add field failed!", MsgBoxStyle.Exclamation, "Custom")
        End If
    End Sub

    Private Sub btnDeleteField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteField.Click
        If lvFields.SelectedItems.Count = 0 Then Exit Sub
        Dim sField As String = lvFields.SelectedItems(0).Text
        ' CustomID keys the records.
        If gReservedFields.Contains("[Custom." & sField & "]") Then Exit Sub
        If DeleteCustomField(sField) Then CustomFieldsChanged()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The file is imported into tblESSI; the pane and cached records are then refreshed as
        ' after any field change.
        ImportTextFileEX(OpenFileDialog1.FileName, "tblESSI")
        CustomFieldsChanged()
    End Sub

    Private Sub CustomFieldsChanged()
        loadCustomFields()
        ' The grid loads the custom records once; the next issue mode reads the new columns.
        frmMain.daDBCustom = Nothing
    End Sub
#End Region

#Region "ODBC"
    ''' <summary>
    ''' Fills the DSN list and selects the configured DSN, table and link fields.
    ''' </summary>
    Private Sub LoadDSNList()
        ' Selecting items below raises the combo boxes' change events, which would otherwise reset
        ' DSNConfiguration while it is being shown.
        bLoading = True
        GetUserDataSources()
        cboDSN.Items.Clear()
        cboDSN.DisplayMember = "DisplayName"
        For Each item As DSNItem In DSNItems
            cboDSN.Items.Add(item)
            If item.DisplayName = DSNConfiguration.DSNName Then cboDSN.SelectedItem = item
        Next
        ' When the saved DSN is not listed, "None" is selected.
        If cboDSN.SelectedIndex < 0 Then cboDSN.SelectedIndex = 0
        LoadTables()
        bLoading = False
    End Sub

    Private Sub LoadTables()
        cboTable.Items.Clear()
        cboPhotoLink.Items.Clear()
        cboSigLink.Items.Clear()
        tvData.Nodes.Clear()
        ' With no DSN, the table and link lists stay empty.
        If DSNConfiguration.DSNName = "" Then Exit Sub
        cboTable.Items.AddRange(GetTableList(DSNConfiguration.DSNName).ToArray)
        ' A saved table name missing from the list leaves cboTable without a selection.
        cboTable.SelectedItem = DSNConfiguration.TableName
        LoadFields()
    End Sub

    Private Sub LoadFields()
        cboPhotoLink.Items.Clear()
        cboSigLink.Items.Clear()
        If DSNConfiguration.TableName = "" Then Exit Sub
        For Each sField As String In GetFieldList(DSNConfiguration.DSNName, DSNConfiguration.TableName)
            cboPhotoLink.Items.Add(sField)
            cboSigLink.Items.Add(sField)
        Next
        cboPhotoLink.SelectedItem = DSNConfiguration.PhotoLink
        cboSigLink.SelectedItem = DSNConfiguration.SignatureLink
        loadDSNFields()
    End Sub

    Private Sub cboDSN_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDSN.SelectedIndexChanged
        If bLoading Then Exit Sub
        ' The first item is "None".
        DSNConfiguration = New DSNConfig("")
        ' Index 0 leaves DSNName empty, so LoadTables clears everything below it.
        If cboDSN.SelectedIndex > 0 Then DSNConfiguration.DSNName = CType(cboDSN.SelectedItem, DSNItem).DisplayName
        bLoading = True
        LoadTables()
        bLoading = False
    End Sub

    Private Sub cboTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTable.SelectedIndexChanged
        If bLoading Then Exit Sub
        DSNConfiguration.TableName = cboTable.Text
        ' The links named fields of the old table, so they are cleared rather than carried over.
        DSNConfiguration.PhotoLink = ""
        DSNConfiguration.SignatureLink = ""
        bLoading = True
        ' Refilling with bLoading set keeps the link combo boxes from writing back the links just
        ' cleared.
        LoadFields()
        bLoading = False
    End Sub

    Private Sub cboPhotoLink_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPhotoLink.SelectedIndexChanged
        If bLoading Then Exit Sub
        DSNConfiguration.PhotoLink = cboPhotoLink.Text
    End Sub

    Private Sub cboSigLink_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSigLink.SelectedIndexChanged
        If bLoading Then Exit Sub
        DSNConfiguration.SignatureLink = cboSigLink.Text
    End Sub
#End Region

End Class
