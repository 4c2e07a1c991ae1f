' Runs an ActiveReports report passed in through p_targetReport and either previews it in the
' viewer or sends it straight to the printer, depending on p_preview. Both fields must be set
' before the viewer control's Load event fires. The constructor localizes the viewer toolbar by
' fixed tool positions. The Load handler checks for an installed printer, runs the report
' synchronously, attaches its document and, in preview mode, adds a Close button. ToolClick closes
' the form when a tool with that button's caption is clicked.
Imports System.Drawing.Printing
Imports System.Reflection
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Toolbar
Imports DataDynamics.ActiveReports.Viewer
Imports log4net

Public Class dlgReportViewer

    ''' <summary>
    ''' ログオブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)


    ''' <summary>
    ''' Both fields are public so the caller can fill them between construction and display. If
    ''' p_targetReport is Nothing, Load does nothing beyond the printer check.
    ''' </summary>
    Public p_targetReport As ActiveReport 'Detail帳票表示用
    Public p_preview As Boolean

#Region "INITIALIZE"
    Public Sub New()

        MyBase.New()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '■ この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '言語設定
        If glbAppInfo.LANG = eLANG.JP Then
            setJText(Me, "印刷プレビュー", True, 0.0F)
        ElseIf glbLCL = "Japan" AndAlso glbAppInfo.LANG = eLANG.ENG Then
            '' Since it's hard-to-read for us Japanese, Japanese use English UI for display and printing reports while Localiazation program language is set "Japan".
            With arReportView.Toolbar
                ' These positions depend on the viewer's built-in toolbar order. English captions
                ' are set when the locale is Japan but the UI language is English, and gaps such
                ' as 3, 7 and 11 are skipped.
                .Tools(2).Caption = "Print(&P)..."
                .Tools(2).ToolTip = "Print..."
                .Tools(4).ToolTip = "Copy"
                .Tools(6).ToolTip = "Search"
                .Tools(8).ToolTip = "Single Page"
                .Tools(9).ToolTip = "Multiple Page"
                .Tools(10).ToolTip = "Continuous Scroll"
                .Tools(12).ToolTip = "Zoom Out"
                .Tools(13).ToolTip = "Zoom In"
                .Tools(14).ToolTip = "Zoom Value"

                ' Item 14 is assumed to be the zoom combo box. Entries 8 and 9 are its text
                ' choices, which are renamed here.
                Dim L_zoomValue As ToolStripComboBox = DirectCast(.ToolStrip.Items(14), ToolStripComboBox)

                L_zoomValue.Items(8) = "Page Width"
                L_zoomValue.Items(9) = "Whole Page"

                .Tools(16).ToolTip = "Previous Page"
                .Tools(17).ToolTip = "Next Page"
                .Tools(18).ToolTip = "Page Index"
                .Tools(20).Caption = "Back(&B)"
                .Tools(20).ToolTip = "Back"
                .Tools(21).Caption = "Forward(&F)"
                .Tools(21).ToolTip = "Forward"
            End With
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub
#End Region

    Private Sub dlgReportView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles arReportView.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Without any installed printer, the form closes before the report runs, even in preview
        ' mode.
        If Me.chkPrinter = False Then
            '印刷可能プリンターがない場合 
            glbMSG = setIfLangText("The printer which can be used is not found.", "利用可能なプリンターが見つかりません。")

            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, "Print", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Me.Close()
            Exit Sub
        End If

        If p_preview = False Then
            ' The form is hidden in print-only mode so that the later direct Print call runs
            ' without showing the viewer.
            Me.Visible = False 'プレビュー画面を表示しない
        End If

        '20130522 帳票系関数のバックグラウンドランを無効化 start
        If p_targetReport Is Nothing = False Then
            Cursor = Cursors.WaitCursor
            ' Run(False) runs the report on this thread, so Document.Pages is complete when
            ' checked on the next line.
            p_targetReport.Run(False)
            ' If the report produced no pages, the method returns without previewing, printing or
            ' closing the form.
            If p_targetReport.Document.Pages.Count = 0 Then
                '帳票のデータが存在しない場合
                Cursor = Cursors.Default
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Exit Sub
            End If

            Me.arReportView.Document = Me.p_targetReport.Document

            If p_preview Then
                With arReportView.Toolbar
                    ' Tools 0, 1, 22 and 23 are hidden in preview mode only.
                    .Tools(0).Visible = False
                    .Tools(1).Visible = False

                    .Tools(22).Visible = False
                    .Tools(23).Visible = False

                    '区切り文字
                    Dim tSep As New Separator
                    .Tools.Add(tSep)

                    'Closeボタン
                    Dim tClose As New DataDynamics.ActiveReports.Toolbar.Button

                    If glbAppInfo.LANG = eLANG.ENG Then
                        tClose.Caption = "Close(&X)"
                        tClose.ToolTip = "Close"
                    Else
                        tClose.Caption = "閉じる(&X)"
                        tClose.ToolTip = "閉じる"
                    End If

                    ' Ctrl+X gives the added Close button a keyboard shortcut. The "(&X)" in its
                    ' caption sets the mnemonic.
                    tClose.Shortcut = Keys.X Or Keys.Control

                    ' Id 24 follows the built-in tool positions. However, ToolClick identifies the
                    ' button by its caption, not by this Id.
                    tClose.Id = 24
                    .Tools.Add(tClose)
                End With
                Me.Show()
            Else
                '直接印刷
                p_targetReport.Document.Print(True, True)
            End If
            ' The cursor is restored after either the preview or the direct print path.
            Cursor = Cursors.Default
        End If
        '20130522 帳票系関数のバックグラウンドランを無効化 end

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub arReportView_ToolClick(sender As Object, e As DataDynamics.ActiveReports.Toolbar.ToolClickEventArgs) Handles arReportView.ToolClick
        ' Both language variants of the caption are accepted. Changing the caption text in Load
        ' would stop this handler from closing the form.
        If e.Tool.Caption = "Close(&X)" OrElse e.Tool.Caption = "閉じる(&X)" Then
            Me.Close()
        End If
    End Sub

    'プリンターがあればTrue
    Private Function chkPrinter() As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The check passes if at least one printer is installed. It does not check whether any
        ' printer is actually reachable.
        If PrinterSettings.InstalledPrinters.Count > 0 Then

            log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

            chkPrinter = True

        Else
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)

            chkPrinter = False

        End If

    End Function
End Class
