Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports SPICS.clsCommon

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType

Imports SPICS.clsConst

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form
#Region "変数宣言"
    ''' <summary>
    ''' This is typed as Object, so with Option Strict Off its member calls are late-bound. A
    ''' missing member fails at run time instead of at compile time.
    ''' </summary>
    Private prv_BlinkObj As Object '点滅オブジェクトを格納するグローバル変数
#End Region

    ''' <summary>
    ''' Components added to this container are disposed when the container is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtlDELIVMadeBy As System.Windows.Forms.Label
    Friend WithEvents txtlDELIVMadeOn As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared WithEvents, so any method whose Handles clause names one of these fields is
    ''' attached when the field is assigned and detached when the field is reassigned or set to
    ''' Nothing.
    ''' </summary>
    Friend WithEvents pnlARPT As System.Windows.Forms.Panel
    Friend WithEvents lbltARPTMadeBy As System.Windows.Forms.Label
    Friend WithEvents lbltARPTMadeOn As System.Windows.Forms.Label
    Friend WithEvents lblARPTMadeBy As System.Windows.Forms.Label
    Friend WithEvents lblARPTMadeOn As System.Windows.Forms.Label
    Friend WithEvents lblARPTPeriodTo As System.Windows.Forms.Label
    Friend WithEvents lblARPTPeriodFrom As System.Windows.Forms.Label
    Friend WithEvents lblARPTPeriodSepa As System.Windows.Forms.Label
    ''' <summary>
    ''' Each button's Click handlers follow the field, not the control instance: replacing the
    ''' Button object in this field moves every Handles-bound handler to the new instance.
    ''' </summary>
    Friend WithEvents btnARPTPeriod As System.Windows.Forms.Button
    Friend WithEvents lblARPTTitle As System.Windows.Forms.Label
    Friend WithEvents btnARPTMenu As System.Windows.Forms.Button
    Friend WithEvents btnARPTPreview As System.Windows.Forms.Button
    Friend WithEvents btnARPTPrint As System.Windows.Forms.Button
    Friend WithEvents btnARPTFilter As System.Windows.Forms.Button
    Friend WithEvents btnARPTSearch As System.Windows.Forms.Button
    Friend WithEvents lblARPTSHIP As System.Windows.Forms.Label
    Friend WithEvents pnlARPTGTotal As System.Windows.Forms.Panel
    Friend WithEvents lblARPTGTotal As System.Windows.Forms.Label
    Friend WithEvents lbltARPTGTotal As System.Windows.Forms.Label
    ''' <summary>
    ''' A TabControl shows one TabPage at a time, but the controls on a page that isn't selected
    ''' still exist, so code can fill or read them before the user switches tabs.
    ''' </summary>
    Friend WithEvents tabMasterList As System.Windows.Forms.TabControl
    Friend WithEvents tabEquip As System.Windows.Forms.TabPage
    Friend WithEvents tabStore As System.Windows.Forms.TabPage
    Friend WithEvents pnlMaster As System.Windows.Forms.Panel
    Friend WithEvents lblMASTERTitle As System.Windows.Forms.Label
    Friend WithEvents btnMasterMenu As System.Windows.Forms.Button
    Friend WithEvents btnMasterPreview As System.Windows.Forms.Button
    Friend WithEvents btnMasterPrint As System.Windows.Forms.Button
    Friend WithEvents btnMasterDelete As System.Windows.Forms.Button
    Friend WithEvents btnMasterAppend As System.Windows.Forms.Button
    Friend WithEvents btnMasterModify As System.Windows.Forms.Button
    Friend WithEvents lblMasterSHIP As System.Windows.Forms.Label
    ''' <summary>
    ''' The FpSpread is the visible control, while the SheetView field points at one of its sheets;
    ''' cell values, row counts and column settings are read and changed through the SheetView
    ''' field, not through the control itself.
    ''' </summary>
    Friend WithEvents sprMasterEquip As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprMasterEquip_Sheet1 As FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' This pair follows the same FpSpread and SheetView split as the pair above, so the two grids
    ''' keep their data separately and each must be updated on its own.
    ''' </summary>
    Friend WithEvents sprMasterStore As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprMasterStore_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlMenu3 As System.Windows.Forms.Panel
    Friend WithEvents grpIMPEXPH As System.Windows.Forms.GroupBox
    Friend WithEvents pnlIMPEXPH As System.Windows.Forms.Panel
    ''' <summary>
    ''' Here the same split applies again: rows for this grid are added through sprIMPEXPH_Sheet1,
    ''' not sprIMPEXPH.
    ''' </summary>
    Friend WithEvents sprIMPEXPH As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprIMPEXPH_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlMenu4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' As a Label, this shows text but takes no input, so it only changes when code assigns its
    ''' Text.
    ''' </summary>
    Friend WithEvents lblIEHReccnt As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread. Its handler may update controls
    ''' directly, but the form stops responding while the handler runs.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
