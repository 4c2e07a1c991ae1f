Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient


Partial Public Class dlgImport_HQS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one SQL statement that writes the current p_drS row into table p_tblN: an INSERT when
    ''' p_drD has no row, otherwise an UPDATE that matches on the p_idxF column. Both branches walk
    ''' p_drS's columns in order, so every written column and its value stay in step. The supplier,
    ''' order date, unit price, discount rate and CBOX columns are never written, and the p_idxP
    ''' column is skipped in both statements. The caller must have p_drS already on a row, and this
    ''' method advances p_drD by one Read.
    ''' </summary>
    Private Function makeExecuteSQLForORDR(p_drS As System.Data.IDataReader, p_drD As System.Data.IDataReader, p_tblN As String, p_idxP As String, p_idxF As String) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim N As Integer, iFld As String
        Dim v As String

        ' The single Read on p_drD decides the branch: any row at all means the record already
        ' exists and an UPDATE is built.
        If Not p_drD.Read() Then
            v = "INSERT INTO " & p_tblN & " ("
            For N = 0 To p_drS.FieldCount - 1
                iFld = p_drS.GetName(N)
                Select Case iFld.ToUpper()
                    Case "ORDER_SUPPLIER_NO", "ORDER_DATE", "ORDER_SUPPLIER_CODE", _
                            "UNIT_PRICE_01", "DISCOUNT_RATE_01", "UNIT_PRICE_02", "DISCOUNT_RATE_02", "UNIT_PRICE_03", "DISCOUNT_RATE_03", "UNIT_PRICE_04", "DISCOUNT_RATE_04", "UNIT_PRICE_05", "DISCOUNT_RATE_05", _
                            "UNIT_PRICE_06", "DISCOUNT_RATE_06", "UNIT_PRICE_07", "DISCOUNT_RATE_07", "UNIT_PRICE_08", "DISCOUNT_RATE_08", "UNIT_PRICE_09", "DISCOUNT_RATE_09", "UNIT_PRICE_10", "DISCOUNT_RATE_10", _
                            "CBOX_01", "CBOX_02", "CBOX_03", "CBOX_04", "CBOX_05", "CBOX_06", "CBOX_07", "CBOX_08", "CBOX_09", "CBOX_10"
                        Continue For
                    Case "MIN"
                        ' When DB_TYPE is 0 the MIN column is wrapped in square brackets, because
                        ' MIN is also an SQL aggregate name. Other database types get the name
                        ' bare.
                        If glbAppInfo.DB_TYPE = 0 Then
                            v = v & "[" & iFld & "]"
                        Else
                            v = v & iFld
                        End If
                    Case p_idxP.ToUpper() ' 資産コードは最後
                        Continue For
                    Case Else
                        v = v & iFld
                End Select
                v = v & ", "
            Next
            ' Drops the trailing ", " left after the last column. For example, "INSERT INTO T (A,
            ' B, " becomes "INSERT INTO T (A, B) VALUES (".
            v = v.Substring(0, v.Length - 2) & ") VALUES ("
            ' This second pass skips exactly the columns the first pass skipped, so each value
            ' lands under its own column name.
            For N = 0 To p_drS.FieldCount - 1
                iFld = p_drS.GetName(N)
                Select Case iFld.ToUpper
                    Case "ORDER_SUPPLIER_NO", "ORDER_DATE", "ORDER_SUPPLIER_CODE", _
                            "UNIT_PRICE_01", "DISCOUNT_RATE_01", "UNIT_PRICE_02", "DISCOUNT_RATE_02", "UNIT_PRICE_03", "DISCOUNT_RATE_03", "UNIT_PRICE_04", "DISCOUNT_RATE_04", "UNIT_PRICE_05", "DISCOUNT_RATE_05", _
                            "UNIT_PRICE_06", "DISCOUNT_RATE_06", "UNIT_PRICE_07", "DISCOUNT_RATE_07", "UNIT_PRICE_08", "DISCOUNT_RATE_08", "UNIT_PRICE_09", "DISCOUNT_RATE_09", "UNIT_PRICE_10", "DISCOUNT_RATE_10", _
                            "CBOX_01", "CBOX_02", "CBOX_03", "CBOX_04", "CBOX_05", "CBOX_06", "CBOX_07", "CBOX_08", "CBOX_09", "CBOX_10"
                        Continue For
                    ' COMPANY_ID and SHIP_ID come from the application globals rather than the
                    ' source row, so inserted rows always belong to the current company and ship.
                    Case "COMPANY_ID"
                        v = v & glbCompanyID.ToString
                    Case "SHIP_ID"
                        v = v & glbAppInfo.SHIP_ID.ToString
                    ' ASSES is filled from the source's ORDR column, not from an ASSES value in
                    ' the source. A null becomes whatever NULLToZERO returns.
                    Case "ASSES"
                        v = v & NULLToZERO(p_drS.Item("ORDR"))
                    Case p_idxP.ToUpper() ' 資産コードは最後
                        Continue For
                    Case Else
                        ' Values are formatted by the source column's .NET type. Strings go
                        ' through DECODE_Str2 inside single quotes, DateTime goes through
                        ' DECODE_Date with argument 8, and everything else goes through
                        ' NULLToZERO.
                        Select Case p_drS.GetFieldType(N).Name
                            Case "String"
                                v = v & "'" & DECODE_Str2(p_drS.Item(iFld)) & "'"
                            Case "DateTime"
                                v = v & DECODE_Date(p_drS.Item(iFld), 8)
                            Case Else
                                v = v & NULLToZERO(p_drS.Item(iFld))
                        End Select
                End Select
                v = v & ", "
            Next
            v = v.Substring(0, v.Length - 2) & ");"
        Else
            v = "UPDATE " & p_tblN & " SET "
            For N = 0 To p_drS.FieldCount - 1
                iFld = p_drS.GetName(N)
                Select Case iFld.ToUpper
                    ' The scoping and key columns are left out of SET because they are fixed by
                    ' the WHERE clause, so an update never moves a row to another company, ship or
                    ' key.
                    Case "COMPANY_ID", "SHIP_ID", "DEPT_CODE", p_idxP.ToUpper(), p_idxF.ToUpper()
                        Continue For
                    Case "ORDER_SUPPLIER_NO", "ORDER_DATE", "ORDER_SUPPLIER_CODE", _
                            "UNIT_PRICE_01", "DISCOUNT_RATE_01", "UNIT_PRICE_02", "DISCOUNT_RATE_02", "UNIT_PRICE_03", "DISCOUNT_RATE_03", "UNIT_PRICE_04", "DISCOUNT_RATE_04", "UNIT_PRICE_05", "DISCOUNT_RATE_05", _
                            "UNIT_PRICE_06", "DISCOUNT_RATE_06", "UNIT_PRICE_07", "DISCOUNT_RATE_07", "UNIT_PRICE_08", "DISCOUNT_RATE_08", "UNIT_PRICE_09", "DISCOUNT_RATE_09", "UNIT_PRICE_10", "DISCOUNT_RATE_10", _
                            "CBOX_01", "CBOX_02", "CBOX_03", "CBOX_04", "CBOX_05", "CBOX_06", "CBOX_07", "CBOX_08", "CBOX_09", "CBOX_10"
                        Continue For
                    Case Else
                        ' MIN is quoted the same way as in the INSERT column list, so both
                        ' statements work on the same database type.
                        If iFld.ToUpper() = "MIN" Then
                            If glbAppInfo.DB_TYPE = 0 Then
                                v = v & "[" & iFld & "]="
                            Else
                                v = v & iFld & "="
                            End If
                        Else
                            v = v & iFld & "="
                        End If

                        Select Case iFld.ToUpper
                            Case "ASSES"
                                v = v & NULLToZERO(p_drS.Item("ORDR"))
                            Case Else
                                Select Case p_drS.GetFieldType(N).Name
                                    Case "String"
                                        v = v & "'" & DECODE_Str2(p_drS.Item(iFld)) & "'"
                                    Case "DateTime"
                                        v = v & DECODE_Date(p_drS.Item(iFld), 8)
                                    Case Else
                                        v = v & NULLToZERO(p_drS.Item(iFld))
                                End Select
                        End Select
                End Select
                v = v & ", "
            Next
            v = v.Substring(0, v.Length - 2)
            ' The update only touches rows of the current company and ship with DEPT_CODE 'E'. The
            ' line below may swap that filter.
            v = v & " WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E'"
            ' The key value is appended as it reads from p_drS, without quotes.
            v = v & " AND " & p_idxF & "=" & p_drS.Item(p_idxF) & ";"
            ' When INIT_DEPT is 0, Replace turns the department filter into DEPT_CODE<>'E'. This
            ' works because the exact text " AND DEPT_CODE='E'" was added only once, on the line
            ' above.
            If glbAppInfo.INIT_DEPT = 0 Then
                v = Replace(v, " AND DEPT_CODE='E'", " AND DEPT_CODE<>'E'")
            End If
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Both branches end the statement with a semicolon.
        Return v

    End Function

End Class
