' Declares the controls and private state of a Windows Forms form, as one partial piece of its
' class. The controls fall into two groups, named for REQS and PARTS, plus several FarPoint Spread
' grids, each declared beside a SheetView field. Every control field is declared WithEvents. That
' means any Handles clause in the class binds to whatever object the field currently holds.
' Assigning a new object to a field moves those handlers onto it.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain_HQS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as Nothing, and no code in this file assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlREQS As System.Windows.Forms.Panel
    ''' <summary>
    ''' The two dtpt fields are MaskedTextBox controls, but dtpREQSDelvDateFrom and
    ''' dtpREQSDelvDateTo are DateTimePickers. One letter separates two different control types for
    ''' the same date bounds, so check which type a name refers to before editing code that uses it.
    ''' </summary>
    Friend WithEvents dtptREQSDelvDateTo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtptREQSDelvDateFrom As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnREQSDetail As System.Windows.Forms.Button
    Friend WithEvents txtlREQSMadeBy As System.Windows.Forms.Label
    Friend WithEvents txtlREQSMadeOn As System.Windows.Forms.Label
    Friend WithEvents lblREQSMadeBy As System.Windows.Forms.Label
    Friend WithEvents dtpREQSDelvDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPartsDelvDateSepa As System.Windows.Forms.Label
    Friend WithEvents cmbREQSCodeNo As System.Windows.Forms.ComboBox
    Friend WithEvents txtREQSRemark As System.Windows.Forms.TextBox
    Friend WithEvents lblREQSRemark As System.Windows.Forms.Label
    Friend WithEvents txtREQSNo As System.Windows.Forms.TextBox
    Friend WithEvents lblREQSNo As System.Windows.Forms.Label
    Friend WithEvents lblREQSCodeNo As System.Windows.Forms.Label
    Friend WithEvents txtREQSDelivPort As System.Windows.Forms.TextBox
    Friend WithEvents lblREQSMadeOn As System.Windows.Forms.Label
    Friend WithEvents lblREQSDelivPort As System.Windows.Forms.Label
    Friend WithEvents lblPartsDelvDate As System.Windows.Forms.Label
    Friend WithEvents lblREQSTitle As System.Windows.Forms.Label
    Friend WithEvents btnREQSMenu As System.Windows.Forms.Button
    Friend WithEvents btnREQSPreview As System.Windows.Forms.Button
    Friend WithEvents btnREQSPrint As System.Windows.Forms.Button
    Friend WithEvents lblOrderSHIP As System.Windows.Forms.Label
    Friend WithEvents chkREQSDockUse As System.Windows.Forms.CheckBox
    Friend WithEvents optREQSRoutine As System.Windows.Forms.RadioButton
    Friend WithEvents optREQSUrgent As System.Windows.Forms.RadioButton
    Friend WithEvents dtpREQSDelvDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents sprORDERAssess As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprORDERAssess_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnREQSSelNo As System.Windows.Forms.Button
    Friend WithEvents lblXlsREQS As System.Windows.Forms.Label
    Friend WithEvents btnExportXls As System.Windows.Forms.Button
    Friend WithEvents btnImportXls As System.Windows.Forms.Button
    Friend WithEvents lblShip As System.Windows.Forms.Label
    Friend WithEvents pnlPARTS As System.Windows.Forms.Panel
    Friend WithEvents lblPartsTitle As System.Windows.Forms.Label
    Friend WithEvents btnPartsMenu As System.Windows.Forms.Button
    Friend WithEvents btnPartsPreview As System.Windows.Forms.Button
    Friend WithEvents btnPartsPrint As System.Windows.Forms.Button
    Friend WithEvents btnPartsFilter As System.Windows.Forms.Button
    Friend WithEvents btnPartsModify As System.Windows.Forms.Button
    Friend WithEvents sprHISTORY As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprHISTORY_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents sprSHIP As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSHIP_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents sprORDEROrder As FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' Unlike the other sheet fields, SheetView1 is not named after a grid, so its name alone does
    ''' not tie it to any FpSpread.
    ''' </summary>
    Friend WithEvents SheetView1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents sprAnnualRep As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprAnnualRep_Sheet1 As FarPoint.Win.Spread.SheetView

    ''' <summary>
    ''' Both flags start False, the Boolean default, until other code in the class sets them.
    ''' </summary>
    Private prv_clearFilterSkip As Boolean
    Private prv_KeyEventMapping As Boolean

    ''' <summary>
    ''' Starts as Nothing. VB's = comparison treats Nothing like an empty string, but member calls
    ''' such as Length on it would throw.
    ''' </summary>
    Private cmnOldTabName As String

End Class
