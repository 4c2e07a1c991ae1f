''' <summary>
''' Shows one image file at its natural size in a window sized to fit it and placed over its owner.
''' p_File must hold the path before the form loads, and the form must be shown with an owner, since
''' Load reads Owner.Top and Owner.Left. The image is disposed when the form closes.
''' </summary>
Public Class dlgImageViewer

    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Private m_File As String
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Property p_File() As String
        Set(ByVal value As String)
            m_File = value
        End Set
        Get
            Return m_File
        End Get
    End Property

    '------------------------------------------------------------------------------
    '   処理：フォームロード
    '
    '   戻値：なし
    '------------------------------------------------------------------------------
    Private Sub dlgImageViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())

        Me.Text = System.IO.Path.GetFileName(m_File)
        PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        ' Image.FromFile keeps the file open until the image is disposed, which FormClosed does;
        ' AutoSize makes the box take the image's pixel size.
        PictureBox1.Image = Image.FromFile(p_File)
        ' Example: an 800x600 image gives a maximum size of 820x640 and an initial window of
        ' 810x640.
        Dim sz As Size = PictureBox1.Size
        sz.Width += 20
        sz.Height += 40
        Me.MaximumSize = sz
        Me.Width = sz.Width - 10
        Me.Height = sz.Height
        Me.Top = Me.Owner.Top
        Me.Left = Me.Owner.Left

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())

    End Sub

    Private Sub dlgImageViewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If PictureBox1.Image IsNot Nothing Then
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
    End Sub

End Class
