' Declares the designer-generated part of an ActiveReports report. It holds a page header, a
' detail section and a page footer, plus the labels, text boxes and check boxes placed in them.
' Each control is kept in a WithEvents field, so handlers can attach to it with Handles clauses.
' Dispose passes straight to the ActiveReport base class. A few plain fields hold a 64-bit
' counter, an S_AFLD array, a Boolean flag and three Single values.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class arREQSQuotOrdrList
    Inherits DataDynamics.ActiveReports.ActiveReport

    'UPGRADE_NOTE: Form オーバーライドは、Windows フォーム Designer でクリーンアップに使用されます。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the base class does any cleanup here, so resources added to this class are not
        ' released by this override.
        MyBase.Dispose(disposing)
    End Sub

    'メモ
    'プロシージャの変更には、Windows フォーム Designer が必要です。  
    'コード エディタを使用しないでください。
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    ''' <summary>
    ''' In ActiveReports, the Detail section repeats once per record, and the page header and footer
    ''' print on every page.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' Controls with the same number suffix go together, so lblSupp10, lblCurr10 and lblRate10 line
    ''' up with txtOrdr10, chk10, lblTPrice10 and txtTORDR10. Give any new column's controls one
    ''' shared number.
    ''' </summary>
    Private WithEvents lblRate9 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp10 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr10 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate10 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Each txtOrdr text box is declared next to a chk check box with the same suffix, for suffixes
    ''' 2 through 10.
    ''' </summary>
    Private WithEvents txtOrdr2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk2 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr3 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk3 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr4 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk4 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr5 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk5 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr6 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk6 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr7 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk7 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr8 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk8 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr9 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk9 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtOrdr10 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk10 As DataDynamics.ActiveReports.CheckBox
    ''' <summary>
    ''' lblTotalT comes before ten lblTPrice labels numbered 1 to 10, which are then matched by
    ''' txtTORDR text boxes numbered the same way.
    ''' </summary>
    Private WithEvents lblTotalT As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice4 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice5 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice6 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice7 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice8 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice9 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTPrice10 As DataDynamics.ActiveReports.Label
    Private WithEvents txtTORDR1 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR3 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR4 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR5 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR6 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR7 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR8 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR9 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTORDR10 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' The remaining controls come mostly as label and text box pairs for genuine type, order
    ''' number, parts code and drawing number.
    ''' </summary>
    Private WithEvents lblGenuineType As DataDynamics.ActiveReports.Label
    Private WithEvents txtGenuineType As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblGenuineDesc As DataDynamics.ActiveReports.Label
    Private WithEvents txtOrderNo As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblOrderNo As DataDynamics.ActiveReports.Label
    Private WithEvents lblPartsCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblDrawingNo As DataDynamics.ActiveReports.Label
    Private WithEvents txtParts_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDrawing_No As DataDynamics.ActiveReports.TextBox

    ''' <summary>
    ''' arFCnt is a 64-bit integer and, like every numeric field, starts at 0 until it is assigned.
    ''' </summary>
    Private arFCnt As Int64

    ''' <summary>
    ''' arField has no bounds, so it stays Nothing until ReDim sizes it. Indexing it before then
    ''' raises NullReferenceException.
    ''' </summary>
    Private arField() As S_AFLD

    ''' <summary>
    ''' wStatus starts as False by default.
    ''' </summary>
    Private wStatus As Boolean

    ''' <summary>
    ''' wH1, wH2 and wH are single-precision values that all start at 0.
    ''' </summary>
    Private wH1 As Single
    Private wH2 As Single
    Private wH As Single

End Class
