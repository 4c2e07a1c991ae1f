' Modal dialog for entering one fee amount. Callers read and write it through Fee, which converts
' between Double and the numeric control's Decimal. On load, the field's decimal places are set
' from the currency format, and the dialog is placed at glbPoint. OK and Cancel only set
' DialogResult and close, so callers read Fee after an OK result.
Option Explicit On
Imports log4net
Imports System.Reflection
Public Class dlgFeeInput

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    Public Property Fee() As Double
        Get
            Return CDbl(Me.numtxtFee.Value)
        End Get
        Set(ByVal value As Double)
            ' CDec raises an OverflowException for values outside the Decimal range.
            Me.numtxtFee.Value = CDec(value)
        End Set
    End Property
    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)
        InitializeComponent()
        If glbAppInfo.LANG = 1 Then
            setJText(Me, "送料入力")
            setJText(btnCancel, "キャンセル")
        End If
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgFeeInput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)
        Dim fmt As String = GetCurrencyFmt()
        ' An index of 0 (a leading ".") is also treated as no decimals. For example, "#,##0.00"
        ' has length 8 and "." at 5, giving 8 - 6 = 2 places.
        If fmt.IndexOf(".") <= 0 Then
            numtxtFee.DecimalPlaces = 0
        Else
            numtxtFee.DecimalPlaces = fmt.Length - (fmt.IndexOf(".") + 1)
        End If
        Me.Top = glbPoint.Y
        ' Keeps the right edge inside the primary work area; only the horizontal position is
        ' clamped.
        If glbPoint.X + Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then
            Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width
        Else
            Me.Left = glbPoint.X
        End If
        ' Selecting all the text lets typing replace the current value.
        numtxtFee.Select(0, numtxtFee.Text.Length)
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
