' Defines the layout of an ActiveReports report as a designer-generated partial class. It has a
' page header, a detail and a page footer section, plus the labels, text boxes and check boxes
' they hold. Most of these controls come in numbered series ending at 10. The class also declares
' a few plain working fields: an array of S_AFLD values, a Boolean flag and three Single values,
' which the class's members can share.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class arREQSQuotOrdrList_IDE
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Releases nothing of its own and passes straight to the ActiveReport base class, so any
    ''' cleanup the report needs comes from the base implementation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The section fields are declared WithEvents, so a method in this partial class can handle
    ''' their events, such as Format, through a Handles clause. Renaming a field would break any
    ''' handler bound to it that way.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents lblSupp10 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr10 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate10 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The order text boxes and check boxes come in pairs numbered 2 to 10 and have no member
    ''' numbered 1. The price, total and fee series below run from 1 to 10.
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
    Private WithEvents lblTotalT As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The price labels, total text boxes and fee labels each use the suffixes 1 to 10. Code that
    ''' addresses one of these series by number can use the same number to reach the matching member
    ''' of the other two.
    ''' </summary>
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
    Private WithEvents lblFee1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee4 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee5 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee6 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee7 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee8 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee9 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFee10 As DataDynamics.ActiveReports.Label
    Private WithEvents Label3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblUnit As DataDynamics.ActiveReports.Label
    Private WithEvents txtGenuineType As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblGenuineDesc As DataDynamics.ActiveReports.Label
    Private WithEvents txtOrderNo As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblOrderNo As DataDynamics.ActiveReports.Label

#Region "変数宣言"
    ' 2013/10/03 追加開始
    Private arFCnt As Long
    ''' <summary>
    ''' The array is declared without bounds, so it holds Nothing until it is ReDim'd, and indexing
    ''' it before then fails. A Dim at class level is private, like the fields around it.
    ''' </summary>
    Dim arField() As S_AFLD
    ''' <summary>
    ''' Starts as False when the report object is created, as an unassigned Boolean field does.
    ''' </summary>
    Private wStatus As Boolean
    ''' <summary>
    ''' These three Single fields all start at 0 when the report is constructed, so any arithmetic
    ''' that reads them before they are assigned works from zero.
    ''' </summary>
    Private wH1 As Single
    Private wH2 As Single
    Private wH As Single
    ' 2013/10/03 追加終了
#End Region

End Class
