''' <summary>
''' Extends the grid with per-cell number formatting, value-triggered cell locking, limits on how
''' many check boxes or image toggles a row may have on, help text per cell, Enter-key navigation,
''' and a row copy, paste, insert and delete menu. Adding a column resets the per-column arrays and
''' the lock-rule table, and adding rows rebuilds every per-cell array from the per-column defaults.
''' Columns therefore have to be set up first, then rows, then formats, rules and read-only flags.
''' Edits, clicks, pastes and row shifts all end in Set_CellEditData. It matches the row's values
''' against the rules from Set_CellTVal, locks and colors cells, applies the count limits and, with
''' AEC_ReadOnly_Flg on, the per-cell read-only overrides. mbInpRowCount is the number of leading
''' rows that hold data, kept current by Set_LineNo while LineFlg is on. It bounds where paste,
''' insert and delete may act and which menu items are enabled.
''' </summary>
Public Class AEC_GRID
    Inherits System.Windows.Forms.DataGridView

    Public Err_Flg As Boolean = False
    ''' <summary>
    ''' Per-column default format string, "##0" unless Set_KetaMoji changes it. RowsAdded copies it
    ''' into KetaMoji for every cell of the column.
    ''' </summary>
    Private KetaMoji_Col() As String
    ''' <summary>
    ''' Per-column default for whether edited or pasted text is reformatted. RowsAdded copies it
    ''' into KetaEdit for every cell.
    ''' </summary>
    Private KetaEdit_Col() As Boolean
    ''' <summary>
    ''' Per-cell format strings, indexed column first and row second. ImgValue and HelpMsgTxt use
    ''' the opposite order.
    ''' </summary>
    Private KetaMoji(,) As String
    ''' <summary>
    ''' Per-cell reformat switch, indexed (column, row). CellEndEdit and the paste routines apply
    ''' KetaMoji only where this is True.
    ''' </summary>
    Private KetaEdit(,) As Boolean
    ''' <summary>
    ''' Per-cell read-only overrides, indexed (column, row) as AEC_Cell_ReadOnly takes them. They
    ''' are applied by Set_CellReadOnly and by Enter navigation when ReadOnly_Skip_Flg is on.
    ''' </summary>
    Private Cell_ReadOnly(,) As Boolean                            '隠し機能（表示を行い、内部で制御するため）
    ''' <summary>
    ''' Count of leading rows holding data. Paste and copy-insert may start at most one row past it,
    ''' insert and delete shift rows only within it, and the menu enables items from it.
    ''' </summary>
    Private mbInpRowCount As Integer = 0                    '　入力行数

    Private CpyMoji(,) As String                   '　コピー時のデータ、２次元インデックスを使用 1st:行　2nd:セル
    Private CpyGyoCount As Integer                      '　コピー領域の行数'　貼付時の計算目的のための使用
    Private CpyRetCount As Integer                   '　コピー領域の列数　 '　貼付時の計算目的のための使用
    Private GridName As String = ""                   ' エラーメッセージ表示用、グリッドの名称
    ''' <summary>
    ''' Copy, paste and copy-insert run only while this is 0, and nothing in this class assigns it
    ''' any other value.
    ''' </summary>
    Private CpyMode As Integer = 0                      ' １：行挿入時にコピーデータが受領済み可能処理
    '　GridViewのデフォルト機能以上の機能を実行するための判断する支給
    Private MenuFlg                 As Boolean = False
    Private KeyCmdDelFlg As Boolean = False
    ''' <summary>
    ''' While True, Set_LineNo writes row numbers into the headers and recounts mbInpRowCount.
    ''' </summary>
    Private LineFlg                 As Boolean = False
    ''' <summary>
    ''' Back color of locked cells. Enter navigation also compares cell styles to this and
    ''' NotEdit_FrColor to recognize cells already painted as locked.
    ''' </summary>
    Private NotEdit_BkColor         As Color
    Private NotEdit_FrColor         As Color
    ''' <summary>
    ''' Back color for a checked box or an image cell whose ImgValue is True.
    ''' </summary>
    Private ChkBkOn_BkColor         As Color
    ''' <summary>
    ''' Selection colors written into each cell's style by the lock routines. Set_CellColorSelected
    ''' keeps them equal to the grid's default selection colors.
    ''' </summary>
    Private Selected_BkColor        As Color
    Private Selected_FrColor        As Color
    ''' <summary>
    ''' Default colors kept in step by Set_CellColorDefault. Default_BkColor is the selection back
    ''' color of an unset image cell while SelectCellColor_Flg is on.
    ''' </summary>
    Private Default_BkColor         As Color
    Private Default_FrColor         As Color

    '　LostFocusイベントが発生しないため、フォーカスを失うためのイベント発生を確認フラグ
    Private LeaveEv_Flg             As Integer
    ''' <summary>
    ''' Cleared by RowsAdded and set at the end of CellEnter. The first cell entered after rows are
    ''' added therefore does not open a combo box editor.
    ''' </summary>
    Private Cmb_Clk_Flg             As Boolean
    ''' <summary>
    ''' With this on, moving to a cell below row 0 makes the cell read-only when the row above has
    ''' no text, so input has to go row by row.
    ''' </summary>
    Private EnterFlg                As Boolean = False

    Private HelpFlg                 As Boolean = False
    ''' <summary>
    ''' Help text per cell, indexed (row, column). The help label shows it whenever the current cell
    ''' changes or is clicked, as long as HelpFlg is on.
    ''' </summary>
    Private HelpMsgTxt(,) As String
    Private HelpMsg_RowTxt() As String
    Private HelpMsg_ColTxt() As String

    Private HelpLabel                 As Object = Nothing

    ''' <summary>
    ''' Turns on the per-row limit on checked boxes and True image cells, enforced by
    ''' Set_CellEditData_ChkBox and Set_CellEditData_Image.
    ''' </summary>
    Private Gyo_CFlg As Boolean = False         ' 行統括チェックフラグ追加
    ''' <summary>
    ''' Maximum number of visible checked boxes, and separately of True image cells, in one row. At
    ''' 0 the limit routines do nothing.
    ''' </summary>
    Private Gyo_Nmax As Integer = 0         ' 行統括チェック個数フラグ追加
    ''' <summary>
    ''' When on, a selected cell keeps its own back color (green when on, column default when off)
    ''' instead of the navy selection color.
    ''' </summary>
    Private SelectCellColor_Flg As Boolean = False  ' 選択時の色をそのままにするかのフラグ

    ''' <summary>
    ''' When off, Set_CellEditData does nothing, so no lock rule, count limit or read-only override
    ''' is applied.
    ''' </summary>
    Private Cell_EditFlg As Boolean = True
    ''' <summary>
    ''' When off, Set_CellEditColor leaves colors unchanged.
    ''' </summary>
    Private Cell_Col_Flg As Boolean = True
    '　セル制御のためのクラス宣言
    Public Structure GyoEditFlg
        Dim G_Flg() As EditFlgData
        ' 初期化時に配列数の入力がある Redim GYO_Edit(n)
        Dim Np As Integer
        '　変更セル数
    End Structure
    ''' <summary>
    ''' One trigger value (Moji) of a judge column. EF is indexed by column, and True marks a column
    ''' to lock in the same row when the judge cell's text equals Moji.
    ''' </summary>
    Public Structure EditFlgData
        Dim EF() As Boolean
        Dim Moji As String
        Dim Edt_Moji As String
    End Structure
    ''' <summary>
    ''' Rule table indexed by judge column. Set_EditFlgData empties it each time a column is added,
    ''' so rules have to be registered after the last column exists.
    ''' </summary>
    Private GyoEdit() As GyoEditFlg
    ''' <summary>
    ''' When on, paste skips cells that are read-only; when off, paste writes into them too.
    ''' </summary>
    Private CellPst_ReadOnlyFlg As Boolean = False
    ''' <summary>
    ''' Upper and lower bounds applied to text columns in CellValueChanged; 0 disables each. They
    ''' are held as Double but set through Integer properties, so only whole numbers reach them.
    ''' </summary>
    Private Cell_MAX_Value As Double
    Private Cell_MIN_Value As Double

    ''' <summary>
    ''' On/off state per cell, indexed (row, column). Image cells show Img_Val_True or Img_Val_False
    ''' from it. The disable-button and disable-combo setters also record their Enabled state here.
    ''' </summary>
    Public ImgValue(,) As Boolean
    ''' <summary>
    ''' Images per column for the off, on and locked states of image cells. They are resized, and so
    ''' cleared, on every column addition, so they must be filled after the columns are built.
    ''' </summary>
    Public Img_Val_False() As Image
    Public Img_Val_True() As Image
    Public Img_Enb_False() As Image
    ''' <summary>
    ''' Starts as False, which Visual Basic compares equal to 0, so by default a locked image cell
    ''' shows its Img_Enb_False image. Any nonzero value keeps the current image.
    ''' </summary>
    Private Img_Enb_Change As Object = False
    ''' <summary>
    ''' Same convention for text cells: while it equals 0, locking writes "--" into the cell and
    ''' unlocking clears "--" back to "".
    ''' </summary>
    Private Txt_Enb_Change As Object = False
    ''' <summary>
    ''' When on, clicking an editable image cell toggles it. When off, a click only turns it on.
    ''' </summary>
    Private Img_Click_Flg As Boolean = True
    ''' <summary>
    ''' When on, Set_CellReadOnly copies Cell_ReadOnly over each cell's ReadOnly after the lock
    ''' rules have run.
    ''' </summary>
    Private Cell_ReadOnly_Flg As Boolean = False
    ''' <summary>
    ''' When on, Enter navigation passes over read-only cells instead of stopping on them.
    ''' </summary>
    Private ReadOnly_Skip_Flg As Boolean = False

    Public Property [Aec_Img_Click_Flg] As Boolean
        Set(value As Boolean)
            Img_Click_Flg = value
        End Set
        Get
            Return Img_Click_Flg
        End Get
    End Property
    Public Property [AEC_HelpMsgFlag]() As Boolean
        Set(value As Boolean)
            HelpFlg = value
        End Set
        Get
            Return HelpFlg
        End Get
    End Property

    ''' <summary>
    ''' Index is a column when gsw is 0 and a row otherwise. Setting writes the text into every cell
    ''' of that column or row, so the later call wins where they cross. For example, setting column
    ''' 2 and then row 0 leaves cell (0, 2) with the row text. Set it after rows exist, because
    ''' RowsAdded and ColumnAdded resize the arrays and clear them.
    ''' </summary>
    Public Property [AEC_HelpMsgTxt](Index As Integer, Optional ByVal gsw As Integer = 0) As String
        Set(value As String)
            '  ヘルプメッセージのデータ格納
            If gsw = 0 Then
                '  列に関するヘルプメッセージ
                HelpMsg_ColTxt(Index) = value
                ' RowCount bounds the fill, so rows added later start with empty help text and the
                ' column text must be set again.
                For i As Integer = 0 To RowCount - 1
                    HelpMsgTxt(i, Index) = HelpMsg_ColTxt(Index)
                Next i
            Else
                '  行に関するヘルプメッセージ
                HelpMsg_RowTxt(Index) = value
                For j As Integer = 0 To ColumnCount - 1
                    HelpMsgTxt(Index, j) = HelpMsg_RowTxt(Index)
                Next j
            End If
        End Set
        Get
            If gsw = 0 Then
                Return HelpMsg_ColTxt(Index)
            Else
                Return HelpMsg_RowTxt(Index)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Held as Object and used late-bound through .Text, so any control with a Text property works.
    ''' </summary>
    Public Property [AEC_HelpMsgCtl]() As Object
        Set(value As Object)
            HelpLabel = value
        End Set
        Get
            Return HelpLabel
        End Get
    End Property
    Public Property [AEC_CellColorCheckOn]() As Color
        Set(value As Color)
            ChkBkOn_BkColor = value
        End Set
        Get
            Return ChkBkOn_BkColor
        End Get
    End Property
    Public Property [AEC_CellBackColorNotEdit]() As Color
        Set(value As Color)
            NotEdit_BkColor = value
        End Set
        Get
            Return NotEdit_BkColor
        End Get
    End Property
    Public Property [AEC_CellForeColorNotEdit]() As Color
        Set(value As Color)
            NotEdit_FrColor = value
        End Set
        Get
            Return NotEdit_FrColor
        End Get
    End Property

    ''' <summary>
    ''' Writes mbInpRowCount directly. With LineFlg on, the next Set_LineNo replaces this value with
    ''' the counted data rows.
    ''' </summary>
    Public Property [AEC_RowCount]() As Integer
        Set(value As Integer)
            mbInpRowCount = value
        End Set
        Get
            Return mbInpRowCount
        End Get
    End Property
    Public Property [AEC_LineNoFlag]() As Boolean
        Set(value As Boolean)
            LineFlg = value
        End Set
        Get
            Return LineFlg
        End Get
    End Property
    ''' <summary>
    ''' Attaches ContextMenuStrip1 when turned on and detaches any menu when turned off.
    ''' </summary>
    Public Property [AEC_LineMenuFlag]() As Boolean
        Set(value As Boolean)
            MenuFlg = value
            If MenuFlg = True Then
                ContextMenuStrip = ContextMenuStrip1
            Else
                ContextMenuStrip = Nothing
            End If
        End Set
        Get
            Return MenuFlg
        End Get
    End Property
    Public Property [AEC_GridName]() As String
        Set(value As String)
            GridName = value
        End Set
        Get
            Return GridName
        End Get
    End Property
    Public Property AEC_KeyCmdDelFlg() As Boolean
        Set(value As Boolean)
            KeyCmdDelFlg = value
        End Set

        Get
            Return KeyCmdDelFlg
        End Get
    End Property

    Public Property [AEC_EnterFlg]() As Boolean
        Set(value As Boolean)
            EnterFlg = value
        End Set
        Get
            Return EnterFlg
        End Get
    End Property
    Public Property [AEC_Gyo_CFlg]() As Boolean
        Set(value As Boolean)
            Gyo_CFlg = value
        End Set
        Get
            Return Gyo_CFlg
        End Get
    End Property
    Public Property [AEC_Gyo_Nmax]() As Integer
        Set(value As Integer)
            Gyo_Nmax = value
        End Set
        Get
            Return Gyo_Nmax
        End Get
    End Property

    ' SelectCellColor_Flg
    Public Property [AEC_SelectCellColor_Flg]() As Boolean
        Set(value As Boolean)
            SelectCellColor_Flg = value
        End Set
        Get
            Return SelectCellColor_Flg
        End Get
    End Property
    Public Property [AEC_Cell_EditFlg]() As Boolean
        Set(value As Boolean)
            Cell_EditFlg = value
        End Set
        Get
            Return Cell_EditFlg
        End Get
    End Property
    Public Property [AEC_Cell_Col_Flg]() As Boolean
        Set(value As Boolean)
            Cell_Col_Flg = value
        End Set
        Get
            Return Cell_Col_Flg
        End Get
    End Property
    Public Property [AEC_CellPst_ReadOnlyFlg]() As Boolean
        Set(value As Boolean)
            CellPst_ReadOnlyFlg = value
        End Set
        Get
            Return CellPst_ReadOnlyFlg
        End Get
    End Property

    Public Property [AEC_LeaveEv_Flg]() As Integer
        Set(value As Integer)
            LeaveEv_Flg = value
        End Set
        Get
            Return LeaveEv_Flg
        End Get
    End Property
    ''' <summary>
    ''' Integer property over a Double field, so a bound such as 2.5 cannot be expressed and 0 turns
    ''' the bound off.
    ''' </summary>
    Public Property [AEC_Cell_MAX_Value]() As Integer
        Set(value As Integer)
            Cell_MAX_Value = value
        End Set
        Get
            Return Cell_MAX_Value
        End Get
    End Property
    Public Property [AEC_Cell_MIN_Value]() As Integer
        Set(value As Integer)
            Cell_MIN_Value = value
        End Set
        Get
            Return Cell_MIN_Value
        End Get
    End Property
    ''' <summary>
    ''' Typed Integer while the field is an Object starting as False. Read before any set, it
    ''' converts False and returns 0.
    ''' </summary>
    Public Property [AEC_Img_Enb_Change]() As Integer
        Set(value As Integer)
            Img_Enb_Change = value
        End Set
        Get
            Return Img_Enb_Change
        End Get
    End Property
    Public Property [AEC_Txt_Enb_Change]() As Integer
        Set(value As Integer)
            Txt_Enb_Change = value
        End Set
        Get
            Return Txt_Enb_Change
        End Get
    End Property
    Public Property [AEC_ReadOnly_Flg]() As Boolean
        Set(value As Boolean)
            '　Cell.ReadOnlyプロパティが設定できない仕様
            '　めんどくさいが、　自前設定＝自前制御を行う
            Cell_ReadOnly_Flg = value
        End Set
        Get
            Return Cell_ReadOnly_Flg
        End Get
    End Property
    ''' <summary>
    ''' The first index is the column and the second the row, matching Cell_ReadOnly. Valid only
    ''' after rows are added, since RowsAdded rebuilds the array and clears every flag.
    ''' </summary>
    Public Property [AEC_Cell_ReadOnly](i As Integer, j As Integer) As Boolean
        Set(value As Boolean)
            Cell_ReadOnly(i, j) = value
        End Set
        Get
            Return Cell_ReadOnly(i, j)
        End Get
    End Property
    Public Property [AEC_ReadOnly_Skip_Flg]() As Boolean
        Set(value As Boolean)
            ReadOnly_Skip_Flg = value
        End Set
        Get
            Return ReadOnly_Skip_Flg
        End Get
    End Property

    Public Sub New()
        ' Runs first so that the members it creates exist before the settings below use them.
        Me.InitializeComponent()
        GridName = ""
        Err_Flg = False
        MenuFlg = False
        LineFlg = False
        HelpFlg = False
        mbInpRowCount = 0
        LeaveEv_Flg = 0
        CpyMode = 0
        ' Copy and cut put the selected cells on the clipboard as tab-separated lines without
        ' headers, the same layout the paste routines split on.
        ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        ' 複数の選択を行う
        MultiSelect = True
        ' 行全体の選択を行う
        SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        ' 行の追加の不可
        AllowUserToAddRows = False
        '行の削除の不可
        AllowUserToDeleteRows = False
        '行の変更の不可
        AllowUserToResizeRows = False
        '列の変更 の不可
        AllowUserToResizeColumns = False
        '列の並べ替えの不可
        AllowUserToOrderColumns = False
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        ' ヘルダーの　センタリング
        RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Each row made from the template gets a dgvRowHeaderCell, so row numbers are converted to
        ' text and drawn by that class.
        RowTemplate.HeaderCell = New dgvRowHeaderCell() '行ヘッダセルの更新

        Selected_FrColor = Color.White
        Selected_BkColor = Color.Navy
        DefaultCellStyle.SelectionForeColor = Color.White
        DefaultCellStyle.SelectionBackColor = Color.Navy
        Default_FrColor = Color.Black
        Default_BkColor = Color.White

        DefaultCellStyle.ForeColor = Color.Black
        DefaultCellStyle.BackColor = Color.White
        NotEdit_BkColor = Color.LightGray
        NotEdit_FrColor = Color.Black
        ChkBkOn_BkColor = Color.LightGreen
        HelpLabel = Nothing
        ' Fixed row height, and AutoSizeRowsMode is None, so rows are not resized to their
        ' contents.
        RowTemplate.Height = 18
        '   Hideコントロール
        ShowCellToolTips = False
        KeyCmdDelFlg = False

        ' Typing or F2 starts editing; CellEnter sends F2 to open combo boxes on entry.
        EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

        DoubleBuffered = True
        ' Zero bounds mean no clamping in CellValueChanged.
        Cell_MAX_Value = 0
        Cell_MIN_Value = 0

    End Sub

    ''' <summary>
    ''' Replaces all columns with nCol text columns limited to 32 characters. Each Add raises
    ''' ColumnAdded, which resets formats, rules, images and help texts, so call it before adding
    ''' rows or registering rules. With nCol 0 the grid is left without columns.
    ''' </summary>
    Public Sub Set_GridofRowCount_TxtAll(ByVal nCol As Integer)
        ''列数の生成
        Columns.Clear()
        Dim mTbc1(nCol - 1) As DataGridViewTextBoxColumn
        For lll As Integer = 0 To nCol - 1
            mTbc1(lll) = New DataGridViewTextBoxColumn
            mTbc1(lll).MaxInputLength = 32
            Columns.Add(mTbc1(lll))
        Next lll

    End Sub
    ''' <summary>
    ''' Replaces all columns with nCol check box columns in Popup style. As with the text version,
    ''' every Add resets the per-column state.
    ''' </summary>
    Public Sub Set_GridofRowCount_ChkAll(ByVal nCol As Integer)
        ''列数つくる
        Columns.Clear()
        Dim mTbc1(nCol - 1) As DataGridViewCheckBoxColumn
        For lll As Integer = 0 To nCol - 1
            mTbc1(lll) = New DataGridViewCheckBoxColumn
            Columns.Add(mTbc1(lll))
            mTbc1(lll).FlatStyle = FlatStyle.Popup

        Next lll

    End Sub
    ''' <summary>
    ''' sw selects the check box style: 0 Flat, 1 Popup, 2 Standard, 3 System; any other value
    ''' leaves the style unchanged. The column must be a check box column or the cast throws.
    ''' </summary>
    Public Sub Set_GridCol_Chk_FlatStyle(ByVal nCol As Integer, ByVal sw As Integer)
        Dim mCBC = DirectCast(Columns(nCol), DataGridViewCheckBoxColumn)
        Select Case sw
            Case 0
                mCBC.FlatStyle = FlatStyle.Flat
            Case 1
                mCBC.FlatStyle = FlatStyle.Popup
            Case 2
                mCBC.FlatStyle = FlatStyle.Standard
            Case 3
                mCBC.FlatStyle = FlatStyle.System
        End Select
    End Sub
    ''' <summary>
    ''' Replaces the column at ColIndex with a combo box column whose items come from Moji split on
    ''' "|"; for example "A|B|C" gives three items. The new column has default header text and
    ''' width, and the insert raises ColumnAdded, which resets all per-column state.
    ''' </summary>
    Public Sub Set_GridofCol_ComboBox(ByVal ColIndex As Integer, ByVal Moji As String)
        Dim DSbc = New BindingSource
        Dim DC2 = New DataGridViewComboBoxColumn
        DC2.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        '☆DataGridViewのコンボボックスのデフォルト値未選択の実装方法
        DC2.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

        Dim TB() As String
        Dim i As Integer
        TB = Moji.Split("|")
        ' コンボボックスに選択項目の追加
        For i = 0 To TB.Length - 1
            DSbc.Add(TB(i))
        Next i
        DC2.DataSource = DSbc
        Dim tc As DataGridViewColumn
        tc = Columns(ColIndex)
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, DC2)
        Moji = tc.CellType.Name
        tc.Dispose()
        i = ColumnCount
    End Sub
    ''' <summary>
    ''' Gives one cell its own item list and selects the first item. The cell must already be a
    ''' combo box cell, and DS must hold at least one item for Item(0).
    ''' </summary>
    Public Sub Set_GridofCell_ComboBox(ByVal ColIndex As Integer, ByVal RowIndex As Integer, ByRef DS As BindingSource)
        Dim selCell As DataGridViewComboBoxCell
        selCell = Rows(RowIndex).Cells(ColIndex)
        ' The drop-down list is as wide as the cell.
        selCell.DropDownWidth = selCell.Size.Width
        selCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox

        selCell.DataSource = DS
        'データの中の先頭にフォーカスを設定
        selCell.Value = DS.Item(0)

    End Sub

    ''' <summary>
    ''' Same as Set_GridofCol_ComboBox but builds a DataGridViewDisableComboBoxColumn. Its cells can
    ''' be greyed out through Set_DisabledComboBoxEnabled, which Set_CellEditData calls when it
    ''' locks or unlocks them.
    ''' </summary>
    Public Sub Set_GridofCol_DisabledComboBox(ByVal ColIndex As Integer, ByVal Moji As String)
        Dim DSbc = New BindingSource
        Dim DC2 = New DataGridViewDisableComboBoxColumn
        DC2.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        '☆DataGridViewのコンボボックスのデフォルト値未選択の実装方法
        DC2.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        Dim TB() As String
        Dim i As Integer
        TB = Moji.Split("|")
        ' コンボボックスに選択項目の追加
        For i = 0 To TB.Length - 1
            DSbc.Add(TB(i))
        Next i
        DC2.DataSource = DSbc
        Dim tc As DataGridViewColumn
        tc = Columns(ColIndex)
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, DC2)
        Moji = tc.CellType.Name
        tc.Dispose()
        i = ColumnCount
    End Sub
    ''' <summary>
    ''' Per-cell item list for a disable combo cell. The cell must be a
    ''' DataGridViewDisableComboBoxCell and DS must hold at least one item.
    ''' </summary>
    Public Sub Set_GridofCell_DisabledComboBox(ByVal ColIndex As Integer, ByVal RowIndex As Integer, ByRef DS As BindingSource)
        Dim selCell As DataGridViewDisableComboBoxCell
        selCell = Rows(RowIndex).Cells(ColIndex)
        selCell.DropDownWidth = selCell.Size.Width
        selCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox

        selCell.DataSource = DS
        'データの中の先頭にフォーカスを設定
        selCell.Value = DS.Item(0)
    End Sub
    ''' <summary>
    ''' Replaces the column at ColIndex with a 32-character text column. Like every replacement here
    ''' it raises ColumnAdded and resets all per-column state.
    ''' </summary>
    Public Sub Set_GridofCol_TextBox(ByVal ColIndex As Integer)

        Dim TBC1 = New DataGridViewTextBoxColumn

        TBC1.MaxInputLength = 32
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, TBC1)

    End Sub
    ''' <summary>
    ''' Replaces the column at ColIndex with a check box column.
    ''' </summary>
    Public Sub Set_GridofCol_CheckBox(ByVal ColIndex As Integer)
        Dim BT2 = New DataGridViewCheckBoxColumn
        ' Mono's check box cell refuses Popup and throws, so the style is left at its default there.
        If Type.GetType("Mono.Runtime") Is Nothing Then BT2.FlatStyle = FlatStyle.Popup
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, BT2)
    End Sub
    ''' <summary>
    ''' Replaces the column at ColIndex with an image column. Cells get their pictures from
    ''' Img_Val_True and Img_Val_False as ImgValue changes.
    ''' </summary>
    Public Sub Set_GridofCol_Image(ByVal ColIndex As Integer)
        Dim BT = New DataGridViewImageColumn
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, BT)
    End Sub
    ''' <summary>
    ''' Same, with Bmp as the column's default image for cells that have no value.
    ''' </summary>
    Public Sub Set_GridofCol_Image(ByVal ColIndex As Integer, ByVal Bmp As Bitmap)
        Dim BT = New DataGridViewImageColumn
        BT.Image = Bmp
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, BT)
    End Sub
    ''' <summary>
    ''' Replaces the column at ColIndex with a plain button column.
    ''' </summary>
    Public Sub Set_GridofCol_Button(ByVal ColIndex As Integer)
        Dim BT As New DataGridViewButtonColumn
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, BT)
    End Sub
    ''' <summary>
    ''' Replaces all columns with nCol button columns with empty captions.
    ''' </summary>
    Public Sub Set_GridofRowCount_BtnAll(ByVal nCol As Integer)
        Columns.Clear()
        Dim mTbc1(nCol - 1) As DataGridViewButtonColumn
        For lll As Integer = 0 To nCol - 1
            mTbc1(lll) = New DataGridViewButtonColumn
            mTbc1(lll).Text = ""
            Columns.Add(mTbc1(lll))
        Next lll

    End Sub
    ''' <summary>
    ''' Replaces the column at ColIndex with a button column whose cells can be drawn disabled
    ''' through Set_DisableButtonEnabled.
    ''' </summary>
    Public Sub Set_GridofCol_DisableButton(ByVal ColIndex As Integer)
        Dim BT = New DataGridViewDisableButtonColumn
        ' 既存のコンボボックスの削除
        Columns.RemoveAt(ColIndex)
        ' 変更コンボボックスの追加
        Columns.Insert(ColIndex, BT)

    End Sub
    ''' <summary>
    ''' Replaces all columns with nCol disable-button columns with empty captions.
    ''' </summary>
    Public Sub Set_GridofRowCount_DisableBtnAll(ByVal nCol As Integer)
        Columns.Clear()
        Dim mTbc1(nCol - 1) As DataGridViewDisableButtonColumn
        For lll As Integer = 0 To nCol - 1
            mTbc1(lll) = New DataGridViewDisableButtonColumn
            mTbc1(lll).Text = ""
            Columns.Add(mTbc1(lll))
        Next lll


    End Sub
    ''' <summary>
    ''' Replaces all columns with nCol image columns.
    ''' </summary>
    Public Sub Set_GridofRowCount_ImgAll(ByVal nCol As Integer)
        Columns.Clear()
        Dim mTbc1(nCol - 1) As DataGridViewImageColumn
        For lll As Integer = 0 To nCol - 1
            mTbc1(lll) = New DataGridViewImageColumn
            Columns.Add(mTbc1(lll))
        Next lll


    End Sub


    ''' <summary>
    ''' Same, with Bmp as each column's default image.
    ''' </summary>
    Public Sub Set_GridofRowCount_ImgAll(ByVal nCol As Integer, ByVal Bmp As Bitmap)
        Columns.Clear()
        Dim mTbc1(nCol - 1) As DataGridViewImageColumn
        For lll As Integer = 0 To nCol - 1
            mTbc1(lll) = New DataGridViewImageColumn
            mTbc1(lll).Image = Bmp
            Columns.Add(mTbc1(lll))
        Next lll


    End Sub

    ''' <summary>
    ''' Shows the on or off image for one cell from ImgValue; columns that are not image columns are
    ''' left untouched. Img_Val_True and Img_Val_False must be filled for that column first.
    ''' </summary>
    Public Sub AEC_Set_Image(ByVal nRow As Integer, ByVal nCol As Integer)
        If TypeOf (Columns(nCol)) Is DataGridViewImageColumn Then
            If ImgValue(nRow, nCol) Then
                Rows(nRow).Cells(nCol).Value = Img_Val_True(nCol)
            Else
                Rows(nRow).Cells(nCol).Value = Img_Val_False(nCol)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles Enter while the grid itself has focus and no editor is open, sending it to the
    ''' custom Enter navigation.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
        If e.KeyCode = Keys.Enter Then
            Return Me.ProcessRightKey(e.KeyData)
        Else
            Return MyBase.ProcessDataGridViewKey(e)
        End If
    End Function
    ''' <summary>
    ''' Handles Enter while an editing control has focus. The key code is masked, so Enter with
    ''' Shift or Ctrl moves the same way.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If (keyData And Keys.KeyCode) = Keys.Enter Then
            Return Me.ProcessRightKey(keyData)
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    ''' <summary>
    ''' For Enter, commits the edit and moves to the next cell to the right, wrapping to the start
    ''' of the next row and from the last row back to row 0. Hidden columns are skipped, and with
    ''' ReadOnly_Skip_Flg on so are read-only cells. Any other key goes to the base handler.
    ''' </summary>
    Public Overloads Function ProcessRightKey(ByVal keyData As Keys) As Boolean
        If (keyData And Keys.KeyCode) = Keys.Enter Then

            ' The commit runs CellEndEdit first, so formatting and lock rules for the cell being
            ' left are applied before the next cell's state is read.
            Me.EndEdit()
            If Me.CurrentCell Is Nothing Then Return False
            Dim iCol As Integer, iRow As Integer, n As Integer
            iRow = Me.CurrentCell.RowIndex
            iCol = Me.CurrentCell.ColumnIndex
            n = 0
            iCol = iCol + 1
            ' Example with 3 columns and 2 rows, leaving cell (row 1, column 2): the column
            ' becomes 3, wraps to 0 and moves to row 2, which wraps to row 0, so the cursor lands
            ' on (0, 0).
            Do While True
                If iCol > Me.ColumnCount - 1 Then
                    iCol = 0
                    iRow = iRow + 1
                End If
                If iRow > Me.RowCount - 1 Then
                    iRow = 0
                End If

                ' With EnterFlg on as well, the candidate's ReadOnly is worked out again before
                ' the skip test, so the test sees the current lock.
                If ReadOnly_Skip_Flg Then
                    'Enterでフォーカス移動する時に
                    If EnterFlg Then
                        If iRow <> 0 Then
                            ' Re-evaluated only when neither color is the locked color, so a cell
                            ' painted as locked by the rules keeps its state.
                            If Rows(iRow).Cells(iCol).Style.BackColor <> NotEdit_BkColor And Rows(iRow).Cells(iCol).Style.ForeColor <> NotEdit_FrColor Then
                                Dim READ_ONLY_CHK As Integer = 0
                                ' Button and check box cells are left out of the count; only other
                                ' cells with text show that the previous row has data.
                                For j As Integer = 0 To ColumnCount - 1
                                    If (TypeOf (Rows(iRow - 1).Cells(j)) IsNot DataGridViewButtonCell) And
                                        (TypeOf (Rows(iRow - 1).Cells(j)) IsNot DataGridViewCheckBoxCell) Then
                                        ' With late binding, a Nothing value equals "", so empty
                                        ' cells do not count.
                                        If Rows(iRow - 1).Cells(j).Value <> "" Then
                                            READ_ONLY_CHK = READ_ONLY_CHK + 1
                                        End If
                                    End If
                                Next j
                                If READ_ONLY_CHK = 0 Then
                                    Rows(iRow).Cells(iCol).ReadOnly = True
                                Else
                                    'AEC_READONLYフラグを追加しDesignerで設定（Cell_ReadOnly）
                                    Rows(iRow).Cells(iCol).ReadOnly = Cell_ReadOnly(iCol, iRow)
                                End If
                            End If
                            '1行目の場合だけ上記以外
                        Else
                            Rows(iRow).Cells(iCol).ReadOnly = Cell_ReadOnly(iCol, iRow)
                        End If

                    End If
                    If Rows(iRow).Cells(iCol).ReadOnly = False And Columns(iCol).Visible = True Then
                        Exit Do
                    End If
                Else
                    If Columns(iCol).Visible = True Then Exit Do
                End If
                ' Stops after about 10000 steps when every cell is hidden or read-only, and
                ' returns False with the current cell unchanged.
                If n > 10000 Then Exit Do
                iCol = iCol + 1
                n = n + 1
            Loop

            If n > 10000 Then Return False '無限ループの阻止

            ' Moves down, wrapping to row 0, until the cell is visible. This passes over hidden
            ' rows, which the loop above does not check.
            Do While True
                If Rows(iRow).Cells(iCol).Visible Then Exit Do
                iRow = iRow + 1
                If iRow > Me.RowCount - 1 Then
                    iRow = 0
                End If
            Loop

            ' Setting the current cell raises CurrentCellChanged, which updates the help text and,
            ' with EnterFlg on, the new cell's lock.
            Me.CurrentCell = Rows(iRow).Cells(iCol)
            Return True
        End If

        Return MyBase.ProcessRightKey(keyData)
    End Function
    ''' <summary>
    ''' After an edit, text and combo cells with KetaEdit on are reformatted through Val and their
    ''' format string. For example "3" with "##0.00" becomes "3.00", and "abc" becomes "0". Row
    ''' numbers are then recounted, and for every column type the row's lock rules and limits run
    ''' again.
    ''' </summary>
    Private Sub AEC_GRID_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Me.CellEndEdit
        ' The combo test also matches DataGridViewDisableComboBoxColumn, since it derives from the
        ' combo box column.
        If TypeOf (Columns(e.ColumnIndex)) Is DataGridViewTextBoxColumn Or
            TypeOf (Columns(e.ColumnIndex)) Is DataGridViewComboBoxColumn Then
            ' Numerc TextBox Edittieru Keta Format
            If KetaEdit(e.ColumnIndex, e.RowIndex) And Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> "" Then
                Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Format(Val(Rows(e.RowIndex).Cells(e.ColumnIndex).Value),
                        KetaMoji(e.ColumnIndex, e.RowIndex))
            End If
            Set_LineNo()
        ElseIf TypeOf (Columns(e.ColumnIndex)) Is DataGridViewCheckBoxColumn Then
        ElseIf TypeOf (Columns(e.ColumnIndex)) Is DataGridViewImageColumn Then
        End If
        Set_CellEditData(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Shows the cell's help text. For combo box columns it sends F2 so the editor opens on entry.
    ''' This is skipped when the row above has no text, and skipped for the first cell entered after
    ''' rows are added.
    ''' </summary>
    Private Sub AEC_GRID_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles Me.CellEnter
        If CurrentCell.ColumnIndex >= 0 And CurrentCell.RowIndex >= 0 Then
            If HelpFlg Then
                ' HelpLabel is reached through a late-bound Text, so a control with a Text
                ' property must be assigned before AEC_HelpMsgFlag is turned on.
                HelpLabel.Text = HelpMsgTxt(CurrentCell.RowIndex, CurrentCell.ColumnIndex)
            End If
        End If

        'Cmb_Clk_Flg はコンボボックスの場合にTrue
        If Cmb_Clk_Flg Then
            If TypeOf (Columns(e.ColumnIndex)) Is DataGridViewComboBoxColumn Then
                'コンボボックスで行追加時に最初の入力時まではプルダウンを表示しない
                'combo Box 対応

                '　前行にデータが存在するか判定
                If e.RowIndex > 0 Then
                    Dim cnt As Integer
                    cnt = 0
                    ' Image columns are left out because their value is a picture, not text.
                    For i As Integer = 0 To ColumnCount - 1
                        If (TypeOf (Columns(i)) IsNot DataGridViewImageColumn) Then
                            If Rows(e.RowIndex - 1).Cells(i).Value <> "" Then
                                cnt = cnt + 1
                            End If
                        End If
                    Next i
                    '　データが存在しない場合はスキップ
                    If cnt = 0 Then GoTo EXIT_CmbFocus
                End If


                SendKeys.Send("{F2}")
            End If
        End If
        Cmb_Clk_Flg = True
EXIT_CmbFocus:
    End Sub

    ''' <summary>
    ''' Clamps numeric text to the configured bounds and writes the bound with three decimals. For
    ''' example, with a maximum of 100, "150" becomes "100.000". Writing the value raises this event
    ''' again, and the second pass finds it within range.
    ''' </summary>
    Private Sub AEC_GRID_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Me.CellValueChanged
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            If TypeOf (Columns(e.ColumnIndex)) Is DataGridViewTextBoxColumn Then
                If Cell_MAX_Value <> 0 Then
                    If Cell_MAX_Value < Val(Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Format(Cell_MAX_Value, "######0.000")
                    End If
                End If
                ' Empty cells and the "--" placeholder of locked cells are exempt from the
                ' minimum. Otherwise Val would read them as 0 and replace them with the bound.
                If Cell_MIN_Value <> 0 AndAlso Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> "" AndAlso Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> "--" Then
                    If Cell_MIN_Value > Val(Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Format(Cell_MIN_Value, "######0.000")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates the help label. With EnterFlg on, it also locks the new current cell when the row
    ''' above has no text in its non-button, non-check-box cells. Row 0 is never changed here.
    ''' </summary>
    Private Sub AEC_GRID_CurrentCellChanged(sender As Object, e As System.EventArgs) Handles Me.CurrentCellChanged
        If Me.CurrentCell Is Nothing Then Exit Sub
        If CurrentCell.ColumnIndex >= 0 And CurrentCell.RowIndex >= 0 Then
            If HelpFlg Then
                HelpLabel.Text = HelpMsgTxt(CurrentCell.RowIndex, CurrentCell.ColumnIndex)
            End If
        End If
        If EnterFlg Then
            Dim iRow As Integer, iCol As Integer
            iRow = CurrentCell.RowIndex   'フォーカスを持っているセルの行
            iCol = CurrentCell.ColumnIndex   'フォーカスを持っているセルの列
            If iRow <> 0 Then
                If Rows(iRow).Cells(iCol).Style.BackColor <> NotEdit_BkColor And Rows(iRow).Cells(iCol).Style.ForeColor <> NotEdit_FrColor Then
                    'Enterでフォーカス移動する時に
                    Dim READ_ONLY_CHK As Integer
                    READ_ONLY_CHK = 0
                    ' Without ReadOnly_Skip_Flg the cell is unlocked whenever the row above has
                    ' data. With it, the cell's Cell_ReadOnly flag decides instead.
                    If ReadOnly_Skip_Flg = False Then
                        For j As Integer = 0 To ColumnCount - 1
                            If (TypeOf (Rows(iRow - 1).Cells(j)) IsNot DataGridViewButtonCell) And
                                (TypeOf (Rows(iRow - 1).Cells(j)) IsNot DataGridViewCheckBoxCell) Then
                                If Rows(iRow - 1).Cells(j).Value <> "" Then READ_ONLY_CHK = READ_ONLY_CHK + 1
                            End If
                        Next j
                        If READ_ONLY_CHK = 0 Then
                            Rows(iRow).Cells(iCol).ReadOnly = True
                        Else
                            Rows(iRow).Cells(iCol).ReadOnly = False
                        End If
                    Else
                        READ_ONLY_CHK = 0
                        For j As Integer = 0 To ColumnCount - 1
                            If (TypeOf (Rows(iRow - 1).Cells(j)) IsNot DataGridViewButtonCell) And
                                (TypeOf (Rows(iRow - 1).Cells(j)) IsNot DataGridViewCheckBoxCell) Then
                                If Rows(iRow - 1).Cells(j).Value <> "" Then READ_ONLY_CHK = READ_ONLY_CHK + 1
                            End If
                        Next j
                        If READ_ONLY_CHK = 0 Then Rows(iRow).Cells(iCol).ReadOnly = True Else Rows(iRow).Cells(iCol).ReadOnly = Cell_ReadOnly(iCol, iRow)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keyboard versions of the menu actions, active only while the menu is enabled.
    ''' </summary>
    Private Sub AEC_GRID_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If MenuFlg Then
            '　GridView用ショートカットキーの追加

            If e.KeyCode = Keys.Delete Then
                '　行のクリア
                Call_Grid_Data_Del()
            ElseIf e.KeyCode = Keys.C And e.Control Then
                Call_Grid_Data_Cpy()
            ElseIf e.KeyCode = Keys.V And e.Control Then
                Call_Grid_Data_Pst()
            End If
        End If

    End Sub
    Private Sub AEC_GRID_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        ' A nonzero AEC_LeaveEv_Flg keeps the selection when focus leaves the grid.
        If LeaveEv_Flg = 0 Then ClearSelection()
    End Sub

    ''' <summary>
    ''' Runs once for each column added. Every call resets, without Preserve, the formats, the rule
    ''' table, the image arrays and the column help texts to the new column count, so all of these
    ''' must be set after the last column is added.
    ''' </summary>
    Private Sub AEC_GRID_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles Me.ColumnAdded
        Redim_Keta_Moji()
        ' Rebuilding GyoEdit drops every rule registered through Set_CellTVal.
        Set_EditFlgData()
        ' Every column becomes unsortable and right-aligned, overriding alignment set before this
        ' addition.
        Set_CellofAlign_Color()
        '列数分　レダイム　イメージの取り扱いの場合
        ReDim Img_Val_True(ColumnCount - 1)
        ReDim Img_Val_False(ColumnCount - 1)
        ReDim Img_Enb_False(ColumnCount - 1)
        ReDim HelpMsg_ColTxt(ColumnCount - 1)
    End Sub
    ''' <summary>
    ''' Rebuilds every per-cell array at the new row count and fills it from the per-column
    ''' defaults. Per-cell formats, ImgValue, Cell_ReadOnly and help texts set before more rows are
    ''' added are lost.
    ''' </summary>
    Private Sub AEC_GRID_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles Me.RowsAdded
        Dim i As Integer, j As Integer
        ' Suppresses the automatic combo editor for the next cell entered.
        Cmb_Clk_Flg = False
        'レダイム　キャプション関連
        ReDim KetaMoji(ColumnCount - 1, RowCount - 1)
        ReDim KetaEdit(ColumnCount - 1, RowCount - 1)
        ReDim ImgValue(RowCount - 1, ColumnCount - 1)
        ReDim HelpMsg_RowTxt(RowCount - 1)
        ReDim HelpMsgTxt(RowCount - 1, ColumnCount - 1)
        ReDim Cell_ReadOnly(ColumnCount - 1, RowCount - 1)
        For i = 0 To ColumnCount - 1
            For j = 0 To RowCount - 1
                KetaMoji(i, j) = KetaMoji_Col(i)
                KetaEdit(i, j) = KetaEdit_Col(i)
                ImgValue(j, i) = False
                Cell_ReadOnly(i, j) = False
            Next
        Next

    End Sub
    ''' <summary>
    ''' Updates which menu items are enabled before the right-click menu opens.
    ''' </summary>
    Private Sub AEC_GRID_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Set_ContextMenuStrip_List()
        End If

    End Sub
    ''' <summary>
    ''' Mono's text box cell draws its text as a TextBoxControl, which drops a line that does not
    ''' fit the cell whole (an 11.25 pt font in a 20 px row draws nothing). Under Mono the text is
    ''' drawn here on one line, clipped to the cell; Windows keeps its own drawing.
    ''' </summary>
    Private Sub AEC_GRID_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
        ' On Windows, and for header cells, the grid paints normally.
        If Type.GetType("Mono.Runtime") Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim cell As DataGridViewCell = Rows(e.RowIndex).Cells(e.ColumnIndex)
        If Not TypeOf cell Is DataGridViewTextBoxCell OrElse cell.IsInEditMode Then Exit Sub
        '内容（文字）以外の描画
        e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.ContentForeground)
        ' Alignment bits: &H111 left, &H222 center, &H444 right; below &H10 top, below &H100 middle.
        Dim a As Integer = e.CellStyle.Alignment
        Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or
            If((a And &H444) <> 0, TextFormatFlags.Right, If((a And &H222) <> 0, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left)) Or
            If(a >= &H100, TextFormatFlags.Bottom, If(a >= &H10, TextFormatFlags.VerticalCenter, TextFormatFlags.Top))
        Dim pd As Padding = e.CellStyle.Padding
        ' Text area is the cell minus its padding and one pixel on the right and bottom for the
        ' grid lines.
        Dim r As New Rectangle(e.CellBounds.X + pd.Left, e.CellBounds.Y + pd.Top,
                               e.CellBounds.Width - pd.Horizontal - 1, e.CellBounds.Height - pd.Vertical - 1)
        '文字列の描画（選択時は選択色）
        If (e.PaintParts And DataGridViewPaintParts.ContentForeground) <> 0 Then
            TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), e.CellStyle.Font, r,
                                  If((e.State And DataGridViewElementStates.Selected) <> 0,
                                     e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), flags)
        End If
        ' Marks the cell as painted so the grid does not draw its own text over this.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Numbers data rows in the headers from the top and stops at the first row with no data. For
    ''' example, with rows 0 and 1 filled, row 2 empty and row 3 filled, the headers read 1, 2,
    ''' blank, blank, and mbInpRowCount becomes 2. Row 3 is left out of the count.
    ''' </summary>
    Private Sub Set_LineNo()
        If LineFlg = False Then Exit Sub
        Dim nRow As Integer, nCol As Integer, cnt As Integer, cnt1 As Integer
        cnt1 = 0
        For nRow = 0 To RowCount - 1
            cnt = 0
            For nCol = 0 To ColumnCount - 1
                If TypeOf (Columns(nCol)) Is DataGridViewCheckBoxColumn Then
                    ' An unchecked box (False) equals Nothing in Visual Basic, so only checked
                    ' boxes count as data.
                    If Me(nCol, nRow).Value <> Nothing Then cnt = cnt + 1
                ElseIf TypeOf (Columns(nCol)) Is DataGridViewImageColumn Then
                ElseIf TypeOf (Columns(nCol)) Is DataGridViewButtonColumn Then
                Else
                    If Me(nCol, nRow).Value <> "" Then cnt = cnt + 1
                End If
            Next
            If cnt = 0 Then
                Exit For
            End If
            cnt1 = cnt1 + 1
            ' The header cell's SetValue converts the value to text again.
            Rows(nRow).HeaderCell.Value = CStr(cnt1)
        Next
        ' mbInpRowCount bounds paste, insert, delete and the menu. It is refreshed only here, so
        ' with LineFlg off it keeps the value set through AEC_RowCount.
        mbInpRowCount = cnt1
        For nRow = cnt1 To RowCount - 1
            ' A single space blanks the numbers of rows below the data.
            Rows(nRow).HeaderCell.Value = " "

        Next nRow

    End Sub

    ''' <summary>
    ''' Rebuilds the rule table with no rules: one entry per judge column, room for ColumnCount
    ''' trigger values each, and an EF flag per target column.
    ''' </summary>
    Private Sub Set_EditFlgData()
        Dim i As Integer, j As Integer, k As Integer
        ReDim GyoEdit(ColumnCount - 1)

        For i = 0 To ColumnCount - 1
            GyoEdit(i).Np = 0
            ReDim GyoEdit(i).G_Flg(ColumnCount - 1)
            For j = 0 To ColumnCount - 1
                GyoEdit(i).G_Flg(j).Moji = ""
                ReDim GyoEdit(i).G_Flg(j).EF(ColumnCount - 1)
                For k = 0 To ColumnCount - 1
                    GyoEdit(i).G_Flg(j).EF(k) = False
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Called on every column addition, so columns added later are covered as well.
    ''' </summary>
    Private Sub Set_CellofAlign_Color()
        Dim i As Integer
        For i = 0 To ColumnCount - 1
            Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
    End Sub

    ''' <summary>
    ''' Resets every column's default and every cell's format to "##0" with reformatting off.
    ''' </summary>
    Private Sub Redim_Keta_Moji()
        Dim i As Integer, j As Integer
        ReDim KetaMoji_Col(ColumnCount - 1)
        ReDim KetaEdit_Col(ColumnCount - 1)
        ReDim KetaMoji(ColumnCount - 1, RowCount - 1)
        ReDim KetaEdit(ColumnCount - 1, RowCount - 1)

        For i = 0 To ColumnCount - 1
            KetaMoji_Col(i) = "##0"
            KetaEdit_Col(i) = False
            For j = 0 To RowCount - 1
                KetaMoji(i, j) = "##0"
                KetaEdit(i, j) = False
            Next
        Next
    End Sub
    ''' <summary>
    ''' Sets the format and switch for a whole column. It overwrites every existing row's setting
    ''' and becomes the default for rows added later. For example, Set_KetaMoji(2, "##0.00", True)
    ''' makes an edit of "5" in column 2 show "5.00".
    ''' </summary>
    Public Sub Set_KetaMoji(ByVal ColIndex As Integer, ByVal FormatString As String, ByVal FormatFlag As Boolean)
        Dim i As Integer
        If ColIndex > ColumnCount - 1 Then
            'エラー　異常
            MsgBox("Error", MsgBoxStyle.Critical, Me.Name)
        End If
        KetaMoji_Col(ColIndex) = FormatString
        KetaEdit_Col(ColIndex) = FormatFlag
        For i = 0 To RowCount - 1
            KetaMoji(ColIndex, i) = FormatString
            KetaEdit(ColIndex, i) = FormatFlag
        Next

    End Sub
    ''' <summary>
    ''' Sets the format of one cell. The setting lasts until the next row or column addition
    ''' rebuilds the arrays from the column defaults.
    ''' </summary>
    Public Sub Set_KetaMoji(ByVal ColIndex As Integer, ByVal RowIndex As Integer, ByVal FormatString As String, ByVal FormatFlag As Boolean)
        If ColIndex > ColumnCount - 1 Then
            'エラー　異常
            MsgBox("Error", MsgBoxStyle.Critical, Me.Name)
        End If

        KetaMoji(ColIndex, RowIndex) = FormatString
        KetaEdit(ColIndex, RowIndex) = FormatFlag
    End Sub

    ''' <summary>
    ''' Registers a rule: in any row where JudgeCol's text equals EditMoji, TargetCol is locked. A
    ''' value already present gains the target, and a new value takes the next free entry. For
    ''' example, registering targets 3 and 4 for column 1 with "True" gives one entry that locks
    ''' both. Check boxes and image cells are matched as "True", and an unchecked box as "".
    ''' </summary>
    Public Sub Set_CellTVal(ByVal TargetCol As Integer, ByVal JudgeCol As Integer, ByVal EditMoji As String)
        Dim i As Integer
        For i = 0 To GyoEdit(JudgeCol).Np - 1
            If GyoEdit(JudgeCol).G_Flg(i).Moji = EditMoji Then Exit For
        Next i
        If i < GyoEdit(JudgeCol).Np Then
            GyoEdit(JudgeCol).G_Flg(i).EF(TargetCol) = True
        Else
            GyoEdit(JudgeCol).Np = GyoEdit(JudgeCol).Np + 1
            i = GyoEdit(JudgeCol).Np - 1
            GyoEdit(JudgeCol).G_Flg(i).Moji = EditMoji
            GyoEdit(JudgeCol).G_Flg(i).EF(TargetCol) = True
        End If
    End Sub
    ''' <summary>
    ''' Integer form of the rule registration; the number is matched as its text, so 5 matches a
    ''' cell showing "5".
    ''' </summary>
    Public Sub Set_CellTVal(ByVal TargetCol As Integer, ByVal JudgeCol As Integer, ByVal EditMoji As Integer)
        Dim i As Integer
        For i = 0 To GyoEdit(JudgeCol).Np - 1
            If GyoEdit(JudgeCol).G_Flg(i).Moji = EditMoji.ToString Then Exit For
        Next i
        If i < GyoEdit(JudgeCol).Np Then
            GyoEdit(JudgeCol).G_Flg(i).EF(TargetCol) = True
        Else
            GyoEdit(JudgeCol).Np = GyoEdit(JudgeCol).Np + 1
            i = GyoEdit(JudgeCol).Np - 1
            GyoEdit(JudgeCol).G_Flg(i).Moji = EditMoji.ToString
            GyoEdit(JudgeCol).G_Flg(i).EF(TargetCol) = True
        End If
    End Sub

    ''' <summary>
    ''' Applies rules, limits and read-only overrides to every row; call it after registering rules
    ''' or loading data.
    ''' </summary>
    Public Sub Set_GridofCellEditData()
        Dim i As Integer
        For i = 0 To Me.RowCount - 1
            Set_CellEditData(i)
        Next
    End Sub
    ''' <summary>
    ''' Recolors columns p through q inclusive.
    ''' </summary>
    Public Sub Set_GridofCellEditColor(ByVal p As Integer, ByVal q As Integer)
        Dim nCol As Integer
        For nCol = p To q
            Set_CellEditColor(nCol)
        Next
    End Sub

    ''' <summary>
    ''' Recolors one column by each cell's ReadOnly state. Does nothing while AEC_Cell_Col_Flg
    ''' is off.
    ''' </summary>
    Private Sub Set_CellEditColor(iCol As Integer)
        Dim iRow As Integer
        If Cell_Col_Flg Then
            For iRow = 0 To Me.RowCount - 1
                ' Only the back color marks a read-only cell here; the fore color is left as it
                ' is.
                If Rows(iRow).Cells(iCol).ReadOnly = True Then
                    Rows(iRow).Cells(iCol).Style.BackColor = NotEdit_BkColor
                    Rows(iRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                    Rows(iRow).Cells(iCol).Style.SelectionForeColor = Selected_FrColor
                Else
                    Rows(iRow).Cells(iCol).Style.SelectionForeColor = Selected_FrColor
                    Rows(iRow).Cells(iCol).Style.BackColor = Me.Columns(iCol).DefaultCellStyle.BackColor
                End If
            Next iRow
        End If
    End Sub

    ''' <summary>
    ''' The text a lock rule is matched against in a cell that is not an image cell. In Visual Basic
    ''' comparison an unchecked box (False) or an empty value equals Nothing. Such a cell yields
    ''' empty text, so it only matches a rule registered with "".
    ''' </summary>
    Private Function RuleText(ByVal iCol As Integer, ByVal vRow As Integer) As String
        If Me(iCol, vRow).Value = Nothing Then
            Return ""
        ElseIf TypeOf (Me(iCol, vRow).Value) Is Boolean Then
            Return Me(iCol, vRow).Value.ToString
        ElseIf Me(iCol, vRow).Value <> "" Then
            Return Me(iCol, vRow).Value.ToString
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Recomputes the locks of one row in three steps. First it gathers every column locked by any
    ''' rule whose trigger matches this row. Then it locks those cells and unlocks the rest, with
    ''' matching colors and placeholders. Finally the count limits and per-cell overrides run. For
    ''' example, with a rule "column 1 = True locks column 3", checking column 1 greys column 3 and
    ''' shows "--" there, and unchecking it unlocks column 3 and clears "--".
    ''' </summary>
    Private Sub Set_CellEditData(ByVal vRow As Integer)
        Dim iRow As Integer, iCol As Integer, nc As Integer
        Dim CellEdit() As Boolean
        ' One slot more than the column count; only indexes below ColumnCount are read.
        ReDim CellEdit(ColumnCount)
        Dim moji As String

        If Cell_EditFlg And vRow >= 0 Then

            For iCol = 0 To ColumnCount
                CellEdit(iCol) = False
            Next iCol

            For iCol = 0 To ColumnCount - 1
                If TypeOf (Columns(iCol)) IsNot DataGridViewImageColumn Then
                    moji = RuleText(iCol, vRow)
                    For iRow = 0 To GyoEdit(iCol).Np - 1
                        If moji = GyoEdit(iCol).G_Flg(iRow).Moji Then
                            For nc = 0 To ColumnCount - 1
                                If GyoEdit(iCol).G_Flg(iRow).EF(nc) = True Then
                                    CellEdit(nc) = True
                                End If
                            Next
                        End If
                    Next
                Else
                    ' Image cells are matched by their on/off state, which converts to "True" or
                    ' "False".
                    moji = ImgValue(vRow, iCol)
                    For iRow = 0 To GyoEdit(iCol).Np - 1
                        If moji = GyoEdit(iCol).G_Flg(iRow).Moji Then
                            For nc = 0 To ColumnCount - 1
                                If GyoEdit(iCol).G_Flg(iRow).EF(nc) = True Then
                                    CellEdit(nc) = True
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            For iCol = 0 To ColumnCount - 1
                ' Locks add up across rules: one matching rule is enough to lock a column.
                If CellEdit(iCol) Then
                    Rows(vRow).Cells(iCol).ReadOnly = True
                    Rows(vRow).Cells(iCol).Style.BackColor = NotEdit_BkColor
                    Rows(vRow).Cells(iCol).Style.ForeColor = NotEdit_FrColor
                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                    Rows(vRow).Cells(iCol).Style.SelectionForeColor = Selected_FrColor

                    If TypeOf (Columns(iCol)) Is DataGridViewTextBoxColumn Then
                        ' The placeholder replaces whatever was typed, and unlocking clears it to
                        ' "", so the earlier text does not come back.
                        If Txt_Enb_Change = 0 Then Rows(vRow).Cells(iCol).Value = "--"
                    ElseIf TypeOf (Columns(iCol)) Is DataGridViewComboBoxColumn Then
                        ' Reached for plain combo columns as well; Set_DisabledComboBoxEnabled
                        ' changes only disable-combo cells.
                        Set_DisabledComboBoxEnabled(vRow, iCol, False)

                    ElseIf TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then
                        ' A locked check box is also unchecked.
                        Rows(vRow).Cells(iCol).Value = False

                    ElseIf TypeOf (Columns(iCol)) Is DataGridViewImageColumn Then
                        If Img_Enb_Change = 0 Then
                            ' The locked image is shown and the cell's state set to off, so a
                            ' locked image cell never counts toward the row limit.
                            Rows(vRow).Cells(iCol).Value = Img_Enb_False(iCol)
                            ImgValue(vRow, iCol) = False
                        End If
                    End If
                Else
                    ' Unlocked cells get column-default colors, with green for a checked box or an
                    ' image that is on.
                    Rows(vRow).Cells(iCol).ReadOnly = False
                    Rows(vRow).Cells(iCol).Style.ForeColor = Columns(iCol).DefaultCellStyle.ForeColor
                    Rows(vRow).Cells(iCol).Style.SelectionForeColor = Selected_FrColor
                    If TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then
                        ' An empty check box value converts to False here.
                        If Rows(vRow).Cells(iCol).Value = True Then
                            Rows(vRow).Cells(iCol).Style.BackColor = ChkBkOn_BkColor
                            If SelectCellColor_Flg = False Then
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                            Else
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = ChkBkOn_BkColor
                            End If

                        Else
                            Rows(vRow).Cells(iCol).Style.BackColor = Columns(iCol).DefaultCellStyle.BackColor
                            If SelectCellColor_Flg = False Then
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                            Else
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Columns(iCol).DefaultCellStyle.BackColor
                            End If
                        End If
                    ElseIf TypeOf (Columns(iCol)) Is DataGridViewImageColumn Then
                        If ImgValue(vRow, iCol) Then
                            Rows(vRow).Cells(iCol).Value = Img_Val_True(iCol)
                            Rows(vRow).Cells(iCol).Style.BackColor = ChkBkOn_BkColor
                            If SelectCellColor_Flg = False Then
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                            Else
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = ChkBkOn_BkColor
                            End If
                        Else
                            Rows(vRow).Cells(iCol).Value = Img_Val_False(iCol)
                            Rows(vRow).Cells(iCol).Style.BackColor = Columns(iCol).DefaultCellStyle.BackColor

                            If SelectCellColor_Flg = False Then
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                            Else
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Default_BkColor

                            End If
                        End If
                    ElseIf TypeOf (Columns(iCol)) Is DataGridViewComboBoxColumn Then
                        Set_DisabledComboBoxEnabled(vRow, iCol, True)
                    Else
                        Rows(vRow).Cells(iCol).Style.BackColor = Columns(iCol).DefaultCellStyle.BackColor
                        If SelectCellColor_Flg = False Then
                            Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                        Else
                            Rows(vRow).Cells(iCol).Style.SelectionBackColor = Columns(iCol).DefaultCellStyle.BackColor
                        End If
                    End If
                    If TypeOf (Columns(iCol)) Is DataGridViewTextBoxColumn Then
                        If Txt_Enb_Change = 0 Then
                            ' Only the placeholder is cleared; other text is kept.
                            If Rows(vRow).Cells(iCol).Value = "--" Then Rows(vRow).Cells(iCol).Value = ""
                        End If
                    End If
                End If
            Next
            ' The limits run after the rules so they can lock the boxes and images the rules left
            ' free. The per-cell overrides run after both.
            Set_CellEditData_ChkBox(vRow)
            Set_CellEditData_Image(vRow)
            ' Runs last so that, with AEC_ReadOnly_Flg on, the per-cell Cell_ReadOnly flags
            ' override the ReadOnly values the rules set. Colors are not changed by this step.
            Set_CellReadOnly(vRow)
        End If
    End Sub
    ''' <summary>
    ''' Enforces Gyo_Nmax for check boxes. While fewer visible boxes than the limit are checked,
    ''' unchecked boxes free of rule locks are unlocked. At the limit exactly, those boxes are
    ''' locked and greyed. For example, with a limit of 2 and four boxes, checking two locks the
    ''' other two, and unchecking one frees them again. Above the limit nothing changes, and checked
    ''' boxes are never touched.
    ''' </summary>
    Private Sub Set_CellEditData_ChkBox(vRow As Integer)
        Dim iCol As Integer, iBox As Integer, ChkCnt As Integer, i As Integer, Nc As Integer
        Dim strMoji As String
        Dim L() As Integer
        Dim CellEdit() As Boolean
        ReDim CellEdit(ColumnCount)
        If Gyo_CFlg = False Then Exit Sub
        If Gyo_Nmax = 0 Then Exit Sub

        iBox = 0
        ReDim Preserve L(iBox)
        ' L lists the indexes of the check box columns.
        For iCol = 0 To ColumnCount - 1
            If TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then
                ReDim Preserve L(iBox)
                L(iBox) = iCol
                iBox = iBox + 1
            End If
        Next
        If iBox = 0 Then Exit Sub
        For iCol = 0 To ColumnCount
            CellEdit(iCol) = False
        Next iCol

        ' Repeats the rule pass so that a box locked by a rule is left out of the limit handling.
        For iCol = 0 To ColumnCount - 1
            strMoji = RuleText(iCol, vRow)
            For iRow = 0 To GyoEdit(iCol).Np - 1
                If strMoji = GyoEdit(iCol).G_Flg(iRow).Moji Then
                    For nc = 0 To ColumnCount - 1
                        If GyoEdit(iCol).G_Flg(iRow).EF(nc) = True Then
                            CellEdit(nc) = True
                        End If
                    Next
                End If
            Next
        Next

        ChkCnt = 0
        For i = 0 To iBox - 1
            If Rows(vRow).Cells(L(i)).Visible Then
                ' Hidden boxes are not counted.
                If Rows(vRow).Cells(L(i)).Value = True Then ChkCnt = ChkCnt + 1
            End If
        Next

        If ChkCnt < Gyo_Nmax Then
            For iCol = 0 To ColumnCount - 1
                If TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then
                    If Rows(vRow).Cells(iCol).Visible And Rows(vRow).Cells(iCol).Value = False And CellEdit(iCol) = False Then
                        Rows(vRow).Cells(iCol).ReadOnly = False
                        Rows(vRow).Cells(iCol).Style.SelectionForeColor = Selected_FrColor
                        If TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then
                            If Rows(vRow).Cells(iCol).Value = True Then
                                Rows(vRow).Cells(iCol).Style.BackColor = ChkBkOn_BkColor
                                If SelectCellColor_Flg = False Then
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                                Else
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = ChkBkOn_BkColor
                                End If

                            Else
                                Rows(vRow).Cells(iCol).Style.BackColor = Columns(iCol).DefaultCellStyle.BackColor
                                If SelectCellColor_Flg = False Then
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                                Else
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = Columns(iCol).DefaultCellStyle.BackColor
                                End If

                            End If
                        Else
                            Rows(vRow).Cells(iCol).Style.BackColor = Columns(iCol).DefaultCellStyle.BackColor
                            If SelectCellColor_Flg = False Then
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                            Else
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Columns(iCol).DefaultCellStyle.BackColor
                            End If
                        End If
                        If TypeOf (Columns(iCol)) Is DataGridViewTextBoxColumn Then
                            If Txt_Enb_Change = 0 Then
                                If Rows(vRow).Cells(iCol).Value = "--" Then Rows(vRow).Cells(iCol).Value = ""
                            End If
                        End If
                    End If
                End If
            Next
            Exit Sub

        ElseIf ChkCnt = Gyo_Nmax Then
            For iCol = 0 To ColumnCount - 1
                If TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then
                    If Rows(vRow).Cells(iCol).Visible And Rows(vRow).Cells(iCol).Value = False And CellEdit(iCol) = False Then
                        Rows(vRow).Cells(iCol).ReadOnly = True
                        Rows(vRow).Cells(iCol).Style.BackColor = NotEdit_BkColor
                        Rows(vRow).Cells(iCol).Style.ForeColor = NotEdit_FrColor
                        Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                        Rows(vRow).Cells(iCol).Style.SelectionForeColor = Selected_FrColor
                        If TypeOf (Columns(iCol)) Is DataGridViewTextBoxColumn Then
                            If Txt_Enb_Change = 0 Then Rows(vRow).Cells(iCol).Value = "--"
                        ElseIf TypeOf (Columns(iCol)) Is DataGridViewComboBoxColumn Then

                        ElseIf TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then

                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Enforces Gyo_Nmax for image cells in the same way as the check box version, counting cells
    ''' whose ImgValue is True. Below the limit, free off cells are unlocked and shown with their
    ''' off image. At the limit they are locked, greyed and, with Img_Enb_Change at 0, shown with
    ''' their locked image.
    ''' </summary>
    Private Sub Set_CellEditData_Image(vRow As Integer)
        Dim iCol As Integer, iBox As Integer, ChkCnt As Integer, i As Integer, Nc As Integer
        Dim strMoji As String
        Dim L() As Integer
        Dim CellEdit() As Boolean
        ReDim CellEdit(ColumnCount)
        If Gyo_CFlg = False Then Exit Sub
        If Gyo_Nmax = 0 Then Exit Sub

        iBox = 0
        ReDim Preserve L(iBox)
        For iCol = 0 To ColumnCount - 1
            If TypeOf (Columns(iCol)) Is DataGridViewImageColumn Then
                ReDim Preserve L(iBox)
                L(iBox) = iCol
                iBox = iBox + 1
            End If
        Next
        If iBox = 0 Then Exit Sub
        For iCol = 0 To ColumnCount
            CellEdit(iCol) = False
        Next iCol

        For iCol = 0 To ColumnCount - 1
            If TypeOf (Columns(iCol)) Is DataGridViewImageColumn Then
                ' Image columns are matched by their on/off state, as in Set_CellEditData.
                strMoji = ImgValue(vRow, iCol).ToString
            Else
                strMoji = RuleText(iCol, vRow)
            End If
            For iRow = 0 To GyoEdit(iCol).Np - 1
                If strMoji = GyoEdit(iCol).G_Flg(iRow).Moji Then
                    For nc = 0 To ColumnCount - 1
                        If GyoEdit(iCol).G_Flg(iRow).EF(nc) = True Then
                            CellEdit(nc) = True
                        End If
                    Next
                End If
            Next
        Next

        ChkCnt = 0
        For i = 0 To iBox - 1
            If Rows(vRow).Cells(L(i)).Visible Then
                ' Counts by ImgValue, not by the picture shown.
                If ImgValue(vRow, L(i)) Then ChkCnt = ChkCnt + 1
            End If
        Next

        If ChkCnt < Gyo_Nmax Then
            For iCol = 0 To ColumnCount - 1
                If TypeOf (Columns(iCol)) Is DataGridViewImageColumn Then
                    If Rows(vRow).Cells(iCol).Visible And ImgValue(vRow, iCol) = False And CellEdit(iCol) = False Then
                        Rows(vRow).Cells(iCol).ReadOnly = False
                        ' An unlocked off cell returns from its locked image to its off image.
                        Rows(vRow).Cells(iCol).Value = Img_Val_False(iCol)
                        If TypeOf (Columns(iCol)) Is DataGridViewCheckBoxColumn Then
                            If ImgValue(vRow, iCol) Then
                                Rows(vRow).Cells(iCol).Style.BackColor = ChkBkOn_BkColor
                                If SelectCellColor_Flg = False Then
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                                Else
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = ChkBkOn_BkColor
                                End If

                            Else


                                Rows(vRow).Cells(iCol).Style.BackColor = Columns(iCol).DefaultCellStyle.BackColor

                                If SelectCellColor_Flg = False Then
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                                Else
                                    Rows(vRow).Cells(iCol).Style.SelectionBackColor = Default_BkColor
                                End If
                            End If
                        Else
                            Rows(vRow).Cells(iCol).Style.BackColor = Columns(iCol).DefaultCellStyle.BackColor

                            If SelectCellColor_Flg = False Then
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                            Else
                                Rows(vRow).Cells(iCol).Style.SelectionBackColor = Default_BkColor
                            End If
                        End If
                    End If
                End If
            Next
            Exit Sub

        ElseIf ChkCnt = Gyo_Nmax Then
            For iCol = 0 To ColumnCount - 1

                If TypeOf (Columns(iCol)) Is DataGridViewImageColumn Then
                    If Rows(vRow).Cells(iCol).Visible And ImgValue(vRow, iCol) = False And CellEdit(iCol) = False Then
                        Rows(vRow).Cells(iCol).ReadOnly = True

                        If Img_Enb_Change = 0 Then Rows(vRow).Cells(iCol).Value = Img_Enb_False(iCol)

                        Rows(vRow).Cells(iCol).Style.BackColor = NotEdit_BkColor
                        Rows(vRow).Cells(iCol).Style.ForeColor = NotEdit_FrColor
                        Rows(vRow).Cells(iCol).Style.SelectionBackColor = Selected_BkColor
                        Rows(vRow).Cells(iCol).Style.SelectionForeColor = Selected_FrColor

                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Enables menu items from the current selection, mbInpRowCount and the clipboard.
    ''' </summary>
    Private Sub Set_ContextMenuStrip_List()
        Dim CpySelRowCount As Integer, CpySelCellCount As Integer
        CpySelRowCount = Me.Rows.GetRowCount(DataGridViewElementStates.Selected)
        '行数の取得 m.rows.getrowcount(DatagridviewElementStates.Selected)
        CpySelCellCount = Me.GetCellCount(DataGridViewElementStates.Selected)
        '選択されたセル数の取得 Me.getCellCount(DataGridViewElementStates.Selected)

        '' SelectionModeプロパティの設定で
        '' FullRowSelectまたはRowHeaderSelectにしないと行の選択ができない
        If CpySelRowCount > 0 Or CpySelCellCount > 0 And mbInpRowCount > 0 Then
            Grid_Data_Cpy.Enabled = True
        Else
            Grid_Data_Cpy.Enabled = False
        End If

        '' SelectionModeプロパティの設定で
        '' FullRowSelectまたはRowHeaderSelectにしないと行の選択ができない

        If CpySelRowCount > 0 And mbInpRowCount > 0 Then
            Grid_Data_Del.Enabled = True
        Else
            Grid_Data_Del.Enabled = False
        End If

        ' Insert needs exactly one selected row and some data. Copy-insert needs one selected row
        ' and clipboard text. Paste needs only clipboard text.
        If CpySelRowCount = 1 And mbInpRowCount > 0 Then
            Grid_Data_Ins.Enabled = True
        Else
            Grid_Data_Ins.Enabled = False
        End If
        '' クリップの格納の問い合わせ
        If Clipboard.ContainsText And CpySelRowCount = 1 Then
            Grid_Data_CIs.Enabled = True
        Else
            Grid_Data_CIs.Enabled = False
        End If

        If Clipboard.ContainsText Then
            Grid_Data_Pst.Enabled = True
        Else
            Grid_Data_Pst.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Finds the first data row that has a selected cell and counts the run of consecutive rows
    ''' that also have one. Gyo is -1 and GyoCount 0 when none is selected. For example, with rows
    ''' 2, 3 and 5 selected, it returns 2 and 2, stops at row 4, and deselects rows 4 onward. The
    ''' selection then matches the rows the delete will remove.
    ''' </summary>
    Private Sub Cal_Grid_Select_Gyo_Top(ByRef Gyo As Integer, ByRef GyoCount As Integer)
        Dim Cnt_R As Integer
        Dim Cnt_L As Integer
        Dim Cnt_C As Integer
        Dim RC As Integer
        Dim n As Integer
        ' With no data rows, Gyo is 0 and GyoCount 0, so the caller does nothing.
        If mbInpRowCount <= 0 Then
            Gyo = 0
            GyoCount = 0
            Exit Sub
        End If
        RC = -1
        Cnt_R = 0
        For Cnt_L = 0 To mbInpRowCount - 1
            n = 0
            For Cnt_C = 0 To ColumnCount - 1
                If Rows(Cnt_L).Cells(Cnt_C).Selected = True Then
                    '選択された行[Cnt_L]の選択されたセルがあったらカウントする
                    If RC < 0 Then RC = Cnt_L
                    Cnt_R = Cnt_R + 1
                    n = 1
                    Exit For
                Else
                    n = 0
                End If
            Next
            ' Stops at the first unselected row after the run has started.
            If n = 0 And Cnt_R > 0 Then Exit For
        Next
        Gyo = RC
        GyoCount = Cnt_R
        '↓コピー後は選択行をクリアする場合
        If Gyo <> -1 Then
            ' Clears whole-row selection below the run; selected cells there are not cleared.
            For Cnt_L = Gyo + GyoCount To RowCount - 1
                Rows(Cnt_L).Selected = False
            Next
        End If
    End Sub

    Private Sub Grid_Data_Cpy_Click(sender As Object, e As EventArgs) Handles Grid_Data_Cpy.Click
        Call_Grid_Data_Cpy()
    End Sub
    Private Sub Call_Grid_Data_Cpy()
        '１：行挿入時にコピーデータが算出済み
        If CpyMode = 0 Then Copy_Clip()
    End Sub
    ''' <summary>
    ''' Puts the selected cells on the clipboard as tab-separated text without headers.
    ''' </summary>
    Private Sub Copy_Clip()
        Clipboard.SetDataObject(MyBase.GetClipboardContent())
    End Sub
    Private Sub Grid_Data_Pst_Click(sender As Object, e As EventArgs) Handles Grid_Data_Pst.Click
        Call_Grid_Data_Pst()
    End Sub
    Private Sub Call_Grid_Data_Pst()
        '１：行挿入時にコピーデータが算出済み
        If CpyMode = 0 Then Paste_Clip()
        ' Recounts data rows so the pasted rows join mbInpRowCount.
        Set_LineNo()
    End Sub
    ''' <summary>
    ''' Pastes clipboard text from the current cell downward: one line per visible row, with tabs
    ''' separating columns. Hidden columns are skipped, and fields beyond the last column are
    ''' dropped.
    ''' </summary>
    Private Sub Paste_Clip()
        Dim nRow As Integer, nCol As Integer, bCol As Integer, iRow As Integer
        Dim BufStr As String
        Dim BufStr_W() As String
        Dim BufStr_W2() As String

        Dim iCol As Integer, nStr As Integer, iloop = 0
        Dim iCol0 As Integer, iCol1 As Integer, iCnt As Integer

        '貼り付け先の設定　貼り付け可能先の選択中のセルの存在
        If CurrentCell Is Nothing Then Exit Sub
        nRow = CurrentCell.RowIndex
        nCol = CurrentCell.ColumnIndex
        '
        If nRow > mbInpRowCount Then Exit Sub
        'クリップボードの中身を取得する
        BufStr = Clipboard.GetText()
        'クリップボードヘデータが格納されているかチェックする
        If String.IsNullOrEmpty(BufStr) = True Then
            Exit Sub
        Else
            '          クリップボードにデータがある場合処理を行う
            'クリップから取得したデータの余剰処理(CR改行処理)
            '       1.改行コード（CRLF）をLFに置き換える
            '       2.改行コード単独（CR）が混在している場合があるため、LFに置き換える
            '       3.末尾の改行を除く

            BufStr = BufStr.Replace(vbCrLf, vbLf)
            BufStr = BufStr.Replace(vbCr, vbLf)
            BufStr = BufStr.TrimEnd(vbLf)
            BufStr.ToCharArray()

            BufStr_W = BufStr.Split(vbLf)
            'バッファのデータ数の取得
            iCol = BufStr_W.Length
            '行単位の有効性チェック
            For iRow = 0 To iCol - 1
                If iCol = iRow Then
                    Exit For
                End If
                BufStr_W2 = BufStr_W(iRow).Split(vbTab) '変化点として検出する　制御文字？
                nStr = 0
                For bCol = 0 To BufStr_W2.Length - 1
                    nStr = nStr + Len(BufStr_W2(bCol))
                Next
                If nStr = 0 Then
                    For iCol0 = iRow To iCol - 2
                        BufStr_W(iCol0) = BufStr_W(iCol0 + 1)
                    Next
                    ' When the only line is empty, the array becomes empty and nothing is pasted.
                    ReDim Preserve BufStr_W(iCol - 2)
                    iCol = BufStr_W.Length
                    iRow = iRow - 1
                Else
                    iloop = iRow
                End If
            Next
            ' Commits any open edit first, so the editor does not write over a pasted value.
            EndEdit()
            For Each bcb In BufStr_W
                BufStr_W2 = bcb.Split(vbTab)
                If nRow > Me.RowCount - 1 Then Exit For
                ' iloop counts hidden columns passed on the current line and pushes later fields
                ' right. For example, from column 0 with column 1 hidden, fields a, b and c land
                ' in columns 0, 2 and 3.
                iloop = 0
                For bCol = 0 To BufStr_W2.Length - 1
                    If nCol + bCol < Me.ColumnCount Then
                        iCol1 = nCol + bCol
                        For iCol = iCol1 + iloop To Me.ColumnCount - 1
                            iCol1 = iCol
                            If Me.Columns(iCol1).Visible Then Exit For
                            iloop = iloop + 1
                        Next
                        ' When no visible column remains, the loop variable ends past the last
                        ' column and the field is dropped.
                        If iCol > Me.ColumnCount - 1 Then Continue For
                        ' With AEC_CellPst_ReadOnlyFlg on, read-only cells keep their values;
                        ' otherwise the paste writes into them as well.
                        If CellPst_ReadOnlyFlg = False Then

                            ' Text fields are reformatted the same way as typed values when the
                            ' cell has KetaEdit on.
                            If TypeOf (Me.Columns(iCol1)) Is DataGridViewTextBoxColumn Then
                                If KetaEdit(iCol1, nRow) = True Then
                                    Me.Rows(nRow).Cells(iCol1).Value =
                                     Format(Val(BufStr_W2(bCol)), KetaMoji(iCol1, nRow))
                                Else
                                    Me.Rows(nRow).Cells(iCol1).Value = BufStr_W2(bCol)
                                End If

                            ElseIf TypeOf (Me.Columns(iCol1)) Is DataGridViewComboBoxColumn Then
                                ' A combo takes the field only when it matches an item's text
                                ' exactly; otherwise the cell keeps its value.
                                Dim cb As DataGridViewComboBoxColumn
                                cb = CType(Me.Columns(iCol1), DataGridViewComboBoxColumn)
                                For iCol0 = 0 To cb.Items.Count - 1
                                    If cb.Items(iCol0).ToString = BufStr_W2(bCol) Then
                                        Me.Rows(nRow).Cells(iCol1).Value = BufStr_W2(bCol)
                                    End If
                                Next
                            ElseIf TypeOf (Me.Columns(iCol1)) Is DataGridViewCheckBoxColumn Then
                                ' A check box takes "True" or "False" in any letter case; any
                                ' other text leaves it unchanged. Image and button columns are not
                                ' written.
                                Dim BT As Boolean
                                If Boolean.TryParse(BufStr_W2(bCol), BT) = True Then
                                    Me(iCol1, nRow).Value = BT

                                End If
                            End If
                        Else
                            If TypeOf (Me.Columns(iCol1)) Is DataGridViewTextBoxColumn Then
                                If Me.Rows(nRow).Cells(iCol1).ReadOnly = False Then
                                    If KetaEdit(iCol1, nRow) = True Then
                                        Me.Rows(nRow).Cells(iCol1).Value =
                                             Format(Val(BufStr_W2(bCol)), KetaMoji(iCol1, nRow))
                                    Else
                                        Me.Rows(nRow).Cells(iCol1).Value = BufStr_W2(bCol)
                                    End If
                                End If

                            ElseIf TypeOf (Me.Columns(iCol1)) Is DataGridViewComboBoxColumn Then
                                If Me.Rows(nRow).Cells(iCol1).ReadOnly = False Then
                                    Dim cb As DataGridViewComboBoxColumn
                                    cb = CType(Me.Columns(iCol1), DataGridViewComboBoxColumn)
                                    For iCol0 = 0 To cb.Items.Count - 1
                                        If cb.Items(iCol0).ToString = BufStr_W2(bCol) Then
                                            Me.Rows(nRow).Cells(iCol1).Value = BufStr_W2(bCol)
                                        End If
                                    Next
                                End If
                            ElseIf TypeOf (Me.Columns(iCol1)) Is DataGridViewCheckBoxColumn Then
                                If Me.Rows(nRow).Cells(iCol1).ReadOnly = False Then
                                    Dim BT As Boolean
                                    If Boolean.TryParse(BufStr_W2(bCol), BT) = True Then
                                        Me(iCol1, nRow).Value = BT

                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Rules run for each row once it is written, so the "--" placeholders and greying
                ' follow the pasted values.
                Set_CellEditData(nRow) 'Grid再Edit
                ' Moves to the next visible row; the outer loop ends once rows run out.
                For iCnt = 0 To Me.RowCount - 1
                    nRow = nRow + 1
                    If nRow > Me.RowCount - 1 Then Exit For '配列範囲の検査
                    If Me.Rows(nRow).Visible = True Then Exit For 'Visibleの行検査
                Next
            Next
        End If
    End Sub
    Private Sub Grid_Data_CIs_Click(sender As Object, e As System.EventArgs) Handles Grid_Data_CIs.Click
        If CpyMode = 0 Then CpyInsert_Clip()
        Set_LineNo()
    End Sub
    ''' <summary>
    ''' Inserts the clipboard lines at the selected row, shifting that row and the data below it
    ''' down by the number of lines. Rows pushed past the last grid row are lost.
    ''' </summary>
    Private Sub CpyInsert_Clip()
        Dim nRow As Integer, bCol As Integer, bRow As Integer, iRow As Integer
        Dim BufStr As String
        Dim BufStr_W() As String, BufStr_W2() As String
        Dim iCol As Integer, ndCnt As Integer, nStr As Integer, iloop = 0
        Dim iCol0 As Integer, iCol1 As Integer

        '貼り付け先の設定　選択中の行
        nRow = SelectedRows(0).Index
        '行数の取得
        If nRow > mbInpRowCount Then Exit Sub
        'クリップボードの中身を取得する
        BufStr = Clipboard.GetText()
        'クリップボードヘデータが格納されているかチェックする

        If String.IsNullOrEmpty(BufStr) = True Then
            Exit Sub
        Else
            'クリップから取得したデータの余剰処理
            '改行文字を変換
            '       1.改行コード（CRLF）をLFに置き換える
            '       2.改行コード単独（CR）が混在している場合があるため、LFに置き換える
            '       3.末尾の改行を除く
            BufStr = BufStr.Replace(vbCrLf, vbLf)
            BufStr = BufStr.Replace(vbCr, vbLf)
            BufStr = BufStr.TrimEnd(vbLf)
            BufStr.ToCharArray()

            BufStr_W = BufStr.Split(vbLf)
            'バッファのデータ数の取得
            iCol = BufStr_W.Length
            '行単位の有効性チェック
            For iRow = 0 To iCol - 1
                If iCol = iRow Then
                    Exit For
                End If
                BufStr_W2 = BufStr_W(iRow).Split(vbTab) '変化点として検出する　制御文字？
                nStr = 0
                For bCol = 0 To BufStr_W2.Length - 1
                    nStr = nStr + Len(BufStr_W2(bCol))
                Next
                If nStr = 0 Then
                    For iCol0 = iRow To iCol - 2
                        BufStr_W(iCol0) = BufStr_W(iCol0 + 1)
                    Next
                    ReDim Preserve BufStr_W(iCol - 2)
                    iCol = BufStr_W.Length
                    iRow = iRow - 1
                Else
                    iloop = iRow
                End If
            Next
            ndCnt = BufStr_W.Length
            '複写挿入行の拡張
            For iRow = mbInpRowCount - 1 To nRow Step -1
                If iRow + ndCnt < Me.RowCount Then
                    For bCol = 0 To Me.ColumnCount - 1
                        Me.Rows(iRow + ndCnt).Cells(bCol).Value = Me.Rows(iRow).Cells(bCol).Value
                    Next
                    Set_CellEditData(iRow + ndCnt)

                End If
            Next
            ' 改行を除外したバッファデータを表示セルへ移し変える
            bRow = 0
            For Each bcb In BufStr_W
                If nRow > Me.RowCount - 1 Then Exit For
                BufStr_W2 = bcb.Split(vbTab)
                For bCol = 0 To BufStr_W2.Length - 1
                    ' bRow stays 0, so fields always start at column 0 whatever the current
                    ' column, and hidden columns are not skipped.
                    If bRow + bCol < Me.ColumnCount Then
                        iCol1 = bRow + bCol
                        If TypeOf (Me.Columns(iCol1)) Is DataGridViewTextBoxColumn Then
                            If KetaEdit(iCol1, nRow) = True Then
                                Me.Rows(nRow).Cells(iCol1).Value =
                                    Format(Val(BufStr_W2(bCol)), KetaMoji(iCol1, nRow))
                            Else
                                Me.Rows(nRow).Cells(iCol1).Value = BufStr_W2(bCol)
                            End If

                        ElseIf TypeOf (Me.Columns(iCol1)) Is DataGridViewComboBoxColumn Then
                            Dim cb As DataGridViewComboBoxColumn
                            cb = CType(Me.Columns(iCol1), DataGridViewComboBoxColumn)
                            For iCol0 = 0 To cb.Items.Count - 1
                                If cb.Items(iCol0).ToString = BufStr_W2(bCol) Then
                                    Me.Rows(nRow).Cells(iCol1).Value = BufStr_W2(bCol)
                                End If
                            Next
                        ElseIf TypeOf (Me.Columns(iCol1)) Is DataGridViewCheckBoxColumn Then
                            Dim BT As Boolean
                            If Boolean.TryParse(BufStr_W2(bCol), BT) = True Then
                                Me(iCol1, nRow).Value = BT

                            End If
                        End If
                    End If
                Next
                Set_CellEditData(nRow)
                nRow = nRow + 1
            Next
        End If

    End Sub

    ''' <summary>
    ''' Duplicates the selected row downward. Each data row from the selected one down moves one row
    ''' lower, and the selected row keeps its contents. For example, with data in rows 0 to 2 and
    ''' row 1 selected, row 1 is copied into row 2 and row 2 into row 3. Nothing moves when the data
    ''' already fills the grid.
    ''' </summary>
    Private Sub Grid_Data_Ins_Click(sender As Object, e As EventArgs) Handles Grid_Data_Ins.Click
        Dim nRowC As Integer, nRow As Integer, nCol As Integer

        If SelectedRows.Count = 0 Then Exit Sub
        nRow = SelectedRows(0).Index
        nRowC = mbInpRowCount
        ' The end value, the selected row, is taken before nRow is reused as the loop variable.
        For nRow = nRowC To nRow Step -1
            If nRowC = Me.RowCount Then Exit For
            If nRow + 1 <= Me.RowCount - 1 Then
                For nCol = 0 To Me.ColumnCount - 1
                    Rows(nRow + 1).Cells(nCol).Value = Rows(nRow).Cells(nCol).Value
                Next
                Set_CellEditData(nRow + 1)
            End If
        Next

        Set_LineNo()
    End Sub
    Private Sub Grid_Data_Del_Click(sender As Object, e As EventArgs) Handles Grid_Data_Del.Click
        Call_Grid_Data_Del()

    End Sub
    ''' <summary>
    ''' Cuts the selected run of rows. The rows go to the clipboard, the data rows below move up by
    ''' the run length, and the vacated bottom rows are cleared. Rules run for each row changed, and
    ''' row numbers are recounted. For example, with data in rows 0 to 4, deleting rows 1 and 2
    ''' moves rows 3 and 4 up and clears rows 3 and 4.
    ''' </summary>
    Private Sub Call_Grid_Data_Del()
        Dim nRow As Integer, nCol As Integer
        Dim GyoOfset As Integer, GyoCount As Integer

        Cal_Grid_Select_Gyo_Top(GyoOfset, GyoCount)
        If GyoCount = 0 Then Exit Sub
        ' Copies before any row changes, so the clipboard holds the deleted contents.
        Clipboard.SetDataObject(MyBase.GetClipboardContent())
        For nRow = GyoOfset To mbInpRowCount - 1
            For nCol = 0 To Me.ColumnCount - 1
                If nRow + GyoCount <= mbInpRowCount - 1 Then
                    Rows(nRow).Cells(nCol).Value = Rows(nRow + GyoCount).Cells(nCol).Value
                Else
                    If TypeOf (Columns(nCol)) Is DataGridViewCheckBoxColumn Then
                        ' Check boxes are cleared to Nothing, which reads as unchecked; other
                        ' cells get "".
                        Rows(nRow).Cells(nCol).Value = Nothing
                    Else
                        Rows(nRow).Cells(nCol).Value = ""
                    End If
                End If
            Next
            Set_CellEditData(nRow)
        Next

        Set_LineNo()

    End Sub
    ''' <summary>
    ''' Also updates the stored colors that the lock routines write into cell styles. Cells already
    ''' styled keep the old colors until their row is recomputed.
    ''' </summary>
    Public Sub Set_CellColorSelected(ByVal ForeColor As Color, ByVal BackColor As Color)
        DefaultCellStyle.SelectionForeColor = ForeColor
        DefaultCellStyle.SelectionBackColor = BackColor
        Selected_FrColor = ForeColor
        Selected_BkColor = BackColor


    End Sub
    ''' <summary>
    ''' Sets the grid's default colors and the stored copies. Per-cell styles set earlier still take
    ''' precedence.
    ''' </summary>
    Public Sub Set_CellColorDefault(ByVal ForeColor As Color, ByVal BackColor As Color)
        DefaultCellStyle.ForeColor = ForeColor
        DefaultCellStyle.BackColor = BackColor
        Default_FrColor = ForeColor
        Default_BkColor = BackColor
    End Sub
    ''' <summary>
    ''' Does nothing unless AEC_ReadOnly_Flg is on.
    ''' </summary>
    Public Sub Set_CellReadOnly(vRow As Integer)
        If Not Cell_ReadOnly_Flg Then Exit Sub
        For iCol = 0 To ColumnCount - 1
            ' Only ReadOnly changes; the colors from the rules stay, so a cell can look editable
            ' while being read-only.
            Rows(vRow).Cells(iCol).ReadOnly = Cell_ReadOnly(iCol, vRow)
        Next
    End Sub

    ''' <summary>
    ''' When a combo cell is validated, and the text shown matches an item, the text is written into
    ''' the current cell. Combos in a row whose previous row has no text are left alone. Row 0 is
    ''' always checked.
    ''' </summary>
    Private Sub AEC_GRID_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Me.CellValidating
        Dim cb As DataGridViewComboBoxColumn
        Dim s As String
        Dim contains As Boolean = False
        If TypeOf (Columns(e.ColumnIndex)) Is DataGridViewComboBoxColumn Then
            If e.RowIndex > 0 Then
                Dim cnt As Integer
                cnt = 0
                For i As Integer = 0 To ColumnCount - 1
                    If (TypeOf (Columns(i)) IsNot DataGridViewImageColumn) Then
                        If Rows(e.RowIndex - 1).Cells(i).Value <> "" Then
                            cnt = cnt + 1
                        End If
                    End If
                Next i
                If cnt = 0 Then GoTo EXIT_CmbValClk
            End If

            cb = CType(Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
            s = e.FormattedValue.ToString
            '入力値がComboBoxの値と一致していれば、
            'containsをTrueにする
            For Each v As Object In cb.Items
                ' Late-bound comparison of each item with the shown text.
                If v = s Then
                    contains = True
                    Exit For
                End If
            Next
            If contains = True Then
                CurrentCell.Value = s
            End If
        End If
EXIT_CmbValClk:
    End Sub

    ''' <summary>
    ''' Updates the help label and handles clicks on image cells. With Img_Click_Flg on, a click
    ''' toggles the state; with it off, a click only turns it on. Either way the row's rules and
    ''' limits then run again. A read-only image cell keeps its state, but the rules still run.
    ''' </summary>
    Private Sub AEC_GRID_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles Me.CellClick
        If CurrentCell IsNot Nothing Then
            Dim iCol As Integer, iRow As Integer
            iCol = CurrentCell.ColumnIndex
            iRow = CurrentCell.RowIndex
            If CurrentCell.ColumnIndex >= 0 And CurrentCell.RowIndex >= 0 Then
                If HelpFlg Then
                    HelpLabel.Text = HelpMsgTxt(CurrentCell.RowIndex, CurrentCell.ColumnIndex)
                End If
            End If

            ' Header clicks end after the help update.
            If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub

            If iCol >= 0 And iRow >= 0 Then
                If TypeOf (Columns(iCol)) Is DataGridViewImageColumn Then
                    If Img_Click_Flg Then
                        If Rows(iRow).Cells(iCol).ReadOnly = False Then
                            If ImgValue(iRow, iCol) Then
                                ImgValue(iRow, iCol) = False
                                Rows(iRow).Cells(iCol).Value = Img_Val_False(iCol)
                            Else
                                ImgValue(iRow, iCol) = True
                                Rows(iRow).Cells(iCol).Value = Img_Val_True(iCol)
                            End If
                        End If
                        Set_CellEditData(iRow)
                    Else
                        If Rows(iRow).Cells(iCol).ReadOnly = False Then
                            If ImgValue(iRow, iCol) = False Then
                                ImgValue(iRow, iCol) = True
                                Rows(iRow).Cells(iCol).Value = Img_Val_True(iCol)
                            End If
                        End If
                        Set_CellEditData(iRow)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Greys out or restores a disable-button cell and records the state in ImgValue for that cell.
    ''' Other cell types are left unchanged.
    ''' </summary>
    Public Sub Set_DisableButtonEnabled(ByVal iRow As Integer, ByVal iCol As Integer, ByVal B As Boolean)
        If TypeOf (Rows(iRow).Cells(iCol)) Is DataGridViewDisableButtonCell Then
            ImgValue(iRow, iCol) = B
            CType(Rows(iRow).Cells(iCol), DataGridViewDisableButtonCell).Enabled = B
        End If
    End Sub
    ''' <summary>
    ''' Greys out or restores a disable-combo cell and records the state in ImgValue.
    ''' Set_CellEditData calls it when a rule locks or unlocks a combo cell.
    ''' </summary>
    Public Sub Set_DisabledComboBoxEnabled(ByVal iRow As Integer, ByVal iCol As Integer, ByVal B As Boolean)
        If TypeOf (Rows(iRow).Cells(iCol)) Is DataGridViewDisableComboBoxCell Then
            ImgValue(iRow, iCol) = B
            CType(Rows(iRow).Cells(iCol), DataGridViewDisableComboBoxCell).Enabled = B
        End If
    End Sub
    ''' <summary>
    ''' Button column whose cell template is DataGridViewDisableButtonCell, so every row gets a cell
    ''' that can be drawn disabled.
    ''' </summary>
    Public Class DataGridViewDisableButtonColumn
        Inherits DataGridViewButtonColumn
        Public Sub New()
            MyBase.New()
            CellTemplate = New DataGridViewDisableButtonCell()
        End Sub
    End Class
    Public Class DataGridViewDisableButtonCell
        Inherits DataGridViewButtonCell
        ''' <summary>
        ''' Cells start enabled.
        ''' </summary>
        Private enabledValue As Boolean =
            True
        Public Property Enabled() As Boolean
            Get
                Return Me.enabledValue
            End Get
            Set(ByVal value As Boolean)
                Me.enabledValue = value
            End Set
        End Property
        ''' <summary>
        ''' The grid clones the template for each new row. Copying Enabled keeps a template's state
        ''' in the clones, since the base clone copies only base properties.
        ''' </summary>
        Public Overloads Overrides Function Clone() As Object
            Dim dataGridViewCell As DataGridViewDisableButtonCell =
                DirectCast(MyBase.Clone(), DataGridViewDisableButtonCell)
            dataGridViewCell.Enabled = Me.Enabled
            Return dataGridViewCell
        End Function
        ''' <summary>
        ''' When disabled, draws the background, the border and a disabled button with grey caption
        ''' text. When enabled, the base button is drawn.
        ''' </summary>
        Protected Overrides Sub Paint(
            ByVal graphics As System.Drawing.Graphics,
            ByVal clipBounds As System.Drawing.Rectangle,
            ByVal cellBounds As System.Drawing.Rectangle,
            ByVal rowIndex As Integer,
            ByVal elementState As DataGridViewElementStates,
            ByVal value As Object,
            ByVal formattedValue As Object,
            ByVal errorText As String,
            ByVal cellStyle As DataGridViewCellStyle,
            ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle,
            ByVal paintParts As DataGridViewPaintParts)
            If Not Me.enabledValue Then
                If (paintParts And DataGridViewPaintParts.Background) =
                    DataGridViewPaintParts.Background Then
                    Dim backColorBrush As New SolidBrush(cellStyle.BackColor)
                    graphics.FillRectangle(backColorBrush, cellBounds)
                    backColorBrush.Dispose()
                End If
                If (paintParts And DataGridViewPaintParts.Border) =
                    DataGridViewPaintParts.Border Then
                    Me.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
                End If
                Dim adjustedCellBounds As Rectangle = cellBounds
                ' The button is drawn inside the borders so it does not cover the grid lines.
                Dim borderWidths As Rectangle = Me.BorderWidths(advancedBorderStyle)
                adjustedCellBounds.X += borderWidths.X
                adjustedCellBounds.Y += borderWidths.Y
                adjustedCellBounds.Height -= borderWidths.Height
                adjustedCellBounds.Width -= borderWidths.Width
                ButtonRenderer.DrawButton(graphics, adjustedCellBounds,
                    VisualStyles.PushButtonState.Disabled)
                If TypeOf Me.FormattedValue Is String Then
                    TextRenderer.DrawText(graphics,
                                      DirectCast(Me.FormattedValue, String),
                                      Me.DataGridView.Font,
                                      adjustedCellBounds,
                                      SystemColors.GrayText)
                End If
            Else
                MyBase.Paint(graphics,
                         clipBounds,
                         cellBounds,
                         rowIndex,
                         elementState,
                         value,
                         formattedValue,
                         errorText,
                         cellStyle,
                         advancedBorderStyle,
                         paintParts)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Combo column whose cell template is DataGridViewDisableComboBoxCell, so its cells can be
    ''' greyed out.
    ''' </summary>
    Public Class DataGridViewDisableComboBoxColumn
        Inherits DataGridViewComboBoxColumn
        Public Sub New()
            MyBase.New()
            CellTemplate = New DataGridViewDisableComboBoxCell()
        End Sub
    End Class
    Public Class DataGridViewDisableComboBoxCell
        Inherits DataGridViewComboBoxCell
        Private enabledValue As Boolean = True
        Public Property Enabled() As Boolean
            Get
                Return Me.enabledValue
            End Get
            Set(ByVal value As Boolean)
                Me.enabledValue = value
            End Set
        End Property
        ''' <summary>
        ''' Copies Enabled into the clone, as the button cell does.
        ''' </summary>
        Public Overloads Overrides Function Clone() As Object
            Dim dataGridViewCell As DataGridViewDisableComboBoxCell =
                DirectCast(MyBase.Clone(), DataGridViewDisableComboBoxCell)
            dataGridViewCell.Enabled = Me.Enabled
            Return dataGridViewCell
        End Function
        Public Sub New()
            MyBase.New()
        End Sub
        Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, _
                ByVal cellBounds As System.Drawing.Rectangle, _
                ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, _
                ByVal formattedValue As Object, ByVal errorText As String, _
                ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                ByVal paintParts As DataGridViewPaintParts)
            ' When disabled, draws the background, the border and a greyed drop-down button, but
            ' no text, so the value is not shown.
            If Not Me.enabledValue Then
                If (paintParts And DataGridViewPaintParts.Background) =
                    DataGridViewPaintParts.Background Then
                    Dim backColorBrush As New SolidBrush(cellStyle.BackColor)
                    graphics.FillRectangle(backColorBrush, cellBounds)
                    backColorBrush.Dispose()
                End If
                If (paintParts And DataGridViewPaintParts.Border) =
                    DataGridViewPaintParts.Border Then
                    Me.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
                End If
                ' コンボボックスを非活性状態で表示する。
                Dim adjustedCellBounds As Rectangle = cellBounds
                Dim borderWidths As Rectangle = Me.BorderWidths(advancedBorderStyle)
                adjustedCellBounds.X += borderWidths.X
                adjustedCellBounds.Y += borderWidths.Y
                adjustedCellBounds.Height -= borderWidths.Height
                adjustedCellBounds.Width -= borderWidths.Width

                ' The button is 17 pixels wide at the right edge of the inner bounds. For example,
                ' with inner bounds starting at x = 0 and 100 wide, it spans x = 82 to 99.
                Dim dropDownButtonBounds As Rectangle =
                    New Rectangle(adjustedCellBounds.X + adjustedCellBounds.Width - 18,
                    adjustedCellBounds.Y + 1, 17, adjustedCellBounds.Height - 1)
                ComboBoxRenderer.DrawDropDownButton(graphics, dropDownButtonBounds,
                    VisualStyles.ComboBoxState.Disabled)
            Else
                MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            End If

        End Sub


    End Class

    '行ヘッダーのセルをカスタマイズする
    Public Class dgvRowHeaderCell
        Inherits DataGridViewRowHeaderCell

        ''' <summary>
        ''' Mono's row header cell keeps its value as a String and throws on any other type, while
        ''' the program sets row numbers as Integers, so a value is passed on as its text.
        ''' </summary>
        Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
            If value IsNot Nothing Then value = CStr(value)
            ' Nothing is passed on unchanged.
            Return MyBase.SetValue(rowIndex, value)
        End Function

        ''' <summary>
        ''' Paints the header without its content, then draws Value itself with the cell style's
        ''' font and fore color. Only the three middle alignments are honored; any other alignment
        ''' keeps the centered default.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
                                      ByVal clipBounds As System.Drawing.Rectangle, _
                                      ByVal cellBounds As System.Drawing.Rectangle, _
                                      ByVal rowIndex As Integer, _
                                      ByVal cellState As DataGridViewElementStates, _
                                      ByVal value As Object, _
                                      ByVal formattedValue As Object, _
                                      ByVal errorText As String, _
                                      ByVal cellStyle As DataGridViewCellStyle, _
                                      ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                                      ByVal paintParts As DataGridViewPaintParts)
            '内容以外の基本のペイントをする
            Call MyBase.Paint(graphics, clipBounds, cellBounds, _
                              rowIndex, cellState, value, formattedValue, errorText, _
                              cellStyle, advancedBorderStyle, _
                              Not (DataGridViewPaintParts.ContentBackground Or _
                              DataGridViewPaintParts.ContentForeground))
            Dim halign As Integer = TextFormatFlags.HorizontalCenter
            Dim valign As Integer = TextFormatFlags.VerticalCenter
            '配置の設定を取得
            If cellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                halign = TextFormatFlags.HorizontalCenter
                valign = TextFormatFlags.VerticalCenter
            ElseIf cellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                halign = TextFormatFlags.Right
                valign = TextFormatFlags.VerticalCenter
            ElseIf cellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft Then
                halign = TextFormatFlags.Left
                valign = TextFormatFlags.VerticalCenter
            End If
            '文字列の描画
            TextRenderer.DrawText(graphics, Me.Value, cellStyle.Font, cellBounds, _
                                  cellStyle.ForeColor, halign Or valign)
        End Sub

    End Class
End Class
