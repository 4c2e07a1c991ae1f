Partial Public Class arREQSQuotOrdrList_IDE
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private WithEvents lblShortageMark As DataDynamics.ActiveReports.Label
    Private WithEvents lblComment As DataDynamics.ActiveReports.Label        'コメント
    Private WithEvents lblNote As DataDynamics.ActiveReports.Label
    Private WithEvents lblShipName As DataDynamics.ActiveReports.Label
    Private WithEvents lblHeader As DataDynamics.ActiveReports.Label
    Private WithEvents lblPrintDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompany As DataDynamics.ActiveReports.Label
    Private WithEvents lblCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblEquipment As DataDynamics.ActiveReports.Label               'System/Name
    Private WithEvents lblParts As DataDynamics.ActiveReports.Label                   'Parts/Name
    Private WithEvents lblASSESS As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp1 As DataDynamics.ActiveReports.Label        'Supp1
    Private WithEvents lblCurr1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate1 As DataDynamics.ActiveReports.Label        'Rate1
    Private WithEvents lblDelivPort As DataDynamics.ActiveReports.Label
    Private WithEvents lblCodeNo As DataDynamics.ActiveReports.Label
    Private WithEvents txtDelivPort As DataDynamics.ActiveReports.TextBox    'Deliver Port
    Private WithEvents txtCodeNo As DataDynamics.ActiveReports.TextBox       'Code No
    Private WithEvents lblMadeBy As DataDynamics.ActiveReports.Label         'Made By
    Private WithEvents txtMadeBy As DataDynamics.ActiveReports.TextBox       'Made By
    Private WithEvents lblMadeOn As DataDynamics.ActiveReports.Label         'Made On
    Private WithEvents txtMadeOn As DataDynamics.ActiveReports.TextBox       'Made On
    Private WithEvents lblDELIVDate As DataDynamics.ActiveReports.Label      'Delivery Date
    Private WithEvents txtDELIVFrom As DataDynamics.ActiveReports.TextBox    'Delivery Date From
    Private WithEvents lblAssessedOn As DataDynamics.ActiveReports.Label     'Assessed On
    Private WithEvents txtAssessedOn As DataDynamics.ActiveReports.TextBox   'Assessed On
    Private WithEvents lblAssessedBy As DataDynamics.ActiveReports.Label     'Assessed By
    Private WithEvents txtAssessedBy As DataDynamics.ActiveReports.TextBox   'Assessed By
    Private WithEvents lblSepa As DataDynamics.ActiveReports.Label           '～
    Private WithEvents txtDELIVTo As DataDynamics.ActiveReports.TextBox      'Delivery Date To
    Private WithEvents lblREQSNo As DataDynamics.ActiveReports.Label         'REQS No
    Private WithEvents txtREQSNo As DataDynamics.ActiveReports.TextBox       'REQS No
    Private WithEvents lblRemark As DataDynamics.ActiveReports.Label
    Private WithEvents txtRemark As DataDynamics.ActiveReports.TextBox
    Private WithEvents chkDockUse As DataDynamics.ActiveReports.CheckBox
    Private WithEvents lblUgent As DataDynamics.ActiveReports.Label
    Private WithEvents lblRoutine As DataDynamics.ActiveReports.Label
    Private WithEvents optlUrgent As DataDynamics.ActiveReports.Label
    Private WithEvents optlRoutine As DataDynamics.ActiveReports.Label
    Private WithEvents lblAdmax As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtComment As DataDynamics.ActiveReports.TextBox   'コメント
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtEquipment_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtAssess As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtUnit As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtOrdr1 As DataDynamics.ActiveReports.TextBox
    Private WithEvents chk1 As DataDynamics.ActiveReports.CheckBox
    Private WithEvents lblSupp2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp4 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr4 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate4 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp5 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr5 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate5 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp6 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr6 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate6 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp7 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr7 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate7 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp8 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr8 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate8 As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupp9 As DataDynamics.ActiveReports.Label
    Private WithEvents lblCurr9 As DataDynamics.ActiveReports.Label
    Private WithEvents lblRate9 As DataDynamics.ActiveReports.Label
End Class
