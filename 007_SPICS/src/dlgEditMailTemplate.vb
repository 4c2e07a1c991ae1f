''' <summary>
''' A dialog for editing a company's order mail templates: each has a name, one To address, up to
''' three CC addresses and a body. Load reads the templates through mAccessor into cmbTemplateList,
''' and selecting an item copies that template into the text boxes and into mSelectedData. btnSave
''' validates the boxes, writes them back onto mSelectedData and sends it to
''' UpdateOrderMailTemplate. Unsaved templates carry ID 0 and exist only as combo items. Save and
''' Delete both re-run the Load handler to rebuild the list from the store.
''' </summary>
Public Class dlgEditMailTemplate
    ''' <summary>
    ''' A single logger shared by every instance and named after the declaring class; the trace
    ''' lines in each handler use it.
    ''' </summary>
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' Read by Load to query templates and stamped onto new templates, so it must be set before the
    ''' dialog is shown.
    ''' </summary>
    Public Property CompanyCode As String = ""
    ''' <summary>
    ''' -1 means no preselection, and Load then falls back to the first template; any other value
    ''' selects the template whose ID matches.
    ''' </summary>
    Public Property SelectedTemplateID As Integer = -1
    '----- Add START 2022/04/14
    Private mAccessor As New ExchangeDataAccessLib.ExchangeDataAccessor
    ''' <summary>
    ''' The template being edited, set by the selection handler. btnSave does nothing while it is
    ''' Nothing.
    ''' </summary>
    Private mSelectedData As ExchangeDataAccessLib.OrderMailTemplate = Nothing
    Private mNew As Boolean = False
    '----- Add END 2022/04/14

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' Closing with OK does not write anything; edits reach the store only through btnSave.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    '----- Add START 2022/04/14
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Checks run in order: name, To address, then body. The name and addresses are copied onto
        ' mSelectedData before the body is checked, so an empty body leaves them changed in memory
        ' but unsaved.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        If Not IsNothing(mSelectedData) Then
            ' The combo's text is taken as the template name, so text typed into the combo renames
            ' the selected template.
            If (String.IsNullOrEmpty(cmbTemplateList.Text)) Then
                glbMSG = setIfLangText("Please enter a template name.", "テンプレート名を入力してください。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.OK) Then
                    log.WarnFormat("[UI] Click OK")
                End If
                log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
                Exit Sub
            End If
            mSelectedData.TEMPLATE_NAME = cmbTemplateList.Text
            '----- Add START 2022/04/26
            If (String.IsNullOrEmpty(txtToAddr1.Text)) Then
                glbMSG = setIfLangText("Please enter supplier email address(To).", "サプライヤメールアドレス(To)を入力してください。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.OK) Then
                    log.WarnFormat("[UI] Click OK")
                End If
                log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
                Exit Sub
            End If
            ' TO_ADDRESS is rebuilt as a one-element list from txtToAddr1, because the dialog
            ' edits only the first To address.
            If IsNothing(mSelectedData.TO_ADDRESS) Then
                mSelectedData.TO_ADDRESS = New List(Of String)
            Else
                mSelectedData.TO_ADDRESS.Clear()
            End If
            mSelectedData.TO_ADDRESS.Add(txtToAddr1.Text)
            '----- Add END 2022/04/26
            If IsNothing(mSelectedData.CC_ADDRESS) Then
                mSelectedData.CC_ADDRESS = New List(Of String)
            Else
                mSelectedData.CC_ADDRESS.Clear()
            End If
            mSelectedData.CC_ADDRESS.Clear()
            If (Not (String.IsNullOrEmpty(txtCcAddr1.Text))) Then
                mSelectedData.CC_ADDRESS.Add(txtCcAddr1.Text)
            End If
            If (Not (String.IsNullOrEmpty(txtCcAddr2.Text))) Then
                mSelectedData.CC_ADDRESS.Add(txtCcAddr2.Text)
            End If
            If (Not (String.IsNullOrEmpty(txtCcAddr3.Text))) Then
                mSelectedData.CC_ADDRESS.Add(txtCcAddr3.Text)
            End If
            '----- Add START 2022/04/26
            If (String.IsNullOrEmpty(txtBody.Text)) Then
                glbMSG = setIfLangText("Please enter the email body.", "メール本文を入力してください。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.OK) Then
                    log.WarnFormat("[UI] Click OK")
                End If
                log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
                Exit Sub
            End If
            '----- Add END 2022/04/26
            mSelectedData.BODY = txtBody.Text
            ' The Boolean result only chooses between the success and failure messages; the list
            ' is reloaded in either case.
            If (mAccessor.UpdateOrderMailTemplate(mSelectedData)) Then
                glbMSG = setIfLangText("Saved successfully.", "保存に成功しました。")
            Else
                glbMSG = setIfLangText("Save failed.", "保存に失敗しました。")
            End If
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.OK) Then
                log.WarnFormat("[UI] Click OK")
            End If
            ' Load replaces every combo item with freshly read objects, so the previous selection
            ' is restored by matching ID. If no item matches, Load's own choice stays selected.
            Dim curId As Integer = mSelectedData.ID
            dlgEditMailTemplate_Load(Nothing, Nothing)
            For Each obj As ExchangeDataAccessLib.OrderMailTemplate In cmbTemplateList.Items
                If (curId = obj.ID) Then
                    cmbTemplateList.SelectedItem = obj
                End If
            Next
            log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        End If
    End Sub

    ''' <summary>
    ''' Runs on form load and again after each save or delete. Each run reads the connection string
    ''' from the INI section "DB", key "SENDRECV", and re-initializes the accessor.
    ''' </summary>
    Private Sub dlgEditMailTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ConnectionString As String = GetINIValue("DB", "SENDRECV", "")

        mAccessor.Initialize(ConnectionString)
        Dim templateList As List(Of ExchangeDataAccessLib.OrderMailTemplate) = mAccessor.GetOrderMailTemplate(CompanyCode)
        ' Adding items does not change the selection; only the SelectedIndex assignments below
        ' trigger the handler that fills the text boxes.
        cmbTemplateList.Items.Clear()
        For Each data As ExchangeDataAccessLib.OrderMailTemplate In templateList
            Dim idx As Integer = cmbTemplateList.Items.Add(data)
            If SelectedTemplateID <> -1 Then
                If (data.ID = SelectedTemplateID) Then
                    cmbTemplateList.SelectedIndex = idx
                End If
            End If
        Next
        ' When the company has no templates, a new unsaved one is added and selected, so the combo
        ' holds at least one entry after Load.
        If (templateList.Count > 0) Then
            If (cmbTemplateList.SelectedIndex = -1) Then
                cmbTemplateList.SelectedIndex = 0
            End If
        Else
            createNewItem()
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Copies the selected template into the edit boxes. The boxes are cleared first so addresses
    ''' from the previous template do not remain when the new one has fewer.
    ''' </summary>
    Private Sub cmbTemplateList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTemplateList.SelectedIndexChanged
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        mSelectedData = DirectCast(cmbTemplateList.SelectedItem, ExchangeDataAccessLib.OrderMailTemplate)
        txtBody.Text = mSelectedData.BODY
        txtToAddr1.Text = ""
        txtCcAddr1.Text = ""
        txtCcAddr2.Text = ""
        txtCcAddr3.Text = ""
        ' Only the first To address and at most three CC addresses are shown. A template with four
        ' CC addresses therefore keeps only the first three after it is saved from this dialog.
        If Not IsNothing(mSelectedData.TO_ADDRESS) Then
            If (mSelectedData.TO_ADDRESS.Count > 0) Then
                txtToAddr1.Text = mSelectedData.TO_ADDRESS(0)
            End If
            If (mSelectedData.CC_ADDRESS.Count > 2) Then
                txtCcAddr3.Text = mSelectedData.CC_ADDRESS(2)
            End If
            If (mSelectedData.CC_ADDRESS.Count > 1) Then
                txtCcAddr2.Text = mSelectedData.CC_ADDRESS(1)
            End If
            If (mSelectedData.CC_ADDRESS.Count > 0) Then
                txtCcAddr1.Text = mSelectedData.CC_ADDRESS(0)
            End If
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Asks for confirmation first; Cancel leaves the list unchanged.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        glbMSG = setIfLangText("Do you want to create a new one?", "新規作成しますか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.OK) Then
            createNewItem()
            log.WarnFormat("[UI] Click OK")
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
    ''' <summary>
    ''' Adds an unsaved template with ID 0 and the default name, then selects it. The selection
    ''' fires the handler that binds it for editing. Each call appends another ID 0 entry.
    ''' </summary>
    Private Sub createNewItem()
        Dim newData As New ExchangeDataAccessLib.OrderMailTemplate()
        newData.COMPANY_CODE = CompanyCode
        newData.IsEditable = True
        newData.TEMPLATE_NAME = "New Order Template"
        newData.ID = 0
        ' The Add return value is the new item's index, used below to select exactly this entry.
        Dim idx As Integer = cmbTemplateList.Items.Add(newData)
        txtBody.Text = ""
        txtToAddr1.Text = ""
        txtCcAddr1.Text = ""
        txtCcAddr2.Text = ""
        txtCcAddr3.Text = ""

        cmbTemplateList.SelectedIndex = idx

    End Sub

    ''' <summary>
    ''' Deletes the selected template after confirmation, then shows the outcome.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        If cmbTemplateList.SelectedIndex <> -1 Then
            Dim currentData As ExchangeDataAccessLib.OrderMailTemplate = DirectCast(cmbTemplateList.SelectedItem, ExchangeDataAccessLib.OrderMailTemplate)
            glbMSG = setIfLangText("Are you sure you want to delete it?", "削除してもよろしいですか？")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.OK) Then
                ' ID 0 marks an entry that was never saved, so it is removed from the combo only,
                ' without calling the accessor.
                If (currentData.ID = 0) Then
                    cmbTemplateList.Items.RemoveAt(cmbTemplateList.SelectedIndex)
                    glbMSG = setIfLangText("Deleted successfully.", "削除に成功しました。")
                Else
                    ' After the store deletes the template, supplier rows of the current company
                    ' that point to its ID are set to 0 through the common database connection.
                    If (mAccessor.DeleteOrderMailTemplate(currentData.ID)) Then
                        Dim Connection As Object = Nothing
                        Try
                            '----- 会社IDで置き換え 2022/06/16 START
                            Dim Command As Object = Nothing
                            Connection = openDatabase(glbCNN_CMNDB)
                            setCommandObj(Command, Connection, "UPDATE SUPPLIER_Master SET MAIL_TEMPLATE_ID=0 WHERE COMPANY_ID=" & glbCompanyID & " AND MAIL_TEMPLATE_ID=" & currentData.ID & ";")
                            '----- 会社IDで置き換え 2022/06/16 END
                            Command.ExecuteNonQuery()
                            glbMSG = setIfLangText("Deleted successfully.", "削除に成功しました。")
                        Catch ex As Exception
                            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                            WriteTraceLog(Me.Name & " : btnDelete_Click", ex)
                            glbMSG = setIfLangText("Deletion failed.", "削除に失敗しました。")
                        Finally
                            ' The connection opened in the Try is closed whether or not the update
                            ' threw.
                            If Not IsNothing(Connection) Then
                                Call closeDatabase(Connection)
                            End If
                        End Try
                    Else
                        glbMSG = setIfLangText("Deletion failed.", "削除に失敗しました。")
                    End If
                End If
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                If (gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.OK) Then
                    log.WarnFormat("[UI] Click OK")
                End If
                ' The list is reloaded from the store, so every unsaved ID 0 entry disappears, not
                ' only the one just deleted.
                dlgEditMailTemplate_Load(Nothing, Nothing)

                log.WarnFormat("[UI] Click OK")
            End If
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
End Class
