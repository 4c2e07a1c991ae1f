' Sends an Excel export or import request to a numbered routine, chosen by the OPTION_FLAG5 option
' value and the requested mode, and reports whether that routine returned a nonzero result.
Imports log4net

Partial Module mdlExcelFunction
    Private ReadOnly log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#Region "---- Member Field Variable Zone ----"
    Private m_TargetZipFile As String
#End Region

    Public Function ExpImpOrderExcel(ByVal p_mode As Integer, ByVal aAutoMode As Boolean) As Byte
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim Ret As Boolean = False

        ' Option values other than TS or RS leave Ret False, and so do modes not listed below.
        Select Case CInt(mdlCommon.getOptionValue("OPTION_FLAG5"))
            Case ModuleID.TS
                Select Case CType(p_mode, CNS_MODE)
                    ' For TS, READFILE does nothing, so the function returns 0.
                    Case CNS_MODE.READFILE
                        'Nop
                    Case CNS_MODE.FTP
                        Ret = (ExportExcelFunction_0() <> 0) ' export
                End Select

            Case ModuleID.RS
                Select Case CType(p_mode, CNS_MODE)
                    Case CNS_MODE.FTP
                        Ret = (ExportExcelFunction_1(aAutoMode) <> 0)
                    Case CNS_MODE.READFILE
                        Ret = (ImportExcelFunction_1(aAutoMode) <> 0)
                End Select
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' CByte turns True into 255, so callers get 255 when the routine returned nonzero and 0
        ' otherwise.
        Return CByte(Ret)
    End Function

End Module
