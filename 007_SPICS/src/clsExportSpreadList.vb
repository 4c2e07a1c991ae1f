Imports log4net
Imports FarPoint.Win.Spread

''' <summary>
''' 一覧(スプレッド)の Excel 出力の共通処理
''' Writes what a list spread shows (its header rows, then its rows, visible columns only) to a new
''' workbook: one sheet named after the list's title. Numbers stay numbers, other cells are
''' written as the text the list shows.
''' </summary>
Public MustInherit Class clsExportSpreadList

    ''' <summary>
    ''' The logger is shared and named after this base type, so every subclass logs under the same
    ''' logger.
    ''' </summary>
    Protected Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Protected m_Spread As FpSpread
    Protected m_Title As String

    ''' <summary>
    ''' Protected, so only subclasses supply the spread and the sheet name.
    ''' </summary>
    Protected Sub New(ByVal aSpread As FpSpread, ByVal aTitleName As String)
        m_Spread = aSpread
        m_Title = aTitleName
    End Sub

    ''' <summary>
    ''' Excel ファイルの作成
    ''' </summary>
    ''' <param name="aFileName">出力ファイル名(.xls)</param>
    ''' <returns>True:成功 False:失敗</returns>
    Public Function ExportExcel(ByVal aFileName As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' Only the first sheet of the spread is exported.
            Dim src As SheetView = m_Spread.Sheets(0)
            Dim book As New FpSpread
            book.Sheets.Count = 1
            Dim dst As SheetView = book.Sheets(0)
            dst.SheetName = m_Title

            '出力する列（表示列のみ）
            Dim cols As New List(Of Integer)
            For iCol As Integer = 0 To src.ColumnCount - 1
                ' cols maps each output column to a source column. With columns 0, 2 and 5
                ' visible, output columns 0, 1 and 2 read source columns 0, 2 and 5.
                If src.Columns(iCol).Visible Then cols.Add(iCol)
            Next

            Dim hRows As Integer = src.ColumnHeader.RowCount
            ' Header rows come first, so data row r goes to output row hRows + r.
            dst.RowCount = hRows + src.RowCount
            dst.ColumnCount = cols.Count

            For iCol As Integer = 0 To cols.Count - 1
                'ヘッダー
                For iRow As Integer = 0 To hRows - 1
                    dst.SetValue(iRow, iCol, src.ColumnHeader.Cells(iRow, cols(iCol)).Text)
                Next
                '明細
                For iRow As Integer = 0 To src.RowCount - 1
                    Dim v As Object = src.GetValue(iRow, cols(iCol))
                    ' Strings and Booleans are excluded because IsNumeric accepts "0123" and True.
                    ' Those cells, and Nothing, take the displayed text, so a code such as 0123
                    ' keeps its leading zero.
                    If v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is Boolean AndAlso IsNumeric(v) Then
                        dst.SetValue(hRows + iRow, iCol, v)
                    Else
                        dst.SetValue(hRows + iRow, iCol, src.Cells(iRow, cols(iCol)).Text)
                    End If
                Next
                ' Widths are copied for each output column from its matching source column.
                dst.Columns(iCol).Width = src.Columns(cols(iCol)).Width
            Next

            ' A failed save returns False without throwing an exception, and the END trace is then
            ' not written.
            If Not book.SaveExcel(aFileName, FarPoint.Excel.ExcelSaveFlags.NoFlagsSet) Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End If
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            ' Every exception is logged and turned into False, so callers only need to check the
            ' result.
            Return False
        End Try

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

End Class
