''' <summary>
''' A modal dialog for entering one rate: the caller sets Rate, shows the form and reads Rate back
''' if DialogResult is OK. On load it opens at the shared glbPoint.
''' </summary>
Public Class dlgRateInput
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' この呼び出しはデザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If glbAppInfo.LANG = 1 Then
            ' When glbAppInfo.LANG is 1, the title and Cancel caption are swapped for Japanese
            ' text; otherwise the designer text stays.
            setJText(Me, "レート入力", True, 0.0F)
            setJText(btnCancel, "キャンセル", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>レート設定プロパティ</summary>
    Property Rate() As Double
        Get
            ' Converts the input control's Value to Double.
            Return CDbl(numtxtRate.Value)
        End Get
        Set(ByVal Value As Double)
            numtxtRate.Value = Value
        End Set
    End Property

    Private Sub dlgRateInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '表示位置を呼び出し元（調達品フォーム）に合わせる
        Me.Top = glbPoint.Y
        ' Only the horizontal position is kept on screen. For example, X=1500, Width=600 and a
        ' working width of 1920 give 2100 > 1920, so Left becomes 1320. Top is not adjusted.
        If (glbPoint.X + Me.Width) > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width
        Else
            Me.Left = glbPoint.X
        End If

        'フォーカス設定
        With numtxtRate
            ' Selecting all of the text means the first keystroke replaces the preset rate.
            numtxtRate.Select(0, .Text.Length)
        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>OKボタンのクリックイベントハンドラです。</summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>キャンセルボタンのクリックイベントハンドラです。</summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
