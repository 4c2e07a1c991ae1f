' Fills an ActiveReports report from in-memory rows instead of a bound data source. DataInitialize
' declares the field names. The engine then calls FetchData once per row, and each call copies the
' next entry of arField into those fields until arFCnt entries are used. The constructor replaces
' label captions with Japanese text when LANG is 1, and PageStart numbers pages.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class arREQSQuotOrdrList
	Inherits DataDynamics.ActiveReports.ActiveReport

	''' <summary>
	''' Read cursor into arField, kept across FetchData calls; it starts at 0 and is only
	''' incremented, so one report instance walks the rows once.
	''' </summary>
	Dim cDataCnt As Integer = 0
    ''' <summary>
    ''' Running page count advanced by PageStart.
    ''' </summary>
    Dim cPage As Integer = 0
    Dim cEquip As String = ""

	Public Sub New()
		MyBase.New()

		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'日本語対応
		If glbAppInfo.LANG = 1 Then
			'コード番号 : 
			setJText(lblCodeNo, "コード番号 : ", True, 0.0F)
			'要求番号 : 
			setJText(lblREQSNo, "要求番号 : ", True, 0.0F)
			'発注番号 : 
			setJText(lblOrderNo, "発注番号 : ", True, 0.0F)
			'G : ○純正品 ●汎用品 
			setJText(lblGenuineDesc, "G : ○純正品 ●汎用品", True, 0.0F)
			'メーカーコード
			setJText(lblPartsCode, "メーカーコード", True, 0.0F)
			'図面番号
			setJText(lblDrawingNo, "図面番号", True, 0.0F)
			'備考 : 
			setJText(lblRemark, "備考 : ", True, 0.0F)
			'が付いている場合、本船または本社からのコメントがあります。
			setJText(lblNote, "が付いている場合、本船または本社からのコメントがあります。", True, 0.0F)
			'緊急
			setJText(lblUgent, "緊急", True, 0.0F)
			'常時
			setJText(lblRoutine, "常時", True, 0.0F)
			'ドック使用
			setJText(chkDockUse, "ドック使用", True, 0.0F)
			'受領日 : 
			setJText(lblDELIVDate, "受領日 : ", True, 0.0F)
			'受領港 : 
			setJText(lblDelivPort, "受領港 : ", True, 0.0F)
			'作成日
			setJText(lblMadeOn, "作成日", True, 0.0F)
			'作成者 : 
			setJText(lblMadeBy, "作成者 : ", True, 0.0F)
			'査定日 : 
			setJText(lblAssessedOn, "査定日 : ", True, 0.0F)
			'査定者 : 
			setJText(lblAssessedBy, "査定者 : ", True, 0.0F)

			'コード
			setJText(lblCode, "コード", True, 0.0F)
			'機器名称
			setJText(lblEquipment, "機器名称", True, 0.0F)
			'部品名称
			setJText(lblParts, "部品名称", True, 0.0F)
			'査定数
			setJText(lblASSESS, "査定数", True, 0.0F)
			'単位 
			setJText(lblUnit, "単位", True, 0.0F)
		End If
	End Sub

	Private Sub arREQSQuotOrdrList_DataInitialize(sender As Object, e As EventArgs) Handles MyBase.DataInitialize

        Fields.Add("Comment")
        Fields.Add("Equipment")
        Fields.Add("Parts")
        Fields.Add("Equipment_Name")
        Fields.Add("Parts_Name")
        Fields.Add("ASSESS")
        Fields.Add("Unit")
        Fields.Add("GenuineType")
        Fields.Add("Parts_Code")
        Fields.Add("Drawing_No")

        ' Ten numbered triples, CHK1 to TORDR10, which the loop in FetchData fills from zero-based
        ' index i - 1.
        For i As Integer = 1 To 10
            Fields.Add("CHK" & CStr(i))
            Fields.Add("ORDR" & CStr(i))
            Fields.Add("TORDR" & CStr(i))
        Next

    End Sub

    Private Sub arREQSQuotOrdrList_FetchData(sender As Object, eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' With arFCnt of 3, calls at cDataCnt 0, 1 and 2 emit rows, and the fourth sets EOF; an
        ' arFCnt of 0 gives an empty report.
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If

        Fields("Comment").Value = arField(cDataCnt).Comment
        Fields("Equipment").Value = arField(cDataCnt).Equipment
        Fields("Parts").Value = arField(cDataCnt).Parts
        Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
        Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
        Fields("ASSESS").Value = arField(cDataCnt).Assess
        Fields("Unit").Value = arField(cDataCnt).Unit
        Fields("GenuineType").Value = arField(cDataCnt).GenuineType
        Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
        Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No

        ' Suffix 1 maps to element 0, so each row's chk, ordr and tordr arrays need at least ten
        ' entries.
        For i As Integer = 1 To 10
            Fields("CHK" & CStr(i)).Value = arField(cDataCnt).chk(i - 1)
            Fields("ORDR" & CStr(i)).Value = arField(cDataCnt).ordr(i - 1)
            Fields("TORDR" & CStr(i)).Value = arField(cDataCnt).tordr(i - 1)
        Next

        ' Advance before returning EOF False so the next fetch reads the following row.
        cDataCnt += 1
        eArgs.EOF = False

    End Sub

    Private Sub arREQSQuotOrdrList_PageStart(sender As Object, e As EventArgs) Handles MyBase.PageStart
        ' Incremented before display, so the first page shows 1.
        cPage = cPage + 1
        lblPAGE.Text = cPage.ToString()
    End Sub

End Class
