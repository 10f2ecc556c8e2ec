Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' MyBase.New runs first so the form exists before InitializeComponent adds the tab control and
    ''' Button19 to its Controls collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When disposing is True, the components container is disposed, which releases ImageList1 and
    ''' ImageList2 because both were created with it; when it is False, only the base cleanup runs.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing if InitializeComponent never ran, so the check prevents a
            ' null dereference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the Form can release its window handle and the
        ' controls it owns.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The five pages are added in the order メニューに追加, メニューの編集, 新規作成, 送る, その他, and SelectedIndex 0
    ''' opens the first one.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents メニューに追加 As System.Windows.Forms.TabPage
    Friend WithEvents メニューの編集 As System.Windows.Forms.TabPage
    Friend WithEvents 新規作成 As System.Windows.Forms.TabPage
    Friend WithEvents 送る As System.Windows.Forms.TabPage
    Friend WithEvents その他 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    ''' <summary>
    ''' Button19 sits below the tab control at (280, 432), outside every page, and starts disabled.
    ''' </summary>
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' ImageList1 supplies 16x16, 32-bit small icons shared by ListView1, 2, 3, 4, 5, 7 and 8;
    ''' ListView9 has no image list.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Only ListView6 on the 送る page uses ImageList2, so its icons stay separate from the other
    ''' lists.
    ''' </summary>
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' ContextMenu2 is attached to ListView3, and its Index values 0 to 3 place MenuItem4, a "-"
    ''' separator, between MenuItem2 and MenuItem3.
    ''' </summary>
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' ListBox3 and ListBox2 are created with Visible = False, so they never show on the page
    ''' unless code changes that.
    ''' </summary>
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使用しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.メニューに追加 = New System.Windows.Forms.TabPage
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.メニューの編集 = New System.Windows.Forms.TabPage
        Me.ListView9 = New System.Windows.Forms.ListView
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.新規作成 = New System.Windows.Forms.TabPage
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.Button6 = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.ListView5 = New System.Windows.Forms.ListView
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ListView4 = New System.Windows.Forms.ListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.送る = New System.Windows.Forms.TabPage
        Me.Button16 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.ListView6 = New System.Windows.Forms.ListView
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.その他 = New System.Windows.Forms.TabPage
        Me.ListView8 = New System.Windows.Forms.ListView
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ListView7 = New System.Windows.Forms.ListView
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button19 = New System.Windows.Forms.Button
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.TabControl1.SuspendLayout()
        Me.メニューに追加.SuspendLayout()
        Me.メニューの編集.SuspendLayout()
        Me.新規作成.SuspendLayout()
        Me.送る.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.その他.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.メニューに追加)
        Me.TabControl1.Controls.Add(Me.メニューの編集)
        Me.TabControl1.Controls.Add(Me.新規作成)
        Me.TabControl1.Controls.Add(Me.送る)
        Me.TabControl1.Controls.Add(Me.その他)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(360, 416)
        Me.TabControl1.TabIndex = 0
        '
        'メニューに追加
        '
        Me.メニューに追加.Controls.Add(Me.ListBox3)
        Me.メニューに追加.Controls.Add(Me.ListBox2)
        Me.メニューに追加.Controls.Add(Me.Button2)
        Me.メニューに追加.Controls.Add(Me.TextBox3)
        Me.メニューに追加.Controls.Add(Me.Label3)
        Me.メニューに追加.Controls.Add(Me.Button1)
        Me.メニューに追加.Controls.Add(Me.TextBox2)
        Me.メニューに追加.Controls.Add(Me.Label2)
        Me.メニューに追加.Controls.Add(Me.TextBox1)
        Me.メニューに追加.Controls.Add(Me.Label1)
        Me.メニューに追加.Controls.Add(Me.ListView2)
        Me.メニューに追加.Controls.Add(Me.ListView1)
        Me.メニューに追加.Location = New System.Drawing.Point(4, 21)
        Me.メニューに追加.Name = "メニューに追加"
        Me.メニューに追加.Size = New System.Drawing.Size(352, 391)
        Me.メニューに追加.TabIndex = 0
        Me.メニューに追加.Text = "メニューに追加"
        '
        'ListBox3
        '
        Me.ListBox3.ItemHeight = 12
        Me.ListBox3.Location = New System.Drawing.Point(176, 360)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(72, 16)
        Me.ListBox3.TabIndex = 9
        Me.ListBox3.Visible = False
        '
        'ListBox2
        '
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(104, 360)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(64, 16)
        Me.ListBox2.TabIndex = 8
        Me.ListBox2.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(16, 352)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 32)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "追加"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(8, 320)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(224, 19)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 304)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "コマンドライン引数"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(208, 280)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 19)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "..."
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(8, 280)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(192, 19)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "実行するプログラム"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 240)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(224, 19)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 224)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "表示するテキスト"
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12})
        Me.ListView2.FullRowSelect = True
        Me.ListView2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView2.LabelWrap = False
        Me.ListView2.Location = New System.Drawing.Point(248, 224)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(96, 120)
        Me.ListView2.SmallImageList = Me.ImageList1
        Me.ListView2.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView2.TabIndex = 1
        Me.ListView2.TabStop = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = ""
        Me.ColumnHeader12.Width = 74
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.LabelWrap = False
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(352, 216)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "拡張子"
        Me.ColumnHeader1.Width = 85
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ファイルの種類"
        Me.ColumnHeader2.Width = 240
        '
        'メニューの編集
        '
        Me.メニューの編集.Controls.Add(Me.ListView9)
        Me.メニューの編集.Controls.Add(Me.CheckBox2)
        Me.メニューの編集.Controls.Add(Me.CheckBox1)
        Me.メニューの編集.Controls.Add(Me.Button5)
        Me.メニューの編集.Controls.Add(Me.Label7)
        Me.メニューの編集.Controls.Add(Me.Button3)
        Me.メニューの編集.Controls.Add(Me.TextBox4)
        Me.メニューの編集.Controls.Add(Me.Label4)
        Me.メニューの編集.Controls.Add(Me.Button4)
        Me.メニューの編集.Controls.Add(Me.TextBox5)
        Me.メニューの編集.Controls.Add(Me.Label5)
        Me.メニューの編集.Controls.Add(Me.TextBox6)
        Me.メニューの編集.Controls.Add(Me.Label6)
        Me.メニューの編集.Controls.Add(Me.ListView3)
        Me.メニューの編集.Location = New System.Drawing.Point(4, 21)
        Me.メニューの編集.Name = "メニューの編集"
        Me.メニューの編集.Size = New System.Drawing.Size(352, 391)
        Me.メニューの編集.TabIndex = 1
        Me.メニューの編集.Text = "メニューの編集"
        '
        'ListView9
        '
        Me.ListView9.AutoArrange = False
        Me.ListView9.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader16})
        Me.ListView9.FullRowSelect = True
        Me.ListView9.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView9.HideSelection = False
        Me.ListView9.LabelWrap = False
        Me.ListView9.Location = New System.Drawing.Point(0, 128)
        Me.ListView9.MultiSelect = False
        Me.ListView9.Name = "ListView9"
        Me.ListView9.Size = New System.Drawing.Size(352, 88)
        Me.ListView9.TabIndex = 2
        Me.ListView9.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = ""
        Me.ColumnHeader16.Width = 74
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(264, 304)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox2.TabIndex = 8
        Me.CheckBox2.Text = "既定"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(264, 264)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1.TabIndex = 7
        Me.CheckBox1.Text = "表示"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(104, 352)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(72, 32)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "削除"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(200, 352)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 32)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "※『元に戻す』という作業はできません！"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(208, 280)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 19)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "..."
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(8, 240)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(224, 19)
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "表示するテキスト"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(16, 352)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(72, 32)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "変更"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(8, 280)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(192, 19)
        Me.TextBox5.TabIndex = 4
        Me.TextBox5.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 264)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "実行するプログラム"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(8, 320)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(224, 19)
        Me.TextBox6.TabIndex = 6
        Me.TextBox6.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 304)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "コマンドライン引数"
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14})
        Me.ListView3.ContextMenu = Me.ContextMenu2
        Me.ListView3.FullRowSelect = True
        Me.ListView3.HideSelection = False
        Me.ListView3.LabelWrap = False
        Me.ListView3.Location = New System.Drawing.Point(0, 0)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(352, 120)
        Me.ListView3.SmallImageList = Me.ImageList1
        Me.ListView3.TabIndex = 1
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "拡張子"
        Me.ColumnHeader13.Width = 85
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "ファイルの種類"
        Me.ColumnHeader14.Width = 240
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem4, Me.MenuItem3})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "SystemFileAssociationsを無効にする"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "shellexを無効にする"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "プログラムから開くの一覧から削除"
        '
        '新規作成
        '
        Me.新規作成.Controls.Add(Me.Button9)
        Me.新規作成.Controls.Add(Me.Button8)
        Me.新規作成.Controls.Add(Me.RadioButton4)
        Me.新規作成.Controls.Add(Me.RadioButton3)
        Me.新規作成.Controls.Add(Me.Button6)
        Me.新規作成.Controls.Add(Me.TextBox7)
        Me.新規作成.Controls.Add(Me.RadioButton2)
        Me.新規作成.Controls.Add(Me.RadioButton1)
        Me.新規作成.Controls.Add(Me.ListView5)
        Me.新規作成.Controls.Add(Me.ListView4)
        Me.新規作成.Location = New System.Drawing.Point(4, 21)
        Me.新規作成.Name = "新規作成"
        Me.新規作成.Size = New System.Drawing.Size(352, 391)
        Me.新規作成.TabIndex = 2
        Me.新規作成.Text = "新規作成"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(208, 352)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(120, 32)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "『Templates』を開く"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(16, 352)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(72, 32)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "これで設定"
        '
        'RadioButton4
        '
        Me.RadioButton4.Enabled = False
        Me.RadioButton4.Location = New System.Drawing.Point(24, 312)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(64, 16)
        Me.RadioButton4.TabIndex = 7
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "その他"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(24, 280)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(144, 16)
        Me.RadioButton3.TabIndex = 6
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "テンプレートを毎回選択"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(168, 240)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(24, 19)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "..."
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(16, 240)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(144, 19)
        Me.TextBox7.TabIndex = 8
        Me.TextBox7.Text = ""
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(24, 216)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(168, 16)
        Me.RadioButton2.TabIndex = 5
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "指定したテンプレートを使用"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(24, 184)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 16)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "空のファイルを作成"
        '
        'ListView5
        '
        Me.ListView5.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15})
        Me.ListView5.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView5.HideSelection = False
        Me.ListView5.LabelWrap = False
        Me.ListView5.Location = New System.Drawing.Point(200, 176)
        Me.ListView5.MultiSelect = False
        Me.ListView5.Name = "ListView5"
        Me.ListView5.Size = New System.Drawing.Size(144, 168)
        Me.ListView5.SmallImageList = Me.ImageList1
        Me.ListView5.TabIndex = 3
        Me.ListView5.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Width = 130
        '
        'ListView4
        '
        Me.ListView4.CheckBoxes = True
        Me.ListView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListView4.FullRowSelect = True
        Me.ListView4.HideSelection = False
        Me.ListView4.LabelWrap = False
        Me.ListView4.Location = New System.Drawing.Point(0, 0)
        Me.ListView4.MultiSelect = False
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(352, 168)
        Me.ListView4.SmallImageList = Me.ImageList1
        Me.ListView4.TabIndex = 2
        Me.ListView4.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "拡張子"
        Me.ColumnHeader5.Width = 85
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "ファイルの種類"
        Me.ColumnHeader6.Width = 240
        '
        '送る
        '
        Me.送る.Controls.Add(Me.Button16)
        Me.送る.Controls.Add(Me.Label8)
        Me.送る.Controls.Add(Me.GroupBox3)
        Me.送る.Controls.Add(Me.GroupBox2)
        Me.送る.Controls.Add(Me.ListView6)
        Me.送る.Location = New System.Drawing.Point(4, 21)
        Me.送る.Name = "送る"
        Me.送る.Size = New System.Drawing.Size(352, 391)
        Me.送る.TabIndex = 3
        Me.送る.Text = "送る"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(240, 344)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(104, 32)
        Me.Button16.TabIndex = 10
        Me.Button16.Text = "『SendTo』を開く"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(240, 280)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 56)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "※『送る』メニューはレジストリを　　　　使用しません"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button15)
        Me.GroupBox3.Controls.Add(Me.Button14)
        Me.GroupBox3.Controls.Add(Me.Button13)
        Me.GroupBox3.Location = New System.Drawing.Point(120, 248)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(104, 136)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "新規登録・・・"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(8, 96)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(88, 32)
        Me.Button15.TabIndex = 9
        Me.Button15.Text = "元に戻す"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(8, 56)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(88, 32)
        Me.Button14.TabIndex = 8
        Me.Button14.Text = "フォルダ"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(8, 16)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(88, 32)
        Me.Button13.TabIndex = 7
        Me.Button13.Text = "ファイル"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button12)
        Me.GroupBox2.Controls.Add(Me.Button11)
        Me.GroupBox2.Controls.Add(Me.Button10)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 248)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(104, 136)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "選択アイテムを"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(8, 96)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(88, 32)
        Me.Button12.TabIndex = 6
        Me.Button12.Text = "バックアップ"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(8, 56)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(88, 32)
        Me.Button11.TabIndex = 5
        Me.Button11.Text = "削除"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(8, 16)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(88, 32)
        Me.Button10.TabIndex = 4
        Me.Button10.Text = "名前を変更"
        '
        'ListView6
        '
        Me.ListView6.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7})
        Me.ListView6.FullRowSelect = True
        Me.ListView6.HideSelection = False
        Me.ListView6.LabelWrap = False
        Me.ListView6.Location = New System.Drawing.Point(0, 0)
        Me.ListView6.MultiSelect = False
        Me.ListView6.Name = "ListView6"
        Me.ListView6.Size = New System.Drawing.Size(352, 240)
        Me.ListView6.SmallImageList = Me.ImageList2
        Me.ListView6.TabIndex = 3
        Me.ListView6.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "現在の送るメニュー"
        Me.ColumnHeader7.Width = 320
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'その他
        '
        Me.その他.Controls.Add(Me.ListView8)
        Me.その他.Controls.Add(Me.ListView7)
        Me.その他.Controls.Add(Me.GroupBox5)
        Me.その他.Controls.Add(Me.Label9)
        Me.その他.Controls.Add(Me.Label10)
        Me.その他.Location = New System.Drawing.Point(4, 21)
        Me.その他.Name = "その他"
        Me.その他.Size = New System.Drawing.Size(352, 391)
        Me.その他.TabIndex = 4
        Me.その他.Text = "その他"
        '
        'ListView8
        '
        Me.ListView8.CheckBoxes = True
        Me.ListView8.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11})
        Me.ListView8.FullRowSelect = True
        Me.ListView8.LabelWrap = False
        Me.ListView8.Location = New System.Drawing.Point(0, 184)
        Me.ListView8.MultiSelect = False
        Me.ListView8.Name = "ListView8"
        Me.ListView8.Size = New System.Drawing.Size(352, 136)
        Me.ListView8.SmallImageList = Me.ImageList1
        Me.ListView8.TabIndex = 5
        Me.ListView8.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "拡張子"
        Me.ColumnHeader10.Width = 85
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "ファイルの種類"
        Me.ColumnHeader11.Width = 240
        '
        'ListView7
        '
        Me.ListView7.CheckBoxes = True
        Me.ListView7.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9})
        Me.ListView7.FullRowSelect = True
        Me.ListView7.LabelWrap = False
        Me.ListView7.Location = New System.Drawing.Point(0, 24)
        Me.ListView7.MultiSelect = False
        Me.ListView7.Name = "ListView7"
        Me.ListView7.Size = New System.Drawing.Size(352, 136)
        Me.ListView7.SmallImageList = Me.ImageList1
        Me.ListView7.TabIndex = 4
        Me.ListView7.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "拡張子"
        Me.ColumnHeader8.Width = 85
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "ファイルの種類"
        Me.ColumnHeader9.Width = 240
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button18)
        Me.GroupBox5.Controls.Add(Me.Button17)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 328)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(336, 56)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "レジストリの必要な部分だけをバックアップします"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(184, 16)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(136, 32)
        Me.Button18.TabIndex = 9
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(16, 16)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(136, 32)
        Me.Button17.TabIndex = 8
        Me.Button17.Text = "バックアップする"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(200, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "SystemFileAssociationsを無効にする"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 168)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 16)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "shellexを無効にする"
        '
        'Button19
        '
        Me.Button19.Enabled = False
        Me.Button19.Location = New System.Drawing.Point(280, 432)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(80, 32)
        Me.Button19.TabIndex = 1
        Me.Button19.Text = "終了"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "ファイルの種類"
        Me.ColumnHeader4.Width = 240
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "拡張子"
        Me.ColumnHeader3.Width = 80
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(378, 471)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contexter"
        Me.TabControl1.ResumeLayout(False)
        Me.メニューに追加.ResumeLayout(False)
        Me.メニューの編集.ResumeLayout(False)
        Me.新規作成.ResumeLayout(False)
        Me.送る.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.その他.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
