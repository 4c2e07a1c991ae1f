' Feeds an ActiveReports report from rows held outside the class in arField, with arFCnt giving
' the number of rows. DataInitialize registers the unbound fields, then the engine calls FetchData
' once per row until it sets EOF. cDataCnt is the cursor shared across those calls. PageStart
' numbers the pages, and the constructor swaps captions to Japanese when LANG is 1.
Imports DataDynamics.ActiveReports

Partial Public Class arREQSQuotOrdrList_IDE
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index of the next arField row to bind. It starts at 0 and only FetchData advances it.
    ''' </summary>
    Private cDataCnt As Integer = 0
    Private cPage As Integer = 0
    Private cEquip As String = ""

    Public Sub New()
        InitializeComponent()

        ' Only LANG 1 changes the captions; in every other case the designer text stays as it is.
        If glbAppInfo.LANG = 1 Then
            Call setJText(lblCodeNo, "コード番号. : ", True, 0F)
            Call setJText(lblREQSNo, "要求番号. : ", True, 0F)
            Call setJText(lblOrderNo, "発注番号 : ", True, 0F)

            Call setJText(lblGenuineDesc, "G : ○純正品 ●汎用品", True, 0F)
            Call setJText(lblRemark, "備考 : ", True, 0F)
            Call setJText(lblNote, "が付いている場合、本船または本社からのコメントがあります。", True, 0F)
            Call setJText(lblUgent, "緊急", True, 0F)
            Call setJText(lblRoutine, "常時", True, 0F)
            Call setJText(chkDockUse, "ドック使用", True, 0F)
            Call setJText(lblDELIVDate, "受領日 : ", True, 0F)
            Call setJText(lblDelivPort, "受領港 : ", True, 0F)
            Call setJText(lblMadeOn, "作成日", True, 0F)
            Call setJText(lblMadeBy, "作成者 : ", True, 0F)
            Call setJText(lblAssessedOn, "査定日 : ", True, 0F)
            Call setJText(lblAssessedBy, "査定者 : ", True, 0F)
            Call setJText(lblCode, "コード", True, 0F)
            Call setJText(lblEquipment, "機器名称", True, 0F)
            Call setJText(lblParts, "部品名称", True, 0F)
            Call setJText(lblASSESS, "査定数", True, 0F)
            Call setJText(lblUnit, "単位", True, 0F)
        End If

    End Sub

    ''' <summary>
    ''' Runs before any FetchData call, so the names registered here must match the keys FetchData
    ''' assigns.
    ''' </summary>
    Private Sub arREQSQuotOrdrList_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize

        Me.Fields.Add("Comment")
        Me.Fields.Add("Equipment")
        Me.Fields.Add("Parts")
        Me.Fields.Add("Equipment_Name")
        Me.Fields.Add("Parts_Name")
        Me.Fields.Add("ASSESS")
        Me.Fields.Add("Unit")
        Me.Fields.Add("GenuineType")

        ' Registers ten column sets, CHK1..CHK10, ORDR1..ORDR10 and TORDR1..TORDR10.
        For i As Integer = 1 To 10

            Me.Fields.Add("CHK" & i)
            Me.Fields.Add("ORDR" & i)
            Me.Fields.Add("TORDR" & i)
        Next

    End Sub


    Private Sub arREQSQuotOrdrList_FetchData(sender As Object, eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Ends the data once every row is consumed. When arFCnt is 0, the report receives no rows.
        If cDataCnt >= arFCnt Then

            eArgs.EOF = True
            Return

        End If

        Me.Fields("Comment").Value = arField(cDataCnt).Comment
        Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
        Me.Fields("Parts").Value = arField(cDataCnt).Parts
        Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
        Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
        Me.Fields("ASSESS").Value = arField(cDataCnt).Assess
        Me.Fields("Unit").Value = arField(cDataCnt).Unit
        Me.Fields("GenuineType").Value = arField(cDataCnt).GenuineType

        ' Field suffixes are 1-based and the arrays are 0-based, so CHK1 takes chk(0) and CHK10
        ' takes chk(9).
        For i As Integer = 1 To 10

            Me.Fields("CHK" & i).Value = arField(cDataCnt).chk(i - 1)
            Me.Fields("ORDR" & i).Value = arField(cDataCnt).ordr(i - 1)
            Me.Fields("TORDR" & i).Value = arField(cDataCnt).tordr(i - 1)
        Next

        ' Moves the cursor so the next call binds the following row.
        cDataCnt += 1

        eArgs.EOF = False

    End Sub

    Private Sub arREQSQuotOrdrList_PageStart(sender As Object, e As EventArgs) Handles Me.PageStart
        ' Counts pages as they start, so the first page shows 1.
        cPage += 1
        Me.lblPAGE.Text = cPage.ToString
    End Sub

End Class
