''' <summary>
''' Builds a three-level tree of equipment codes from MM_EQUIPMENT rows, lets the user tick nodes,
''' and on OK turns the ticks into a filter expression written into the owning dlgFilter's
''' txtEquipCode before hiding itself. The constructor localizes the captions and fills the tree
''' once through setTreeView, so the tree reflects the data at construction time. AfterCheck pushes
''' a node's check state down to all its descendants. BeforeCheck stops a child from being unticked
''' while its parent stays ticked. MouseMove records whether the pointer is over a label so the
''' TreeViewEx control can drop double-clicks that land elsewhere.
''' </summary>
Public Class dlgCodeFilter

#Region "Constants, member variables, enums"
    ''' <summary> log4net </summary>
    Private Shared log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Private m_tvDoubleClick As Boolean  'dlgCodeFilter

#End Region

#Region "コンストラクタ/デストラクタ"
    '''************************************************************************************************
    ''' <summary>
    '''   コンストラクタ
    ''' </summary>
    '''************************************************************************************************
    Public Sub New()
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If glbAppInfo.LANG = eLANG.JP Then
            setJText(Me, "コード選択")
            setJText(btnCancel, "キャンセル")
        End If

        ' The tree is filled before the dialog is shown, and check boxes are switched on only
        ' after all nodes exist.
        Call setTreeView()

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
    End Sub
#End Region

#Region "イベントハンドラ"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim id1 As String() = New String() {}
        Dim id2 As String() = New String() {}
        Dim id3 As String() = New String() {}
        Dim filterString As String = ""

        ' A ticked node emits one clause and its subtree is skipped; deeper levels are examined
        ' only under unticked nodes.
        For Each nodeIn As TreeNode In Me.tviewEquip.Nodes
            ' Node text has the form "code | name" as built in setTreeView, so element 0, trimmed,
            ' is the code.
            id1 = Split(nodeIn.Text, "|")
            If nodeIn.Checked Then
                If filterString <> "" Then
                    filterString &= " OR "
                End If
                ' A prefix match, so it catches every code beginning with this one, e.g. 'A01%'
                ' matches A01 and A0102.
                filterString &= "(Equip_code LIKE '" & id1(0).Trim & "%')"
            Else
                For Each nodePm As TreeNode In nodeIn.Nodes
                    id2 = Split(nodePm.Text, "|")
                    If nodePm.Checked Then
                        If filterString <> "" Then
                            filterString &= " OR "
                        End If
                        ' Example: top node unticked, child A0102 and grandchild A0301 ticked
                        ' gives "(Equip_Code Like 'A0102%') OR (Equip_Code='A0301')".
                        filterString &= "(Equip_Code Like '" & id2(0).Trim & "%')"
                    Else
                        For Each nodeSM As TreeNode In nodePm.Nodes
                            id3 = Split(nodeSM.Text, "|")
                            If nodeSM.Checked Then
                                If filterString <> "" Then
                                    filterString &= " OR "
                                End If
                                ' Third-level nodes use an exact match rather than a prefix.
                                filterString &= "(Equip_Code='" & id3(0).Trim & "')"
                            End If
                        Next 'nodeSM
                    End If
                Next 'nodePM
            End If
        Next 'nodeIn

        ' Owner must be a dlgFilter or DirectCast throws; with nothing ticked the text is set to
        ' an empty string.
        DirectCast(Me.Owner, dlgFilter).txtEquipCode.Text = filterString

        ' Hiding rather than closing keeps the instance and its tick states for the next time it
        ' is shown.
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves the owner's text unchanged, but any ticks the user changed stay on the
        ' tree.
        Me.Hide()
    End Sub

    Private Sub tviewEquip_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tviewEquip.AfterCheck
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        ' Setting Checked on each child raises AfterCheck for that child in turn, so the change
        ' cascades through the whole subtree.
        For Each childnode As TreeNode In e.Node.Nodes
            childnode.Checked = e.Node.Checked
        Next

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
    End Sub

    Private Sub tviewEquip_BeforeCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tviewEquip.BeforeCheck
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        ' Top-level nodes have no parent to stay consistent with, so they may always change.
        If e.Node.Parent Is Nothing Then
#If DEBUG Then
            log.DebugFormat("[TRACE] Return {0} : {1}", eFRET.NG, System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
            Return
        End If

        ' Unticking a parent is still allowed because AfterCheck runs after the parent's state is
        ' already false, so each child's uncheck then passes this test.
        If e.Node.Checked Then
            If e.Node.Parent.Checked Then
                e.Cancel = True
            End If
        End If

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
    End Sub

#End Region

    ''***********************************************************************************
    ''   サブルーチン名　: setTreeView
    ''
    ''   機能　　　　　　: ツリービューに設定をする。
    ''***********************************************************************************
    Private Sub setTreeView()
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        Dim cmdDb As Object = Nothing
        Dim cmdDr As Object = Nothing
        Dim cnn As Object
        Dim dlist As DataTable = Nothing
        Dim strSQL As String

        ' Layout is suspended while many nodes are added and resumed after the Finally block.
        Me.tviewEquip.SuspendLayout()

        ' データベースOPEN
        cnn = openDatabase(glbCNN_CMNDB)
        Try

        ' コマンドオブジェクトへの接続オブジェクトの設定
        setCommandObj(cmdDb, cnn, "")

        '--- SQL 作成
        strSQL = "SELECT * FROM MM_EQUIPMENT "
        ' Only rows of this company with DEPT_CODE 'E' are read, excluding glbTempEquipCode, whose
        ' quotes are doubled for the SQL literal.
        strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND DEPT_CODE='E' "
        strSQL &= "AND EQUIP_CODE<>'" & Replace(glbTempEquipCode, "'", "''") & "' "
        ' Ordering by code is what lets the loop below attach each row to the most recently added
        ' higher-level node.
        strSQL &= "ORDER BY EQUIP_CODE, EQUIP_ID;"

        If (glbAppInfo.INIT_DEPT = DepartCode.Dept_D) Then
            ' For department D the text replacement flips the condition to every department except
            ' 'E'.
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        ' コマンドオブジェクトへのSQL設定
        setCommandObj(cmdDb, Nothing, strSQL)

        ' データアダプタオブジェクトの設定
        cmdDr = setDataAdapter(cmdDb, dlist)

        ' Rid and Cid hold the 1-based position of the current first- and second-level node, so
        ' minus 1 gives their index in Nodes.
        Dim Rid As Integer = 0
        Dim Cid As Integer = 0
        Dim GCid As Integer = 0
        Dim nodename As String = ""
        For i = 0 To dlist.Rows.Count - 1
            ' SEG 1 starts a top node, 2 a second-level node, any other value a third-level node.
            ' Example: SEG 1,2,3,3,2 yields R1, C1-1, GC1-1-1, GC1-1-2, C1-2.
            Select Case dlist.Rows(i).Item("SEG")
                Case 1  '区分
                    Rid = Rid + 1
                    Cid = 0
                    GCid = 0
                    nodename = "R" & Rid
                    Me.tviewEquip.Nodes.Add(nodename, dlist.Rows(i).Item("EQUIP_Code") & " | " & dlist.Rows(i).Item("EQUIP_NAME"))
                Case 2 '大分類 
                    Cid = Cid + 1
                    GCid = 0
                    nodename = "C" & Rid & "-" & Cid
                    ' Requires a SEG 1 row before any SEG 2 row; with Rid still 0 the index would
                    ' be -1 and throw.
                    Me.tviewEquip.Nodes(Rid - 1).Nodes.Add(nodename, dlist.Rows(i).Item("EQUIP_Code") & " | " & dlist.Rows(i).Item("EQUIP_NAME"))
                Case Else   '中分類 
                    GCid = GCid + 1
                    nodename = "GC" & Rid & "-" & Cid & "-" & GCid
                    Me.tviewEquip.Nodes(Rid - 1).Nodes(Cid - 1).Nodes.Add(nodename, dlist.Rows(i).Item("EQUIP_Code") & " | " & dlist.Rows(i).Item("EQUIP_NAME"))
            End Select
        Next


        Me.tviewEquip.CheckBoxes = True
        Finally
        ' Runs even if the query or the tree building throws, so the connection and command
        ' objects are always released.
        Call closeDatabase(cnn)

        Call subDispose(cmdDr)
        Call subDispose(cmdDb)
        End Try

        Me.tviewEquip.ResumeLayout(True)

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
    End Sub

    Private Sub tviewEquip_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tviewEquip.MouseMove
#If DEBUG Then
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If

        ' TreeViewEx reads this flag in WndProc to decide whether a double-click reaches the base
        ' TreeView.
        If Me.tviewEquip.HitTest(e.Location).Location = TreeViewHitTestLocations.Label Then
            Me.tviewEquip.onlbl = True
        Else
            Me.tviewEquip.onlbl = False
        End If

#If DEBUG Then
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
#End If
    End Sub


End Class

''' <summary>
''' ラベル以外の場所でのダブルクリックを無視するTreeView。
''' </summary>
Public Class TreeViewEx
    Inherits System.Windows.Forms.TreeView

    Private m_onlbl As Boolean

    ''' <summary>
    ''' Set from the form's MouseMove handler; it defaults to False until the pointer first moves.
    ''' </summary>
    Public Property onlbl() As Boolean
        Get
            Return m_onlbl
        End Get
        Set(ByVal value As Boolean)
            m_onlbl = value
        End Set
    End Property


    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_LBUTTONDBLCLK メッセージが来た場合で、かつ onlbl フラグが FALSE の場合は、
        ' このメッセージを無視する。
        If m.Msg = &H203 And m_onlbl = False Then
            ' A zero result marks the message as handled for the caller.
            m.Result = IntPtr.Zero
            Return
        End If
        ' デフォルト処理
        MyBase.WndProc(m)
    End Sub
End Class
