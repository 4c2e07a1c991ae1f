''' <summary>
''' Lets the user pick a replacement image for the part currently selected on frmPartsDetail, or
''' mark that part's image for deletion, showing the existing and the new picture side by side. On
''' load, the current image is looked up in glbImagePATH by a file name built from the part's codes.
''' After that, the buttons only change the preview, lblDEL and glbImageExt; no file is written or
''' removed here. Captions switch to Japanese when glbAppInfo.LANG is 1.
''' </summary>
Public Class dlgImageAddDel
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)


    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If glbAppInfo.LANG = 1 Then
            Call setJText(Me, "画像データ変更")
            Call setJText(Me.Label1, "変更前")    'ラベル
            Call setJText(Me.Label2, "変更後")    'ラベル
            Call setJText(Me.Label3, "画像はできるだけ小さなファイルサイズを推奨します。")    'ラベル
            Call setJText(Me.btnAdd, "追加/変更")  'ボタン
            Call setJText(Me.btnDelete, "削除")    'ボタン
            Call setJText(Me.btnCancel, "キャンセル")    'ボタン
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())
    End Sub

    Private Sub dlgImageAddDel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())

        Dim imgPath As String = glbImagePATH

        'First validation: image file existence, Once if file exists, it....
        Dim Index_Code As String = ""
        Dim Original_Code As String = ""
        ' GetOrgCode is given the equipment and part codes along with Index_Code and
        ' Original_Code, and those two joined name the image, e.g. "A1" and "0042" give the search
        ' pattern "A10042.*".
        Call GetOrgCode(CStr(frmPartsDetail.cmbEquipCode.SelectedValue), _
                        frmPartsDetail.txtPartsCode.Text, _
                        Index_Code, _
                        Original_Code)

        Dim LstFile() As String
        ' Any extension matches, so the base name alone identifies the image; if several files
        ' match, only the first one returned is shown.
        LstFile = System.IO.Directory.GetFiles(imgPath, Index_Code & Original_Code & ".*")

        If LstFile.Length > 0 Then
            ' Decoding from an in-memory copy of the bytes leaves the file on disk unlocked,
            ' unlike loading it with Image.FromFile.
            Me.imageBefore.Image = System.Drawing.Bitmap.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(LstFile(0))))
        Else
            ' With no existing image there is nothing to delete, so Delete stays disabled for this
            ' showing.
            btnDelete.Enabled = False
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())
    End Sub

    Private Sub dlgImageAddDel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK and Cancel both just close the form; neither sets a DialogResult or undoes changes
        ' already made to imageAfter, lblDEL or glbImageExt.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim myPath As String
        With OpenFileDialog
            .Filter = "Image File(*.jpg,*.bmp,*.tif,*.gif,*.png)|*.jpg;*.bmp;*tif;*gif;*.png"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .FileName = ""

            ' Any result other than Cancel counts as a selection; cancelling leaves the preview
            ' and the globals untouched.
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.Cancel Then
                myPath = .FileName
            Else
                Exit Sub
            End If
        End With
        Try
            ' A file that cannot be read or decoded as an image ends in the Catch, which warns the
            ' user and exits before lblDEL or glbImageExt change.
            imageAfter.Image = System.Drawing.Bitmap.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(myPath)))
            Me.lblDEL.Text = "CHANGE"
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            glbMSG = setIfLangText("The selected file cannot be registered.", "選択したファイルは既に登録されています。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        ' The extension is stored without its dot, taken after the last dot: "a.b.png" gives
        ' "png"; with no dot the whole path is kept.
        '変更後の選択されたイメージファイルの拡張子を保存
        glbImageExt = myPath.Substring(myPath.LastIndexOf(".") + 1)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        glbMSG = setIfLangText("Are you sure to delete image data?", "イメージデータを削除してもよろしいですか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            log.WarnFormat("[UI] Click OK")
            ' Only the preview is cleared and DELETE is recorded in lblDEL; glbImageExt goes back
            ' to glbImageExt_Old, dropping any extension stored by an earlier Add.
            imageAfter.Image = Nothing
            Me.lblDEL.Text = "DELETE"

            glbImageExt = glbImageExt_Old
        Else
            log.WarnFormat("[UI] Click Cancel")
        End If


    End Sub
End Class
