' Maps an export template file name to a numeric layout type and routes spreadsheet import and
' export to the handler for that layout. setType must run before Import or Export, because both
' branch on m_Type, which starts at 0. While m_Type is 0, neither method calls a handler and both
' return True, so an unrecognised template looks like a success to callers. The properties read
' and write shared settings (debug flag, system type, image and attachment paths, company,
' address, phone/fax) that are held in module-level fields.
Option Compare Text
Option Strict Off
Option Explicit On

Imports log4net
Imports FarPoint.Win.Spread

Public Class clsRequisCtrl

#Region " モジュールレベル変数定義 "
  ''' <summary>
  ''' Layout number from 0 to 9, written only by setType and read by Import and Export; 0 means no
  ''' template matched.
  ''' </summary>
  Private m_Type As Short = 0

#End Region
#Region " クラス内定数定義 "
  ''' <summary>
  ''' Logger named after the declaring type, used for the BEGIN/END trace lines in each method.
  ''' </summary>
  Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#End Region
#Region " プロパティ(common) "
  '==============================================================================
  ' NAME      p_debug 
  ' RETN      なし
  ' FNCS      なし
  '==============================================================================
  Public Property p_debug() As Boolean
    'Get
    Get
      ' Each property below is a plain pass-through to its backing field, with no validation or
      ' conversion on either get or set.
      p_debug = m_debug
    End Get
    'set
    Set(value As Boolean)
      m_debug = value
    End Set
  End Property
  '==============================================================================
  ' NAME      p_Systype 
  ' RETN      なし
  ' FNCS      なし
  '==============================================================================
  Public Property p_Systype() As Short
    'Get
    Get
      p_Systype = m_Systype
    End Get
    'set
    Set(value As Short)
      m_Systype = value
    End Set
  End Property
  '==============================================================================
  ' NAME      p_ImagehPath 
  ' RETN      なし
  ' FNCS      なし
  '==============================================================================
  Public Property p_ImagehPath() As String
    'Get
    Get
      ' The property name and its backing field are spelled differently, so search for m_Imagepath
      ' when tracing where the image path is used.
      p_ImagehPath = m_Imagepath
    End Get
    'set
    Set(value As String)
      m_Imagepath = value
    End Set
  End Property
  '==============================================================================
  ' NAME      p_AttachPath 
  ' RETN      なし
  ' FNCS      なし
  '==============================================================================
  Public Property p_AttachPath() As String
    'Get
    Get
      p_AttachPath = m_Attachpath
    End Get
    'set
    Set(value As String)
      m_Attachpath = value
    End Set
  End Property
  '==============================================================================
  ' NAME      p_Company 
  ' RETN      なし
  ' FNCS      なし
  '==============================================================================
  Public Property p_Company() As String
    'Get
    Get
      p_Company = m_Company
    End Get
    'set
    Set(value As String)
      m_Company = value
    End Set
  End Property
  '==============================================================================
  ' NAME      p_Address 
  ' RETN      なし
  ' FNCS      なし
  '==============================================================================
  Public Property p_Address() As String
    'Get
    Get
      p_Address = m_Address
    End Get

    'set
    Set(value As String)
      m_Address = value
    End Set
  End Property
  '==============================================================================
  ' NAME      p_TelFax  
  ' RETN      なし
  ' FNCS      なし
  '==============================================================================
  Public Property p_TelFax() As String
    'Get
    Get
      p_TelFax = m_TelFax
    End Get

    'set
    Set(value As String)
      m_TelFax = value
    End Set
  End Property

#End Region
#Region " プロパティ(IMPORT/EXPORT) "
#End Region
#Region " 方法 "
  '==============================================================================
  ' NAME      setType
  '==============================================================================
  Public Sub setType(ByVal p_Template As String)

    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    ' Matching is case-insensitive: ToUpper is applied here, and Option Compare Text also applies,
    ' so "exportTemplate2.xls" gives type 2. The whole string must equal a case value, so a value
    ' that includes a directory falls through to Case Else.
    Select Case p_Template.ToUpper
      ' Each layout accepts two spellings, a numbered name and a descriptive name; both give the
      ' same type.
      Case "EXPORTTEMPLATE1.XLS", "EXPORTTEMPLATE.XLS"
        m_Type = 1
      Case "EXPORTTEMPLATE2.XLS", "EXPORTTEMPLATE_UNIX.XLS"
        m_Type = 2
      Case "EXPORTTEMPLATE3.XLS", "EXPORTTEMPLATE_EVMELIN.XLS"
        m_Type = 3
      Case "EXPORTTEMPLATE4.XLS", "EXPORTTEMPLATE_MIMERIA.XLS"
        m_Type = 4
      Case "EXPORTTEMPLATE5.XLS", "EXPORTTEMPLATE_QUADAVEX.XLS"
        m_Type = 5
      Case "EXPORTTEMPLATE6.XLS", "EXPORTTEMPLATE_TELDARA.XLS"
        m_Type = 6
      Case "EXPORTTEMPLATE7.XLS", "EXPORTTEMPLATE_PELNEFEN.XLS"
        m_Type = 7
      Case "EXPORTTEMPLATE8.XLS", "EXPORTTEMPLATE_BRADAVIO.XLS"
        m_Type = 8
      ' Template 9 is given type 7, so it is read and written by Import7 and Export7, the same
      ' handlers as template 7.
      Case "EXPORTTEMPLATE9.XLS", "EXPORTTEMPLATE_PELDENOR.XLS"
        m_Type = 7     ' とりあえず
      ' Template 10 takes type 9; type numbers stop following template numbers after this point.
      Case "EXPORTTEMPLATE10.XLS", "EXPORTTEMPLATE_IDE.XLS"
        m_Type = 9
      Case Else
        ' An unknown name resets the type to 0, so a type from an earlier setType call does not
        ' remain after a bad name.
        m_Type = 0
    End Select

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

  End Sub
  '==============================================================================
  ' NAME      Import
  '==============================================================================
  Public Function Import(ByVal p_Book As FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String) As Boolean

    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    ' Defaults to True so that type 0, which has no Case, returns success without touching the
    ' sheet.
    Import = True

    Select Case m_Type
      Case 1
        ' Each handler gets the same sheet, file name and date format, and its Boolean result
        ' becomes the return value.
        Import = Import1(p_Book, p_Fname, p_DateFmt)
      Case 2
        Import = Import2(p_Book, p_Fname, p_DateFmt)
      Case 3
        Import = Import3(p_Book, p_Fname, p_DateFmt)
      Case 4
        Import = Import4(p_Book, p_Fname, p_DateFmt)
      Case 5
        Import = Import5(p_Book, p_Fname, p_DateFmt)
      Case 6
        Import = Import6(p_Book, p_Fname, p_DateFmt)
      Case 7
        Import = Import7(p_Book, p_Fname, p_DateFmt)
      Case 8
        Import = Import8(p_Book, p_Fname, p_DateFmt)
      Case 9
        Import = Import9(p_Book, p_Fname, p_DateFmt)
    End Select

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

  End Function
  '==============================================================================
  ' NAME      Export
  '==============================================================================
  Public Function Export(ByVal p_Book As FpSpread, ByVal p_Fname As String, ByVal p_DateFmt As String, Optional ByVal p_Request As Short = 0) As Boolean

    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    ' Same default as Import: with type 0 nothing is written and True is returned.
    Export = True
    ' p_Request is passed on only for types 8 and 9; the other handlers never receive it, so its
    ' value has no effect for them.
    Select Case m_Type
      Case 1
        Export = Export1(p_Book, p_Fname, p_DateFmt)
      Case 2
        Export = Export2(p_Book, p_Fname, p_DateFmt)
      Case 3
        Export = Export3(p_Book, p_Fname, p_DateFmt)
      Case 4
        Export = Export4(p_Book, p_Fname, p_DateFmt)
      Case 5
        Export = Export5(p_Book, p_Fname, p_DateFmt)
      Case 6
        Export = Export6(p_Book, p_Fname, p_DateFmt)
      Case 7
        Export = Export7(p_Book, p_Fname, p_DateFmt)
      Case 8
        ' Type 8 is the first layout that takes the request value, e.g. Export(book, name, fmt, 2)
        ' passes 2 on to Export8.
        Export = Export8(p_Book, p_Fname, p_DateFmt, p_Request)
      Case 9
        Export = Export9(p_Book, p_Fname, p_DateFmt, p_Request)
    End Select

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

  End Function
#End Region

End Class
