Imports System.IO

''' <summary>
''' 部品画像（詳細画面右下の pictPartsImage）
''' Shows the part's picture: its picture file (glbImagePATH\&lt;equipment&gt;&lt;part&gt;.*) or else the first
''' picture among its attachments. Clicking it opens dlgImageViewer, or while modifying/adding
''' dlgImageAddDel, whose change or delete is applied to the picture file (the next opening files it
''' under the attachments).
''' </summary>
Partial Public Class frmPartsDetail

    ''' <summary>
    ''' Extensions are compared with the lower-cased extension of each candidate in showPartsImage,
    ''' so "Photo.JPG" matches; a file whose extension is not in this list is never tried, whatever
    ''' its content.
    ''' </summary>
    Private Shared ReadOnly m_ImageExts As String() = {".jpg", ".jpeg", ".bmp", ".tif", ".gif", ".png"}

    ''' <summary>表示中の画像ファイル（無ければ ""）</summary>
    Private m_ImageFile As String = ""

    ''' <summary>
    ''' 画像ファイルを探して表示する
    ''' </summary>
    Private Sub showPartsImage()
        ' The old picture is cleared and its bitmap disposed before the search, so a part with no
        ' loadable picture ends with an empty box and m_ImageFile "".
        m_ImageFile = ""
        If pictPartsImage.Image IsNot Nothing Then
            pictPartsImage.Image.Dispose()
            pictPartsImage.Image = Nothing
        End If
        ' With both codes empty there is no file name to search for, so the box stays empty.
        If orgEquipCode = "" And orgPartsCode = "" Then Exit Sub

        ' The department picks the attachment folder suffix, e.g. equipment "E01" and part "0005"
        ' in deck mode give the folder glbImagePATH\E010005Deck.
        Dim kyochiku As String = IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "Deck", "Engine")
        Dim files As New List(Of String)
        ' Files named after the codes go into the list before the attachments, so the part's own
        ' picture file wins over any attachment.
        If Directory.Exists(glbImagePATH) Then files.AddRange(Directory.GetFiles(glbImagePATH, orgEquipCode & orgPartsCode & ".*"))
        Dim tpath As String = glbImagePATH & "\" & orgEquipCode & orgPartsCode & kyochiku
        If Directory.Exists(tpath) Then
            Dim att As String() = Directory.GetFiles(tpath)
            ' Sorting by name keeps the attachment choice the same on each opening instead of
            ' following the file system's order.
            Array.Sort(att)
            files.AddRange(att)
        End If

        For Each f As String In files
            If Array.IndexOf(m_ImageExts, Path.GetExtension(f).ToLower) >= 0 Then
                Try
                    ' ファイルを開いたままにしない
                    Using fs As New FileStream(f, FileMode.Open, FileAccess.Read)
                        ' Copying into a new Bitmap lets the stream close at End Using, so the
                        ' file is not held open and editPartsImage can delete or replace it.
                        pictPartsImage.Image = New Bitmap(Image.FromStream(fs))
                    End Using
                    ' 画像表示(dlgImageViewer の Image.FromFile)へはこの OS の区切り文字で渡す
                    m_ImageFile = f.Replace("\"c, Path.DirectorySeparatorChar)
                    Exit For
                Catch ex As Exception
                    ' A file that cannot be read as an image is logged and the loop goes on to the
                    ' next candidate.
                    log.WarnFormat("[IMAGE] {0} : {1}", f, ex.Message)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' 画像の追加・変更・削除（dlgImageAddDel の結果を画像ファイルに反映）
    ''' </summary>
    Private Sub editPartsImage()
        Dim dlg As New dlgImageAddDel
        ' 画面は閉じると破棄されるので、閉じる前に結果（変更/削除と変更後の画像）を受け取る
        Dim result As String = ""
        Dim newImage As Image = Nothing
        ' The handler runs while the dialog closes and keeps the lblDEL text and the new image in
        ' locals, since the dialog's controls are read after ShowDialog returns.
        AddHandler dlg.FormClosing, Sub()
                                        result = dlg.lblDEL.Text
                                        newImage = dlg.imageAfter.Image
                                    End Sub
        dlg.ShowDialog(Me)

        Dim orgE As String = "", orgP As String = ""
        ' The codes are taken from the combo box and text box as now shown, so the file written or
        ' deleted follows the screen values rather than orgEquipCode and orgPartsCode used by
        ' showPartsImage.
        Call GetOrgCode(CStr(cmbEquipCode.SelectedValue), txtPartsCode.Text, orgE, orgP)
        Dim target As String = glbImagePATH & "\" & orgE & orgP

        ' Only "CHANGE" and "DELETE" touch the files; any other text, such as closing without a
        ' choice, leaves them as they are.
        Select Case result
            Case "CHANGE"
                ' Every file with this base name is removed first, whatever its extension, so
                ' E010005.bmp is gone before E010005.png is written and one picture file per part
                ' remains.
                For Each f As String In Directory.GetFiles(glbImagePATH, orgE & orgP & ".*")
                    File.Delete(f)
                Next
                ' 選んだ画像の形式のまま保存する（ファイルはストリームで書く）
                Dim fmt As Imaging.ImageFormat
                ' glbImageExt chooses the encoder; an extension not listed is encoded as PNG but
                ' the file still gets glbImageExt as its extension.
                Select Case LCase(glbImageExt)
                    Case "jpg", "jpeg" : fmt = Imaging.ImageFormat.Jpeg
                    Case "bmp" : fmt = Imaging.ImageFormat.Bmp
                    Case "gif" : fmt = Imaging.ImageFormat.Gif
                    Case "tif", "tiff" : fmt = Imaging.ImageFormat.Tiff
                    Case Else : fmt = Imaging.ImageFormat.Png
                End Select
                Using fs As New FileStream(target & "." & glbImageExt, FileMode.Create, FileAccess.Write)
                    newImage.Save(fs, fmt)
                End Using
            Case "DELETE"
                For Each f As String In Directory.GetFiles(glbImagePATH, orgE & orgP & ".*")
                    File.Delete(f)
                Next
        End Select
        If Not dlg.IsDisposed Then dlg.Dispose()
        If newImage IsNot Nothing Then newImage.Dispose()

        ' Reloading reads the folder again, so the box shows the file just written or nothing
        ' after a delete.
        Call showPartsImage()
    End Sub

End Class
