Partial Public Class frmPLLIB
  Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

  ''' <summary>
  ''' Builds the designer's grid, menus and buttons first, then sets NULL_DATE as the default
  ''' record's 録画日.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'この呼び出しは Windows フォーム デザイナで必要です。
    InitializeComponent()
    ' PLAYLIST の無いストリームの行は録画日が空 (1900/01/01) になる
    u番組初期値.録画日 = NULL_DATE

  End Sub

  '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。  
  'コード エディタを使って変更しないでください。
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPLLIB))
    Me.dsPLLIB = New System.Data.DataSet()
    Me.DataTable1 = New System.Data.DataTable()
    Me.DataColumn3 = New System.Data.DataColumn()
    Me.DataColumn4 = New System.Data.DataColumn()
    Me.DataColumn5 = New System.Data.DataColumn()
    Me.DataColumn6 = New System.Data.DataColumn()
    Me.DataColumn7 = New System.Data.DataColumn()
    Me.DataColumn9 = New System.Data.DataColumn()
    Me.DataColumn11 = New System.Data.DataColumn()
    Me.DataColumn12 = New System.Data.DataColumn()
    Me.DataColumn13 = New System.Data.DataColumn()
    Me.DataColumn1 = New System.Data.DataColumn()
    Me.DataColumn2 = New System.Data.DataColumn()
    Me.DataColumn8 = New System.Data.DataColumn()
    Me.DataColumn10 = New System.Data.DataColumn()
    Me.DataColumn14 = New System.Data.DataColumn()
    Me.DataColumn15 = New System.Data.DataColumn()
    Me.DataColumn16 = New System.Data.DataColumn()
    Me.DataColumn17 = New System.Data.DataColumn()
    Me.DataColumn18 = New System.Data.DataColumn()
    Me.dgrPLLIB = New DataGridEx()
    Me.cmn = New System.Windows.Forms.ContextMenu()
    Me.mniOpen = New System.Windows.Forms.MenuItem()
    Me.mniPgm = New System.Windows.Forms.MenuItem()
    Me.mniExp = New System.Windows.Forms.MenuItem()
    Me.MenuItem4 = New System.Windows.Forms.MenuItem()
    Me.mniRename = New System.Windows.Forms.MenuItem()
    Me.MenuItem14 = New System.Windows.Forms.MenuItem()
    Me.mniFilter = New System.Windows.Forms.MenuItem()
    Me.mniFilterCancel = New System.Windows.Forms.MenuItem()
    Me.MenuItem1 = New System.Windows.Forms.MenuItem()
    Me.mniDelete = New System.Windows.Forms.MenuItem()
    Me.MenuItem7 = New System.Windows.Forms.MenuItem()
    Me.mniAllSelect = New System.Windows.Forms.MenuItem()
    Me.mniSelectChange = New System.Windows.Forms.MenuItem()
    Me.MenuItem2 = New System.Windows.Forms.MenuItem()
    Me.mniPlayList = New System.Windows.Forms.MenuItem()
    Me.mniStreamInfo = New System.Windows.Forms.MenuItem()
    Me.MenuItem19 = New System.Windows.Forms.MenuItem()
    Me.mniListOpen = New System.Windows.Forms.MenuItem()
    Me.mniListSave = New System.Windows.Forms.MenuItem()
    Me.MenuItem15 = New System.Windows.Forms.MenuItem()
    Me.mniAllowEdit = New System.Windows.Forms.MenuItem()
    Me.mniInfo = New System.Windows.Forms.MenuItem()
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
    Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn9 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn6 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn7 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn8 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn10 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn11 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn12 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn13 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn14 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn15 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn16 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridTextBoxColumn17 = New System.Windows.Forms.DataGridTextBoxColumn()
    Me.DataGridBoolColumn1 = New System.Windows.Forms.DataGridBoolColumn()
    Me.btnPgm = New System.Windows.Forms.Button()
    Me.btnOpen = New System.Windows.Forms.Button()
    Me.btnExp = New System.Windows.Forms.Button()
    Me.btnAllSelect = New System.Windows.Forms.Button()
    Me.btnFolder = New System.Windows.Forms.Button()
    Me.btnListSave = New System.Windows.Forms.Button()
    Me.txtStream = New System.Windows.Forms.TextBox()
    Me.txt番組名 = New System.Windows.Forms.TextBox()
    Me.StatusBar1 = New System.Windows.Forms.StatusBar()
    Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel6 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel7 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel8 = New System.Windows.Forms.StatusBarPanel()
    Me.StatusBarPanel9 = New System.Windows.Forms.StatusBarPanel()
    Me.btnFilter = New System.Windows.Forms.Button()
    Me.btnFilterCancel = New System.Windows.Forms.Button()
    Me.btnDelete = New System.Windows.Forms.Button()
    Me.btnEnd = New System.Windows.Forms.Button()
    Me.btnListOpen = New System.Windows.Forms.Button()
    Me.MainMenu1 = New System.Windows.Forms.MainMenu()
    Me.MenuItemFile = New System.Windows.Forms.MenuItem()
    Me.MenuItemFolder = New System.Windows.Forms.MenuItem()
    Me.MenuItem11 = New System.Windows.Forms.MenuItem()
    Me.MenuItemListOpen = New System.Windows.Forms.MenuItem()
    Me.MenuItemListOpenAdd = New System.Windows.Forms.MenuItem()
    Me.MenuItemNew = New System.Windows.Forms.MenuItem()
    Me.MenuItemListSave = New System.Windows.Forms.MenuItem()
    Me.MenuItemSaveName = New System.Windows.Forms.MenuItem()
    Me.MenuItemClose = New System.Windows.Forms.MenuItem()
    Me.MenuItem12 = New System.Windows.Forms.MenuItem()
    Me.MenuItemSaveEnd = New System.Windows.Forms.MenuItem()
    Me.MenuItemEnd = New System.Windows.Forms.MenuItem()
    Me.MenuItemEdit = New System.Windows.Forms.MenuItem()
    Me.MenuItemFind = New System.Windows.Forms.MenuItem()
    Me.MenuItemNextFind = New System.Windows.Forms.MenuItem()
    Me.MenuItem10 = New System.Windows.Forms.MenuItem()
    Me.MenuItemFilter = New System.Windows.Forms.MenuItem()
    Me.MenuItemFilterCancel = New System.Windows.Forms.MenuItem()
    Me.MenuItem9 = New System.Windows.Forms.MenuItem()
    Me.MenuItemDelete = New System.Windows.Forms.MenuItem()
    Me.MenuItem5 = New System.Windows.Forms.MenuItem()
    Me.MenuItemAllSelect = New System.Windows.Forms.MenuItem()
    Me.MenuItemSelectChange = New System.Windows.Forms.MenuItem()
    Me.MenuItem8 = New System.Windows.Forms.MenuItem()
    Me.MenuItemRename = New System.Windows.Forms.MenuItem()
    Me.MenuItemRenameBatch = New System.Windows.Forms.MenuItem()
    Me.MenuItemRenameEx = New System.Windows.Forms.MenuItem()
    Me.MenuItem17 = New System.Windows.Forms.MenuItem()
    Me.MenuItemTitleOnly = New System.Windows.Forms.MenuItem()
    Me.MenuItem16 = New System.Windows.Forms.MenuItem()
    Me.MenuItemPlayList = New System.Windows.Forms.MenuItem()
    Me.MenuItemStreamInfo = New System.Windows.Forms.MenuItem()
    Me.MenuItemExe = New System.Windows.Forms.MenuItem()
    Me.MenuItemOpen = New System.Windows.Forms.MenuItem()
    Me.MenuItemPgm = New System.Windows.Forms.MenuItem()
    Me.MenuItemExp = New System.Windows.Forms.MenuItem()
    Me.MenuItemView = New System.Windows.Forms.MenuItem()
    Me.MenuItemAllowEdit = New System.Windows.Forms.MenuItem()
    Me.MenuItemInfo = New System.Windows.Forms.MenuItem()
    Me.MenuItemToolTip = New System.Windows.Forms.MenuItem()
    Me.MenuItem3 = New System.Windows.Forms.MenuItem()
    Me.MenuItemAribGaiji = New System.Windows.Forms.MenuItem()
    Me.MenuItemAribGaijiOut = New System.Windows.Forms.MenuItem()
    Me.MenuItem13 = New System.Windows.Forms.MenuItem()
    Me.MenuItemOption = New System.Windows.Forms.MenuItem()
    Me.MenuItem18 = New System.Windows.Forms.MenuItem()
    Me.MenuItemVer = New System.Windows.Forms.MenuItem()
    Me.ToolTipPL = New System.Windows.Forms.ToolTip(Me.components)
    Me.chkAllowEdit = New System.Windows.Forms.CheckBox()
    Me.txtCell = New System.Windows.Forms.TextBox()
    Me.Process1 = New System.Diagnostics.Process()
    Me.cmnCol = New System.Windows.Forms.ContextMenu()
    Me.mniCol00 = New System.Windows.Forms.MenuItem()
    Me.mniCol01 = New System.Windows.Forms.MenuItem()
    Me.mniCol02 = New System.Windows.Forms.MenuItem()
    Me.mniCol03 = New System.Windows.Forms.MenuItem()
    Me.mniCol04 = New System.Windows.Forms.MenuItem()
    Me.mniCol05 = New System.Windows.Forms.MenuItem()
    Me.mniCol06 = New System.Windows.Forms.MenuItem()
    Me.mniCol07 = New System.Windows.Forms.MenuItem()
    Me.mniCol08 = New System.Windows.Forms.MenuItem()
    Me.mniCol09 = New System.Windows.Forms.MenuItem()
    Me.mniCol10 = New System.Windows.Forms.MenuItem()
    Me.mniCol11 = New System.Windows.Forms.MenuItem()
    Me.mniCol12 = New System.Windows.Forms.MenuItem()
    Me.mniCol13 = New System.Windows.Forms.MenuItem()
    Me.mniCol14 = New System.Windows.Forms.MenuItem()
    Me.mniCol15 = New System.Windows.Forms.MenuItem()
    Me.mniCol16 = New System.Windows.Forms.MenuItem()
    Me.ToolTipDG = New System.Windows.Forms.ToolTip(Me.components)
    CType(Me.dsPLLIB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dgrPLLIB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBarPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'dsPLLIB
    '
    Me.dsPLLIB.DataSetName = "NewDataSet"
    Me.dsPLLIB.Locale = New System.Globalization.CultureInfo("ja-JP")
    Me.dsPLLIB.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
    '
    'DataTable1
    '
    Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn9, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn1, Me.DataColumn2, Me.DataColumn8, Me.DataColumn10, Me.DataColumn14, Me.DataColumn15, Me.DataColumn16, Me.DataColumn17, Me.DataColumn18})
    Me.DataTable1.TableName = "tblPLLIB"
    '
    'DataColumn3
    '
    Me.DataColumn3.ColumnName = "放送局"
    Me.DataColumn3.DefaultValue = ""
    '
    'DataColumn4
    '
    Me.DataColumn4.ColumnName = "番組名"
    Me.DataColumn4.DefaultValue = ""
    '
    'DataColumn5
    '
    Me.DataColumn5.ColumnName = "録画日"
    Me.DataColumn5.DataType = GetType(Date)
    Me.DataColumn5.DefaultValue = New Date(1900, 1, 1, 0, 0, 0, 0)
    '
    'DataColumn6
    '
    Me.DataColumn6.ColumnName = "曜日"
    Me.DataColumn6.DefaultValue = ""
    '
    'DataColumn7
    '
    Me.DataColumn7.ColumnName = "録画時刻"
    Me.DataColumn7.DefaultValue = ""
    '
    'DataColumn9
    '
    Me.DataColumn9.ColumnName = "録画時間"
    Me.DataColumn9.DefaultValue = ""
    '
    'DataColumn11
    '
    Me.DataColumn11.ColumnName = "SIZE"
    Me.DataColumn11.DefaultValue = ""
    '
    'DataColumn12
    '
    Me.DataColumn12.ColumnName = "STREAM"
    Me.DataColumn12.DefaultValue = ""
    '
    'DataColumn13
    '
    Me.DataColumn13.ColumnName = "PLAYLIST"
    Me.DataColumn13.DefaultValue = ""
    '
    'DataColumn1
    '
    Me.DataColumn1.ColumnName = "字幕ファイル"
    Me.DataColumn1.DefaultValue = ""
    '
    'DataColumn2
    '
    Me.DataColumn2.ColumnName = "中間ファイル"
    Me.DataColumn2.DefaultValue = ""
    '
    'DataColumn8
    '
    Me.DataColumn8.ColumnName = "ログファイル"
    Me.DataColumn8.DefaultValue = ""
    '
    'DataColumn10
    '
    Me.DataColumn10.ColumnName = "番組内容"
    Me.DataColumn10.DefaultValue = ""
    '
    'DataColumn14
    '
    Me.DataColumn14.ColumnName = "詳細情報"
    Me.DataColumn14.DefaultValue = ""
    '
    'DataColumn15
    '
    Me.DataColumn15.ColumnName = "No"
    Me.DataColumn15.DefaultValue = ""
    '
    'DataColumn16
    '
    Me.DataColumn16.ColumnName = "元ファイル名"
    Me.DataColumn16.DefaultValue = ""
    '
    'DataColumn17
    '
    Me.DataColumn17.ColumnName = "Packet"
    Me.DataColumn17.DefaultValue = ""
    '
    'DataColumn18
    '
    Me.DataColumn18.ColumnName = "Select"
    Me.DataColumn18.DataType = GetType(Boolean)
    Me.DataColumn18.DefaultValue = False
    '
    'dgrPLLIB
    '
    Me.dgrPLLIB.AllowEdit = False
    Me.dgrPLLIB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.dgrPLLIB.ContextMenu = Me.cmn
    Me.dgrPLLIB.DataMember = ""
    Me.dgrPLLIB.DataSource = Me.DataTable1
    Me.dgrPLLIB.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.dgrPLLIB.Location = New System.Drawing.Point(0, 0)
    Me.dgrPLLIB.Name = "dgrPLLIB"
    Me.dgrPLLIB.RowHeaderWidth = 30
    Me.dgrPLLIB.Size = New System.Drawing.Size(1008, 320)
    Me.dgrPLLIB.TabIndex = 0
    Me.dgrPLLIB.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
    '
    'cmn
    '
    Me.cmn.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniOpen, Me.mniPgm, Me.mniExp, Me.MenuItem4, Me.mniRename, Me.MenuItem14, Me.mniFilter, Me.mniFilterCancel, Me.MenuItem1, Me.mniDelete, Me.MenuItem7, Me.mniAllSelect, Me.mniSelectChange, Me.MenuItem2, Me.mniPlayList, Me.mniStreamInfo, Me.MenuItem19, Me.mniListOpen, Me.mniListSave, Me.MenuItem15, Me.mniAllowEdit, Me.mniInfo})
    '
    'mniOpen
    '
    Me.mniOpen.Index = 0
    Me.mniOpen.Text = "ファイルを開く(&F)"
    '
    'mniPgm
    '
    Me.mniPgm.Index = 1
    Me.mniPgm.Text = "プログラム選択(&T)"
    '
    'mniExp
    '
    Me.mniExp.Index = 2
    Me.mniExp.Text = "エクスプローラ(&X)"
    '
    'MenuItem4
    '
    Me.MenuItem4.Index = 3
    Me.MenuItem4.Text = "-"
    '
    'mniRename
    '
    Me.mniRename.Index = 4
    Me.mniRename.Text = "ファイル名変更(&N)"
    '
    'MenuItem14
    '
    Me.MenuItem14.Index = 5
    Me.MenuItem14.Text = "-"
    '
    'mniFilter
    '
    Me.mniFilter.Index = 6
    Me.mniFilter.Text = "選択フィルタ(&S)"
    '
    'mniFilterCancel
    '
    Me.mniFilterCancel.Index = 7
    Me.mniFilterCancel.Text = "フィルタ解除(&C)"
    '
    'MenuItem1
    '
    Me.MenuItem1.Index = 8
    Me.MenuItem1.Text = "-"
    '
    'mniDelete
    '
    Me.mniDelete.Index = 9
    Me.mniDelete.Text = "選択行削除(&D)"
    '
    'MenuItem7
    '
    Me.MenuItem7.Index = 10
    Me.MenuItem7.Text = "-"
    '
    'mniAllSelect
    '
    Me.mniAllSelect.Index = 11
    Me.mniAllSelect.Text = "全選択(&A)"
    '
    'mniSelectChange
    '
    Me.mniSelectChange.Index = 12
    Me.mniSelectChange.Text = "選択切り替え(&I)"
    '
    'MenuItem2
    '
    Me.MenuItem2.Index = 13
    Me.MenuItem2.Text = "-"
    '
    'mniPlayList
    '
    Me.mniPlayList.Index = 14
    Me.mniPlayList.Text = "PLAYLIST情報取得(&P)"
    '
    'mniStreamInfo
    '
    Me.mniStreamInfo.Index = 15
    Me.mniStreamInfo.Text = "STREAM情報取得(&G)"
    '
    'MenuItem19
    '
    Me.MenuItem19.Index = 16
    Me.MenuItem19.Text = "-"
    '
    'mniListOpen
    '
    Me.mniListOpen.Index = 17
    Me.mniListOpen.Text = "ライブラリを開く(&O)"
    '
    'mniListSave
    '
    Me.mniListSave.Index = 18
    Me.mniListSave.Text = "ライブラリ保存(&W)"
    '
    'MenuItem15
    '
    Me.MenuItem15.Index = 19
    Me.MenuItem15.Text = "-"
    '
    'mniAllowEdit
    '
    Me.mniAllowEdit.Index = 20
    Me.mniAllowEdit.Text = "編集モード(&E)"
    '
    'mniInfo
    '
    Me.mniInfo.Index = 21
    Me.mniInfo.Text = "番組情報(&R)"
    '
    'DataGridTableStyle1
    '
    Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.DataGridTableStyle1.DataGrid = Me.dgrPLLIB
    Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn3, Me.DataGridTextBoxColumn4, Me.DataGridTextBoxColumn5, Me.DataGridTextBoxColumn9, Me.DataGridTextBoxColumn6, Me.DataGridTextBoxColumn7, Me.DataGridTextBoxColumn8, Me.DataGridTextBoxColumn2, Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn10, Me.DataGridTextBoxColumn11, Me.DataGridTextBoxColumn12, Me.DataGridTextBoxColumn13, Me.DataGridTextBoxColumn14, Me.DataGridTextBoxColumn15, Me.DataGridTextBoxColumn16, Me.DataGridTextBoxColumn17, Me.DataGridBoolColumn1})
    Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle1.MappingName = "tblPLLIB"
    Me.DataGridTableStyle1.RowHeaderWidth = 30
    '
    'DataGridTextBoxColumn3
    '
    Me.DataGridTextBoxColumn3.Format = ""
    Me.DataGridTextBoxColumn3.FormatInfo = Nothing
    Me.DataGridTextBoxColumn3.HeaderText = "放送局"
    Me.DataGridTextBoxColumn3.MappingName = "放送局"
    Me.DataGridTextBoxColumn3.Width = 60
    '
    'DataGridTextBoxColumn4
    '
    Me.DataGridTextBoxColumn4.Format = ""
    Me.DataGridTextBoxColumn4.FormatInfo = Nothing
    Me.DataGridTextBoxColumn4.HeaderText = "番組名"
    Me.DataGridTextBoxColumn4.MappingName = "番組名"
    Me.DataGridTextBoxColumn4.Width = 200
    '
    'DataGridTextBoxColumn5
    '
    Me.DataGridTextBoxColumn5.Format = "yy/MM/dd"
    Me.DataGridTextBoxColumn5.FormatInfo = Nothing
    Me.DataGridTextBoxColumn5.HeaderText = "録画日"
    Me.DataGridTextBoxColumn5.MappingName = "録画日"
    Me.DataGridTextBoxColumn5.NullText = "1900/01/01"
    Me.DataGridTextBoxColumn5.Width = 60
    '
    'DataGridTextBoxColumn9
    '
    Me.DataGridTextBoxColumn9.Format = ""
    Me.DataGridTextBoxColumn9.FormatInfo = Nothing
    Me.DataGridTextBoxColumn9.HeaderText = "曜日"
    Me.DataGridTextBoxColumn9.MappingName = "曜日"
    Me.DataGridTextBoxColumn9.Width = 20
    '
    'DataGridTextBoxColumn6
    '
    Me.DataGridTextBoxColumn6.Format = ""
    Me.DataGridTextBoxColumn6.FormatInfo = Nothing
    Me.DataGridTextBoxColumn6.HeaderText = "時刻"
    Me.DataGridTextBoxColumn6.MappingName = "録画時刻"
    Me.DataGridTextBoxColumn6.NullText = "00:00:00"
    Me.DataGridTextBoxColumn6.Width = 34
    '
    'DataGridTextBoxColumn7
    '
    Me.DataGridTextBoxColumn7.Format = ""
    Me.DataGridTextBoxColumn7.FormatInfo = Nothing
    Me.DataGridTextBoxColumn7.HeaderText = "時間"
    Me.DataGridTextBoxColumn7.MappingName = "録画時間"
    Me.DataGridTextBoxColumn7.NullText = "00:00:00"
    Me.DataGridTextBoxColumn7.Width = 50
    '
    'DataGridTextBoxColumn8
    '
    Me.DataGridTextBoxColumn8.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn8.Format = ""
    Me.DataGridTextBoxColumn8.FormatInfo = Nothing
    Me.DataGridTextBoxColumn8.HeaderText = "SIZE"
    Me.DataGridTextBoxColumn8.MappingName = "SIZE"
    Me.DataGridTextBoxColumn8.Width = 60
    '
    'DataGridTextBoxColumn2
    '
    Me.DataGridTextBoxColumn2.Format = ""
    Me.DataGridTextBoxColumn2.FormatInfo = Nothing
    Me.DataGridTextBoxColumn2.HeaderText = "STREAM"
    Me.DataGridTextBoxColumn2.MappingName = "STREAM"
    Me.DataGridTextBoxColumn2.Width = 235
    '
    'DataGridTextBoxColumn1
    '
    Me.DataGridTextBoxColumn1.Format = ""
    Me.DataGridTextBoxColumn1.FormatInfo = Nothing
    Me.DataGridTextBoxColumn1.HeaderText = "PLAYLIST"
    Me.DataGridTextBoxColumn1.MappingName = "PLAYLIST"
    Me.DataGridTextBoxColumn1.Width = 235
    '
    'DataGridTextBoxColumn10
    '
    Me.DataGridTextBoxColumn10.Format = ""
    Me.DataGridTextBoxColumn10.FormatInfo = Nothing
    Me.DataGridTextBoxColumn10.HeaderText = "字幕ファイル"
    Me.DataGridTextBoxColumn10.MappingName = "字幕ファイル"
    Me.DataGridTextBoxColumn10.Width = 75
    '
    'DataGridTextBoxColumn11
    '
    Me.DataGridTextBoxColumn11.Format = ""
    Me.DataGridTextBoxColumn11.FormatInfo = Nothing
    Me.DataGridTextBoxColumn11.HeaderText = "中間ファイル"
    Me.DataGridTextBoxColumn11.MappingName = "中間ファイル"
    Me.DataGridTextBoxColumn11.Width = 75
    '
    'DataGridTextBoxColumn12
    '
    Me.DataGridTextBoxColumn12.Format = ""
    Me.DataGridTextBoxColumn12.FormatInfo = Nothing
    Me.DataGridTextBoxColumn12.HeaderText = "ログファイル"
    Me.DataGridTextBoxColumn12.MappingName = "ログファイル"
    Me.DataGridTextBoxColumn12.Width = 75
    '
    'DataGridTextBoxColumn13
    '
    Me.DataGridTextBoxColumn13.Format = ""
    Me.DataGridTextBoxColumn13.FormatInfo = Nothing
    Me.DataGridTextBoxColumn13.HeaderText = "番組内容"
    Me.DataGridTextBoxColumn13.MappingName = "番組内容"
    Me.DataGridTextBoxColumn13.Width = 75
    '
    'DataGridTextBoxColumn14
    '
    Me.DataGridTextBoxColumn14.Format = ""
    Me.DataGridTextBoxColumn14.FormatInfo = Nothing
    Me.DataGridTextBoxColumn14.HeaderText = "詳細情報"
    Me.DataGridTextBoxColumn14.MappingName = "詳細情報"
    Me.DataGridTextBoxColumn14.Width = 75
    '
    'DataGridTextBoxColumn15
    '
    Me.DataGridTextBoxColumn15.Format = ""
    Me.DataGridTextBoxColumn15.FormatInfo = Nothing
    Me.DataGridTextBoxColumn15.HeaderText = "No"
    Me.DataGridTextBoxColumn15.MappingName = "No"
    Me.DataGridTextBoxColumn15.Width = 50
    '
    'DataGridTextBoxColumn16
    '
    Me.DataGridTextBoxColumn16.Format = ""
    Me.DataGridTextBoxColumn16.FormatInfo = Nothing
    Me.DataGridTextBoxColumn16.HeaderText = "元ファイル名"
    Me.DataGridTextBoxColumn16.MappingName = "元ファイル名"
    Me.DataGridTextBoxColumn16.Width = 75
    '
    'DataGridTextBoxColumn17
    '
    Me.DataGridTextBoxColumn17.Format = "#"
    Me.DataGridTextBoxColumn17.FormatInfo = Nothing
    Me.DataGridTextBoxColumn17.HeaderText = "Packet"
    Me.DataGridTextBoxColumn17.MappingName = "Packet"
    Me.DataGridTextBoxColumn17.Width = 45
    '
    'DataGridBoolColumn1
    '
    Me.DataGridBoolColumn1.FalseValue = False
    Me.DataGridBoolColumn1.HeaderText = "Select"
    Me.DataGridBoolColumn1.MappingName = "Select"
    Me.DataGridBoolColumn1.NullValue = CType(resources.GetObject("DataGridBoolColumn1.NullValue"), Object)
    Me.DataGridBoolColumn1.ReadOnly = True
    Me.DataGridBoolColumn1.TrueValue = True
    Me.DataGridBoolColumn1.Width = 0
    '
    'btnPgm
    '
    Me.btnPgm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnPgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.btnPgm.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnPgm.Location = New System.Drawing.Point(168, 344)
    Me.btnPgm.Name = "btnPgm"
    Me.btnPgm.Size = New System.Drawing.Size(84, 23)
    Me.btnPgm.TabIndex = 5
    Me.btnPgm.Text = "プログラム選択"
    '
    'btnOpen
    '
    Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnOpen.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.btnOpen.Location = New System.Drawing.Point(84, 344)
    Me.btnOpen.Name = "btnOpen"
    Me.btnOpen.Size = New System.Drawing.Size(84, 23)
    Me.btnOpen.TabIndex = 4
    Me.btnOpen.Text = "ファイルを開く"
    '
    'btnExp
    '
    Me.btnExp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnExp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.btnExp.Location = New System.Drawing.Point(252, 344)
    Me.btnExp.Name = "btnExp"
    Me.btnExp.Size = New System.Drawing.Size(84, 23)
    Me.btnExp.TabIndex = 6
    Me.btnExp.Text = "エクスプローラ"
    '
    'btnAllSelect
    '
    Me.btnAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnAllSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.btnAllSelect.Location = New System.Drawing.Point(504, 344)
    Me.btnAllSelect.Name = "btnAllSelect"
    Me.btnAllSelect.Size = New System.Drawing.Size(84, 23)
    Me.btnAllSelect.TabIndex = 9
    Me.btnAllSelect.Text = "全選択"
    '
    'btnFolder
    '
    Me.btnFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.btnFolder.Location = New System.Drawing.Point(0, 344)
    Me.btnFolder.Name = "btnFolder"
    Me.btnFolder.Size = New System.Drawing.Size(84, 23)
    Me.btnFolder.TabIndex = 3
    Me.btnFolder.Text = "フォルダ検索"
    '
    'btnListSave
    '
    Me.btnListSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnListSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.btnListSave.Location = New System.Drawing.Point(756, 344)
    Me.btnListSave.Name = "btnListSave"
    Me.btnListSave.Size = New System.Drawing.Size(84, 23)
    Me.btnListSave.TabIndex = 15
    Me.btnListSave.Text = "ライブラリ保存"
    '
    'txtStream
    '
    Me.txtStream.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me.txtStream.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
    Me.txtStream.Location = New System.Drawing.Point(508, 320)
    Me.txtStream.Name = "txtStream"
    Me.txtStream.ReadOnly = True
    Me.txtStream.Size = New System.Drawing.Size(504, 19)
    Me.txtStream.TabIndex = 2
    Me.txtStream.Text = ""
    Me.ToolTipPL.SetToolTip(Me.txtStream, "STREAM")
    '
    'txt番組名
    '
    Me.txt番組名.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.txt番組名.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.txt番組名.Location = New System.Drawing.Point(0, 320)
    Me.txt番組名.Name = "txt番組名"
    Me.txt番組名.ReadOnly = True
    Me.txt番組名.Size = New System.Drawing.Size(356, 19)
    Me.txt番組名.TabIndex = 1
    Me.txt番組名.Text = ""
    Me.ToolTipPL.SetToolTip(Me.txt番組名, "番組名")
    '
    'StatusBar1
    '
    Me.StatusBar1.Location = New System.Drawing.Point(0, 372)
    Me.StatusBar1.Name = "StatusBar1"
    Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4, Me.StatusBarPanel5, Me.StatusBarPanel6, Me.StatusBarPanel7, Me.StatusBarPanel8, Me.StatusBarPanel9})
    Me.StatusBar1.ShowPanels = True
    Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
    Me.StatusBar1.TabIndex = 3
    '
    'StatusBarPanel1
    '
    Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.StatusBarPanel1.Width = 10
    '
    'StatusBarPanel2
    '
    Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
    Me.StatusBarPanel2.MinWidth = 50
    Me.StatusBarPanel2.Width = 777
    '
    'StatusBarPanel3
    '
    Me.StatusBarPanel3.Width = 55
    '
    'StatusBarPanel4
    '
    Me.StatusBarPanel4.Width = 20
    '
    'StatusBarPanel5
    '
    Me.StatusBarPanel5.Width = 50
    '
    'StatusBarPanel6
    '
    Me.StatusBarPanel6.Width = 50
    '
    'StatusBarPanel7
    '
    Me.StatusBarPanel7.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.StatusBarPanel7.MinWidth = 0
    Me.StatusBarPanel7.Width = 10
    '
    'StatusBarPanel8
    '
    Me.StatusBarPanel8.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.StatusBarPanel8.MinWidth = 0
    Me.StatusBarPanel8.Width = 10
    '
    'StatusBarPanel9
    '
    Me.StatusBarPanel9.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
    Me.StatusBarPanel9.Width = 10
    '
    'btnFilter
    '
    Me.btnFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.btnFilter.Location = New System.Drawing.Point(336, 344)
    Me.btnFilter.Name = "btnFilter"
    Me.btnFilter.Size = New System.Drawing.Size(84, 23)
    Me.btnFilter.TabIndex = 7
    Me.btnFilter.Text = "選択フィルタ"
    '
    'btnFilterCancel
    '
    Me.btnFilterCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnFilterCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.btnFilterCancel.Location = New System.Drawing.Point(420, 344)
    Me.btnFilterCancel.Name = "btnFilterCancel"
    Me.btnFilterCancel.Size = New System.Drawing.Size(84, 23)
    Me.btnFilterCancel.TabIndex = 8
    Me.btnFilterCancel.Text = "フィルタ解除"
    '
    'btnDelete
    '
    Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.btnDelete.Location = New System.Drawing.Point(588, 344)
    Me.btnDelete.Name = "btnDelete"
    Me.btnDelete.Size = New System.Drawing.Size(84, 23)
    Me.btnDelete.TabIndex = 10
    Me.btnDelete.Text = "選択行削除"
    '
    'btnEnd
    '
    Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.btnEnd.Location = New System.Drawing.Point(924, 344)
    Me.btnEnd.Name = "btnEnd"
    Me.btnEnd.Size = New System.Drawing.Size(84, 23)
    Me.btnEnd.TabIndex = 20
    Me.btnEnd.Text = "終了"
    '
    'btnListOpen
    '
    Me.btnListOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnListOpen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.btnListOpen.Location = New System.Drawing.Point(672, 344)
    Me.btnListOpen.Name = "btnListOpen"
    Me.btnListOpen.Size = New System.Drawing.Size(84, 23)
    Me.btnListOpen.TabIndex = 11
    Me.btnListOpen.Text = "ライブラリを開く"
    '
    'MainMenu1
    '
    Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFile, Me.MenuItemEdit, Me.MenuItemExe, Me.MenuItemView})
    '
    'MenuItemFile
    '
    Me.MenuItemFile.Index = 0
    Me.MenuItemFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFolder, Me.MenuItem11, Me.MenuItemListOpen, Me.MenuItemListOpenAdd, Me.MenuItemNew, Me.MenuItemListSave, Me.MenuItemSaveName, Me.MenuItemClose, Me.MenuItem12, Me.MenuItemSaveEnd, Me.MenuItemEnd})
    Me.MenuItemFile.Text = "ファイル(&F)"
    '
    'MenuItemFolder
    '
    Me.MenuItemFolder.Index = 0
    Me.MenuItemFolder.Text = "フォルダ検索(&F)"
    '
    'MenuItem11
    '
    Me.MenuItem11.Index = 1
    Me.MenuItem11.Text = "-"
    '
    'MenuItemListOpen
    '
    Me.MenuItemListOpen.Index = 2
    Me.MenuItemListOpen.Text = "開く(&O)"
    '
    'MenuItemListOpenAdd
    '
    Me.MenuItemListOpenAdd.Index = 3
    Me.MenuItemListOpenAdd.Text = "追加で開く(&P)"
    '
    'MenuItemNew
    '
    Me.MenuItemNew.Index = 4
    Me.MenuItemNew.Text = "新規ライブラリ(&N)"
    '
    'MenuItemListSave
    '
    Me.MenuItemListSave.Index = 5
    Me.MenuItemListSave.Text = "上書き保存(&S)"
    '
    'MenuItemSaveName
    '
    Me.MenuItemSaveName.Index = 6
    Me.MenuItemSaveName.Text = "名前を付けて保存(&A)"
    '
    'MenuItemClose
    '
    Me.MenuItemClose.Index = 7
    Me.MenuItemClose.Text = "閉じる(C)"
    '
    'MenuItem12
    '
    Me.MenuItem12.Index = 8
    Me.MenuItem12.Text = "-"
    '
    'MenuItemSaveEnd
    '
    Me.MenuItemSaveEnd.Index = 9
    Me.MenuItemSaveEnd.Text = "保存して終了(&E)"
    '
    'MenuItemEnd
    '
    Me.MenuItemEnd.Index = 10
    Me.MenuItemEnd.Text = "終了(&X)"
    '
    'MenuItemEdit
    '
    Me.MenuItemEdit.Index = 1
    Me.MenuItemEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFind, Me.MenuItemNextFind, Me.MenuItem10, Me.MenuItemFilter, Me.MenuItemFilterCancel, Me.MenuItem9, Me.MenuItemDelete, Me.MenuItem5, Me.MenuItemAllSelect, Me.MenuItemSelectChange, Me.MenuItem8, Me.MenuItemRename, Me.MenuItemRenameBatch, Me.MenuItemRenameEx, Me.MenuItem17, Me.MenuItemTitleOnly, Me.MenuItem16, Me.MenuItemPlayList, Me.MenuItemStreamInfo})
    Me.MenuItemEdit.Text = "編集(&E)"
    '
    'MenuItemFind
    '
    Me.MenuItemFind.Index = 0
    Me.MenuItemFind.Shortcut = System.Windows.Forms.Shortcut.CtrlF
    Me.MenuItemFind.Text = "検索(&F) "
    '
    'MenuItemNextFind
    '
    Me.MenuItemNextFind.Index = 1
    Me.MenuItemNextFind.Shortcut = System.Windows.Forms.Shortcut.F3
    Me.MenuItemNextFind.Text = "次を検索(&N)"
    '
    'MenuItem10
    '
    Me.MenuItem10.Index = 2
    Me.MenuItem10.Text = "-"
    '
    'MenuItemFilter
    '
    Me.MenuItemFilter.Index = 3
    Me.MenuItemFilter.Text = "選択フィルタ(&S)"
    '
    'MenuItemFilterCancel
    '
    Me.MenuItemFilterCancel.Index = 4
    Me.MenuItemFilterCancel.Text = "フィルタ解除(&C)"
    '
    'MenuItem9
    '
    Me.MenuItem9.Index = 5
    Me.MenuItem9.Text = "-"
    '
    'MenuItemDelete
    '
    Me.MenuItemDelete.Index = 6
    Me.MenuItemDelete.Text = "選択行削除(&D)"
    '
    'MenuItem5
    '
    Me.MenuItem5.Index = 7
    Me.MenuItem5.Text = "-"
    '
    'MenuItemAllSelect
    '
    Me.MenuItemAllSelect.Index = 8
    Me.MenuItemAllSelect.Text = "全選択（&A)"
    '
    'MenuItemSelectChange
    '
    Me.MenuItemSelectChange.Index = 9
    Me.MenuItemSelectChange.Text = "選択切り替え(&I)"
    '
    'MenuItem8
    '
    Me.MenuItem8.Index = 10
    Me.MenuItem8.Text = "-"
    '
    'MenuItemRename
    '
    Me.MenuItemRename.Index = 11
    Me.MenuItemRename.Text = "ファイル名変更(&N)"
    '
    'MenuItemRenameBatch
    '
    Me.MenuItemRenameBatch.Index = 12
    Me.MenuItemRenameBatch.Text = "ファイル名一括変更(&R)"
    '
    'MenuItemRenameEx
    '
    Me.MenuItemRenameEx.Index = 13
    Me.MenuItemRenameEx.Text = "拡張子一括変更(&X)"
    '
    'MenuItem17
    '
    Me.MenuItem17.Index = 14
    Me.MenuItem17.Text = "-"
    '
    'MenuItemTitleOnly
    '
    Me.MenuItemTitleOnly.Index = 15
    Me.MenuItemTitleOnly.Text = "ファイル名タイトルのみ(&T)"
    '
    'MenuItem16
    '
    Me.MenuItem16.Index = 16
    Me.MenuItem16.Text = "-"
    '
    'MenuItemPlayList
    '
    Me.MenuItemPlayList.Index = 17
    Me.MenuItemPlayList.Text = "PLAYLIST情報取得(&P)"
    '
    'MenuItemStreamInfo
    '
    Me.MenuItemStreamInfo.Index = 18
    Me.MenuItemStreamInfo.Text = "STREAM情報取得(&G)"
    '
    'MenuItemExe
    '
    Me.MenuItemExe.Index = 2
    Me.MenuItemExe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemOpen, Me.MenuItemPgm, Me.MenuItemExp})
    Me.MenuItemExe.Text = "実行(&X)"
    '
    'MenuItemOpen
    '
    Me.MenuItemOpen.Index = 0
    Me.MenuItemOpen.Text = "ファイルを開く(&F)"
    '
    'MenuItemPgm
    '
    Me.MenuItemPgm.Index = 1
    Me.MenuItemPgm.Text = "プログラム選択(&T)"
    '
    'MenuItemExp
    '
    Me.MenuItemExp.Index = 2
    Me.MenuItemExp.Text = "エクスプローラ(&X)"
    '
    'MenuItemView
    '
    Me.MenuItemView.Index = 3
    Me.MenuItemView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemAllowEdit, Me.MenuItemInfo, Me.MenuItemToolTip, Me.MenuItem3, Me.MenuItemAribGaiji, Me.MenuItemAribGaijiOut, Me.MenuItem13, Me.MenuItemOption, Me.MenuItem18, Me.MenuItemVer})
    Me.MenuItemView.Text = "表示(&V)"
    '
    'MenuItemAllowEdit
    '
    Me.MenuItemAllowEdit.Index = 0
    Me.MenuItemAllowEdit.Text = "編集モード(&E)"
    '
    'MenuItemInfo
    '
    Me.MenuItemInfo.Index = 1
    Me.MenuItemInfo.Text = "番組情報(&R)"
    '
    'MenuItemToolTip
    '
    Me.MenuItemToolTip.Index = 2
    Me.MenuItemToolTip.Text = "ツールチップ(&T)"
    '
    'MenuItem3
    '
    Me.MenuItem3.Index = 3
    Me.MenuItem3.Text = "-"
    '
    'MenuItemAribGaiji
    '
    Me.MenuItemAribGaiji.Index = 4
    Me.MenuItemAribGaiji.Text = "ARIB外字(&G)"
    '
    'MenuItemAribGaijiOut
    '
    Me.MenuItemAribGaijiOut.Index = 5
    Me.MenuItemAribGaijiOut.Text = "ARIB外字表示(&V)"
    '
    'MenuItem13
    '
    Me.MenuItem13.Index = 6
    Me.MenuItem13.Text = "-"
    '
    'MenuItemOption
    '
    Me.MenuItemOption.Index = 7
    Me.MenuItemOption.Text = "オプション(&O)"
    '
    'MenuItem18
    '
    Me.MenuItem18.Index = 8
    Me.MenuItem18.Text = "-"
    '
    'MenuItemVer
    '
    Me.MenuItemVer.Index = 9
    Me.MenuItemVer.Text = "バージョン情報(&A)"
    '
    'chkAllowEdit
    '
    Me.chkAllowEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chkAllowEdit.Appearance = System.Windows.Forms.Appearance.Button
    Me.chkAllowEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.chkAllowEdit.Location = New System.Drawing.Point(840, 344)
    Me.chkAllowEdit.Name = "chkAllowEdit"
    Me.chkAllowEdit.Size = New System.Drawing.Size(84, 23)
    Me.chkAllowEdit.TabIndex = 16
    Me.chkAllowEdit.Text = "編集モード"
    Me.chkAllowEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'txtCell
    '
    Me.txtCell.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.txtCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(239, Byte), Integer))
    Me.txtCell.Location = New System.Drawing.Point(356, 320)
    Me.txtCell.Name = "txtCell"
    Me.txtCell.ReadOnly = True
    Me.txtCell.Size = New System.Drawing.Size(152, 19)
    Me.txtCell.TabIndex = 1
    Me.txtCell.Text = ""
    '
    'Process1
    '
    Me.Process1.SynchronizingObject = Me
    '
    'cmnCol
    '
    Me.cmnCol.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniCol00, Me.mniCol01, Me.mniCol02, Me.mniCol03, Me.mniCol04, Me.mniCol05, Me.mniCol06, Me.mniCol07, Me.mniCol08, Me.mniCol09, Me.mniCol10, Me.mniCol11, Me.mniCol12, Me.mniCol13, Me.mniCol14, Me.mniCol15, Me.mniCol16})
    '
    'mniCol00
    '
    Me.mniCol00.Index = 0
    Me.mniCol00.Text = "放送局"
    '
    'mniCol01
    '
    Me.mniCol01.Checked = True
    Me.mniCol01.Enabled = False
    Me.mniCol01.Index = 1
    Me.mniCol01.Text = "番組名"
    '
    'mniCol02
    '
    Me.mniCol02.Index = 2
    Me.mniCol02.Text = "録画日"
    '
    'mniCol03
    '
    Me.mniCol03.Index = 3
    Me.mniCol03.Text = "曜日"
    '
    'mniCol04
    '
    Me.mniCol04.Index = 4
    Me.mniCol04.Text = "録画時刻"
    '
    'mniCol05
    '
    Me.mniCol05.Index = 5
    Me.mniCol05.Text = "録画時間"
    '
    'mniCol06
    '
    Me.mniCol06.Index = 6
    Me.mniCol06.Text = "SIZE"
    '
    'mniCol07
    '
    Me.mniCol07.Index = 7
    Me.mniCol07.Text = "STREAM"
    '
    'mniCol08
    '
    Me.mniCol08.Index = 8
    Me.mniCol08.Text = "PLAYLIST"
    '
    'mniCol09
    '
    Me.mniCol09.Index = 9
    Me.mniCol09.Text = "字幕ファイル"
    '
    'mniCol10
    '
    Me.mniCol10.Index = 10
    Me.mniCol10.Text = "中間ファイル"
    '
    'mniCol11
    '
    Me.mniCol11.Index = 11
    Me.mniCol11.Text = "ログファイル"
    '
    'mniCol12
    '
    Me.mniCol12.Index = 12
    Me.mniCol12.Text = "番組内容"
    '
    'mniCol13
    '
    Me.mniCol13.Index = 13
    Me.mniCol13.Text = "詳細情報"
    '
    'mniCol14
    '
    Me.mniCol14.Index = 14
    Me.mniCol14.Text = "No"
    '
    'mniCol15
    '
    Me.mniCol15.Index = 15
    Me.mniCol15.Text = "元ファイル名"
    '
    'mniCol16
    '
    Me.mniCol16.Index = 16
    Me.mniCol16.Text = "Packet"
    '
    'ToolTipDG
    '
    Me.ToolTipDG.Active = False
    '
    'frmPLLIB
    '
    Me.AllowDrop = True
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
    Me.ClientSize = New System.Drawing.Size(1008, 394)
    Me.Controls.Add(Me.btnDelete)
    Me.Controls.Add(Me.btnAllSelect)
    Me.Controls.Add(Me.btnOpen)
    Me.Controls.Add(Me.btnFolder)
    Me.Controls.Add(Me.StatusBar1)
    Me.Controls.Add(Me.txt番組名)
    Me.Controls.Add(Me.txtStream)
    Me.Controls.Add(Me.txtCell)
    Me.Controls.Add(Me.dgrPLLIB)
    Me.Controls.Add(Me.btnPgm)
    Me.Controls.Add(Me.btnExp)
    Me.Controls.Add(Me.btnListSave)
    Me.Controls.Add(Me.btnFilter)
    Me.Controls.Add(Me.btnFilterCancel)
    Me.Controls.Add(Me.btnEnd)
    Me.Controls.Add(Me.btnListOpen)
    Me.Controls.Add(Me.chkAllowEdit)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Menu = Me.MainMenu1
    Me.Name = "frmPLLIB"
    Me.Text = TITLE
    CType(Me.dsPLLIB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dgrPLLIB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel8, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBarPanel9, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
