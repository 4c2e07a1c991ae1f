' Partial Windows form class holding cleanup and shared fields for the parts-detail form: Dispose
' releases the designer's component container before the base form, six DataTable fields back the
' inventory-department category combo boxes, a string keeps the earlier parts code, and a shared
' logger serves every instance.
Option Strict

Imports System
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports log4net

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The components container is only disposed on an explicit Dispose call (disposing
            ' True), and only when the designer actually created it.
            If disposing AndAlso Not components Is Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form still releases its handles even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '-- cmbComboBoxの内容を変更後、cmbDTのサイズを再設定する
    Dim cmbDT1 As DataTable                                 ' 在庫管理部門 装備品等種類１
    Dim cmbDT2 As DataTable                                 ' 在庫管理部門 装備品等種類２
    Dim cmbDT3 As DataTable                                 ' 在庫管理部門 装備品等種類３
    Dim cmbDT4 As DataTable                                 ' 在庫管理部門 品目分類１
    Dim cmbDT5 As DataTable                                 ' 在庫管理部門 品目分類２
    Dim cmbDT6 As DataTable                                 ' 在庫管理部門 品目分類３

    '「履歴」削除で部品コードを無効扱いにする
    Private OldPartsCode As String

    ''' <summary>
    ''' Reflection supplies this class's type, so log entries are named after frmPartsDetail.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

End Class
