Option Explicit On

' ******************************************************************
' * ボタンの表示文字列を変更できるメッセージボックス               *
' *   BackupLib, ShipsRequisLib, SPICS が同じソースを使う          *
' ******************************************************************
Friend Class ButtonTextCustomizableMessageBox

    ' ボタンの表示文字列
    Friend Class ButtonTextSet
        ''' <summary>
        ''' Default English captions. A caller can overwrite any of them on ButtonText before
        ''' calling Show, and each Show reads them again when it builds its buttons.
        ''' </summary>
        Public Yes As String = "Yes"
        Public No As String = "No"
        Public OK As String = "OK"
        Public Cancel As String = "Cancel"
        Public Ignore As String = "Ignore"
        Public Retry As String = "Retry"
        Public Abort As String = "Abort"
    End Class

    ''' <summary>
    ''' Each instance has its own caption set, so each message box object can carry different button
    ''' texts; getButtonText reads this field.
    ''' </summary>
    Public ButtonText As New ButtonTextSet

    ' ******************************************************************
    ' * メッセージ表示                                                 *
    ' *   defaultButton に -1 を指定するとデフォルトボタンなし         *
    ' ******************************************************************
    Public Function Show(ByVal text As String, Optional ByVal caption As String = "", _
                         Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, _
                         Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, _
                         Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult

        ' Button results in left-to-right display order. A button's index in this array is what
        ' the default-button number is compared with, and each button returns its own entry.
        Dim results() As DialogResult
        Select Case buttons
            Case MessageBoxButtons.OKCancel : results = New DialogResult() {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore : results = New DialogResult() {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel : results = New DialogResult() {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo : results = New DialogResult() {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel : results = New DialogResult() {DialogResult.Retry, DialogResult.Cancel}
            ' OK and any other value get a single OK button.
            Case Else : results = New DialogResult() {DialogResult.OK}
        End Select

        ' Using disposes the form after ShowDialog returns, because a form shown modally is only
        ' hidden when it closes.
        Using frm As New Form
            frm.Text = caption
            frm.FormBorderStyle = FormBorderStyle.FixedDialog
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            frm.ShowInTaskbar = False
            frm.AutoSize = True
            frm.AutoSizeMode = AutoSizeMode.GrowAndShrink
            frm.Padding = New Padding(12)

            Dim pnlText As New FlowLayoutPanel With {.AutoSize = True, .Dock = DockStyle.Top, .WrapContents = False}
            Dim img As Icon = getIcon(icon)
            If img IsNot Nothing Then
                ' Only an icon other than None gets a picture; the 36-pixel box centres the system
                ' icon beside the text.
                pnlText.Controls.Add(New PictureBox With {.Image = img.ToBitmap(), .Size = New Size(36, 36), .SizeMode = PictureBoxSizeMode.CenterImage})
            End If
            ' Width is capped at 600 pixels and height 0 means no limit, so long text wraps onto
            ' more lines instead of widening the dialog.
            pnlText.Controls.Add(New Label With {.Text = text, .AutoSize = True, .MaximumSize = New Size(600, 0), .Margin = New Padding(6, 10, 6, 10)})

            Dim pnlButton As New FlowLayoutPanel With {.AutoSize = True, .Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft}
            ' Adding the last result first into a right-to-left panel puts it rightmost, so the
            ' buttons read in array order: YesNoCancel shows Yes, No, Cancel from left to right.
            For i As Integer = results.Length - 1 To 0 Step -1
                Dim btn As New Button With {.Text = getButtonText(results(i)), .DialogResult = results(i), .AutoSize = True}
                pnlButton.Controls.Add(btn)
                ' Button1, Button2 and Button3 are 0, &H100 and &H200, so integer division gives
                ' the array index. For Button2, &H100 \ &H100 = 1, so the second button answers
                ' Enter.
                If i = CInt(defaultButton) \ &H100 Then frm.AcceptButton = btn
                ' Escape presses the lone button or the Cancel button. YesNo and AbortRetryIgnore
                ' have no Cancel result, so Escape presses none of their buttons.
                If results.Length = 1 OrElse results(i) = DialogResult.Cancel Then frm.CancelButton = btn
            Next

            frm.Controls.Add(pnlText)
            frm.Controls.Add(pnlButton)
            ' Mono の AutoSize はドックしたパネルの大きさを数えないため、パネルの推奨サイズから大きさを決める
            Dim szText As Size = pnlText.GetPreferredSize(Size.Empty)
            Dim szButton As Size = pnlButton.GetPreferredSize(Size.Empty)
            ' AutoSize is switched off first so the explicit ClientSize below is kept. For
            ' example, a 300x50 text panel and a 200x30 button panel with 12-pixel padding give
            ' 324x104.
            frm.AutoSize = False
            frm.ClientSize = New Size(Math.Max(szText.Width, szButton.Width) + frm.Padding.Horizontal, szText.Height + szButton.Height + frm.Padding.Vertical)
            ' With -1, no control starts with focus.
            If CInt(defaultButton) = -1 Then frm.ActiveControl = Nothing
            frm.ShowDialog()
            ' A dialog closed without any button result is reported as Cancel, so callers never
            ' receive None.
            If frm.DialogResult = DialogResult.None Then Return DialogResult.Cancel
            Return frm.DialogResult
        End Using
    End Function

    ' ボタンの結果に対応する表示文字列
    Private Function getButtonText(ByVal result As DialogResult) As String
        Select Case result
            Case DialogResult.Yes : Return ButtonText.Yes
            Case DialogResult.No : Return ButtonText.No
            Case DialogResult.Cancel : Return ButtonText.Cancel
            Case DialogResult.Ignore : Return ButtonText.Ignore
            Case DialogResult.Retry : Return ButtonText.Retry
            Case DialogResult.Abort : Return ButtonText.Abort
            Case Else : Return ButtonText.OK
        End Select
    End Function

    ' アイコンに対応するシステムアイコン
    Private Function getIcon(ByVal icon As MessageBoxIcon) As Icon
        ' Error, Warning and Information share values with Hand/Stop, Exclamation and Asterisk, so
        ' those names map too. None and any other value give Nothing, which leaves out the picture
        ' box.
        Select Case icon
            Case MessageBoxIcon.Error : Return SystemIcons.Error
            Case MessageBoxIcon.Warning : Return SystemIcons.Warning
            Case MessageBoxIcon.Information : Return SystemIcons.Information
            Case MessageBoxIcon.Question : Return SystemIcons.Question
            Case Else : Return Nothing
        End Select
    End Function

End Class
