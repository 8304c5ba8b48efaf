' Settings form that lays out twenty participant rows (name, affiliation, key, handicap), loads
' and saves the program options in init.xml, and starts the main form with the entered
' participants. The load handler first calls ReadSetting, which fills the colour sets, the member
' list and the module-level g-prefixed options. The rows are built only after that, because each
' name combo binds to the member table. The rows, the option controls and the save and start menu
' items all read and write those shared g-prefixed values. On start, ImputCheck must pass before
' the mm array is filled and frmMain is shown.
Imports System.IO
Imports System.Text

Public Class frmSetting

    ''' <summary>
    ''' Per-row control arrays, all sized CONTROL_MAX_COUNT + 1 in the load handler; index i is the
    ''' same row in every array, and handlers find their row with Array.IndexOf on the sender.
    ''' </summary>
    Dim lblNo As Label()
    Dim cboUser As ComboBox()
    Dim cboUKey As ComboBox()
    Dim cboHandi As ComboBox()
    Dim fxlBelong As FlexLabel()

    ''' <summary>
    ''' A relative file name, so it is resolved against the process's current directory both when
    ''' reading and when writing.
    ''' </summary>
    Const ConfigFileName As String = "init.xml"
    Const ERR_TITLE As String = "設定エラー"
    Const INIT_FILE As String = "設定ファイル"
    Const INIT_FILE_READ_ERR_MSG As String = "設定ファイルの読み込みに失敗しました。"
    Const INIT_FILE_READ_ERR_DETAIL_MSG As String = "設定ファイルが存在しないか、または記述に誤りがあります。内容を確認して下さい。"
    Const INIT_FILE_WRITE_ERR_MSG As String = "設定ファイルの{0}書き込みに失敗しました。"
    Const FILE_EXEC_FOLDER_MSG As String = "実行ファイルがある場所はファイルを書き込める場所ですか？"
    Const ERR_MSG_01 As String = "{0}が設定されていません。"
    Const ERR_MSG_02 As String = "{0}が重複しています。"
    ''' <summary>
    ''' Rows are indexed 0 to 19, 20 in all.
    ''' </summary>
    Const CONTROL_MAX_COUNT As Integer = 19

    Private Enum GenericResult
        Success = 0
        Failed = 1
    End Enum

    'キー入力作業用配列
    Dim KeyChara() As String = {"Enter", "Space", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", _
                                "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", _
                                "-", "^", "\", "@", "[", ";", ":", "]", ",", ".", "/", "_", "←", "↑", "→", "↓", _
                                "Num0", "Num1", "Num2", "Num3", "Num4", "Num5", "Num6", "Num7", "Num8", "Num9", "Num*", "Num+", "NumEnt", "Num-", "Num.", "Num/"}
    ''' <summary>
    ''' Parallel to KeyChara, with the same length: KeyNm(i) is the key code that selects item i of
    ''' a key combo, and it is also the value stored as the participant's key on start.
    ''' </summary>
    Dim KeyNm() As Integer = {13, 32, 49, 50, 51, 52, 53, 54, 55, 56, 57, 48, _
                             65, 66, 67, 68, 69, 70, 71, 72, 73, 74, 75, 76, 77, 78, 79, 80, 81, 82, 83, 84, 85, 86, 87, 88, 89, 90, _
                             189, 222, 220, 192, 219, 187, 186, 221, 188, 190, 191, 226, 37, 38, 39, 40, _
                             96, 97, 98, 99, 100, 101, 102, 103, 104, 105, 106, 107, 108, 109, 110, 111}
    ''' <summary>
    ''' The leading empty entry means no handicap, and it becomes 0 when the participants are built.
    ''' </summary>
    Dim strHandi() As String = {"", "500", "1000", "1500", "2000", "2500", "3000"}
    ''' <summary>
    ''' Set by ProcessCmdKey just before a key combo's KeyDown runs, and read and reset there.
    ''' </summary>
    Dim IsNumEnter As Boolean
    ''' <summary>
    ''' Stays False until the load handler has finished, so handlers fired by loading the saved
    ''' values don't overwrite g-prefixed options or rebuild tooltips too early.
    ''' </summary>
    Dim IsFormLoadEnd As Boolean
    Dim dtColorSet As DataTable
    Dim dtMember As DataTable

    Private canvas As Bitmap
    Private g As Graphics
    Private fnt As Font
    Private Pp As Pen
    Private rAngle As Rectangle

    ''' <summary>
    ''' The Load handler is attached here rather than with Handles.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf frmSetting_Load
    End Sub

    ''' <summary>
    ''' If reading the settings fails, the form closes before any row controls exist, so none of the
    ''' code below may run in that case.
    ''' </summary>
    Private Sub frmSetting_Load(sender As Object, e As EventArgs)
        Dim i As Integer
        Dim y As Integer

        '設定ファイルの読み込み
        If ReadSetting() = GenericResult.Failed Then
            MsgBox(INIT_FILE_READ_ERR_MSG & vbCrLf & INIT_FILE_READ_ERR_DETAIL_MSG, MsgBoxStyle.Critical, INIT_FILE)
            Me.Close()
            Return
        End If

        '参加者の入力欄(No.・氏名・所属・Key・ハンデを１行に並べる)
        ReDim lblNo(CONTROL_MAX_COUNT)
        ReDim cboUser(CONTROL_MAX_COUNT)
        ReDim fxlBelong(CONTROL_MAX_COUNT)
        ReDim cboUKey(CONTROL_MAX_COUNT)
        ReDim cboHandi(CONTROL_MAX_COUNT)
        For i = 0 To CONTROL_MAX_COUNT
            ' Rows are 22 px apart, starting below the column headers drawn at y = 34: row 0 sits
            ' at y = 52 and row 19 at y = 470.
            y = 52 + i * 22
            lblNo(i) = New Label With {.Text = (i + 1).ToString, .TextAlign = ContentAlignment.MiddleRight, .Location = New Point(10, y), .Size = New Size(30, 20)}
            cboUser(i) = New ComboBox With {.Name = "cboUser" & i, .Location = New Point(45, y), .Size = New Size(160, 20), .MaxLength = 20}
            fxlBelong(i) = New FlexLabel With {.Location = New Point(210, y), .Size = New Size(150, 20), .MaxLength = 20}
            cboUKey(i) = New ComboBox With {.Name = "cboUKey" & i, .Location = New Point(365, y), .Size = New Size(75, 20), .DropDownStyle = ComboBoxStyle.DropDownList, .DrawMode = DrawMode.OwnerDrawFixed}
            cboHandi(i) = New ComboBox With {.Name = "cboHandi" & i, .Location = New Point(445, y), .Size = New Size(78, 20), .DropDownStyle = ComboBoxStyle.DropDownList, .DrawMode = DrawMode.OwnerDrawFixed}
            pnlSet.Controls.AddRange({lblNo(i), cboUser(i), fxlBelong(i), cboUKey(i), cboHandi(i)})

            With cboUser(i)
                ' Each combo gets its own DataView, so each has its own current position and
                ' choosing a name in one row does not change the others.
                .DataSource = New DataView(dtMember)
                .DisplayMember = "Name"
                ' With Belong as the value member, SelectedValue carries the chosen member's
                ' affiliation, which cboUser_SelectedValueChanged copies into the row's FlexLabel.
                .ValueMember = "Belong"
                AddHandler .TextChanged, AddressOf cboUser_TextChanged
                AddHandler .SelectedValueChanged, AddressOf cboUser_SelectedValueChanged
                AddHandler .Leave, AddressOf cboUser_Leave
            End With
            With cboUKey(i)
                .Items.AddRange(KeyChara)
                AddHandler .DrawItem, AddressOf ComboDrawItem
                AddHandler .KeyDown, AddressOf cboUKey_KeyDown
                AddHandler .KeyPress, AddressOf cboUKey_KeyPress
            End With
            With cboHandi(i)
                .Items.AddRange(strHandi)
                AddHandler .DrawItem, AddressOf ComboDrawItem
            End With
        Next

        'パネルをタブページの背景にして描画先を用意する
        With pnlSet
            .Location = New Point(0, 0)
            .Size = TabPage1.ClientSize
            .SendToBack()
            ' The bitmap becomes the panel's background, so whatever DrawPanel and the focus
            ' handlers paint through g shows once the panel is invalidated.
            canvas = New Bitmap(.Width, .Height)
            .BackgroundImage = canvas
        End With
        g = Graphics.FromImage(canvas)
        ' The panel colour is transparent; copying it, not blending it, is what wipes the focus box.
        g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
        Pp = New Pen(Color.RoyalBlue)
        ' The box around the affiliation checkbox, text box and label, grown by 2 px on each side
        ' so the dotted focus frame lies outside the controls.
        rAngle = Rectangle.Union(chkBelongShow.Bounds, Rectangle.Union(txtBelong.Bounds, lblBelong.Bounds))
        rAngle.Inflate(2, 2)
        DrawPanel()

        '参加人数(最小値を上げると３行目以降が使用不可になる)
        nudNinZuu.Maximum = CONTROL_MAX_COUNT + 1
        nudNinZuu.Minimum = 2

        '保存された設定を画面に表示する
        With cboColorSample
            .DataSource = dtColorSet
            .DisplayMember = "Name"
            ' Setting DataSource and SelectedIndex both raise SelectedIndexChanged. IsFormLoadEnd
            ' keeps those calls from overwriting gColorSample, so the saved index is still there
            ' when it is applied here.
            .SelectedIndex = gColorSample
        End With
        GetFontList()
        If lstFontList.Items.Contains(gFontName) Then lstFontList.SelectedItem = gFontName
        chkShadow.Checked = gIsShadow
        If gIsForcusH Then optFocusH.Checked = True Else optFocusV.Checked = True
        txtBelong.Text = gBelong
        chkBelongShow.Checked = gIsBelongShow
        chkToolTip.Checked = gIsToolTipShow
        chkBuzzNothing.Checked = gFastBuzzNothing
        ToolTipShowChange()

        ' From here on, handlers may write user changes back to the g-prefixed options.
        IsFormLoadEnd = True
    End Sub

    Private Sub frmSetting_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        nudNinZuu.Focus()
    End Sub

    ''' <summary>
    ''' Clearing the whole canvas also erases any focus frame, and the headers are redrawn at the X
    ''' of each row-0 control. The affiliation header shows gBelong, so txtBelong_Validated calls
    ''' this again whenever that text changes.
    ''' </summary>
    Private Sub DrawPanel()
        With pnlSet
            g.Clear(.BackColor)
            If fnt IsNot Nothing Then fnt.Dispose()
            ' The previous font is disposed before it is replaced, because this runs again on
            ' every affiliation rename.
            fnt = New Font(.Font.Name, .Font.Size, FontStyle.Regular, GraphicsUnit.Point)

            TextRenderer.DrawText(g, "No.", fnt, New Point(lblNo(0).Location.X, 34), .ForeColor, TextFormatFlags.NoPrefix)
            TextRenderer.DrawText(g, "氏名", fnt, New Point(cboUser(0).Location.X, 34), .ForeColor, TextFormatFlags.NoPrefix)
            TextRenderer.DrawText(g, gBelong, fnt, New Point(fxlBelong(0).Location.X, 34), .ForeColor, TextFormatFlags.NoPrefix)
            TextRenderer.DrawText(g, "Key", fnt, New Point(cboUKey(0).Location.X, 34), .ForeColor, TextFormatFlags.NoPrefix)
            TextRenderer.DrawText(g, "ハンデ(㍉秒)", fnt, New Point(cboHandi(0).Location.X, 34), .ForeColor, TextFormatFlags.NoPrefix)
        End With

        ' The frame around the player settings on the left.
        DrawShape(4, 3, 524, 494, 10)
        ' The same frame in small, before lblNotice: what lies in such a frame is not saved.
        DrawShape(534, 481, 44, 15, 4)
    End Sub

    ''' <summary>
    ''' Draws a rounded rectangle from four lines and four quarter arcs, each arc fitted in a square
    ''' of twice the radius. Example for (4, 3, 524, 494, 10): the right edge is at 528 and the
    ''' bottom at 497, the top line runs from x = 14 to 518, and the top-right arc sits in the 20×20
    ''' box at (508, 3), sweeping from 270° through 90°.
    ''' </summary>
    Private Sub DrawShape(pX As Integer, pY As Integer, pWidth As Integer, pHeight As Integer, pCornerRadius As Integer)

        '角の丸みの半径の２倍値を算出する
        Dim pUchimaruWH As Integer = pCornerRadius * 2

        '幅高さ算出
        Dim pH As Integer = pX + pWidth
        Dim pV As Integer = pY + pHeight

        With g
            '線を引く(上)
            .DrawLine(Pp, pX + pCornerRadius, pY, pH - pCornerRadius, pY)
            '右上角の丸み
            .DrawArc(Pp, pH - pUchimaruWH, pY, pUchimaruWH, pUchimaruWH, 270, 90)
            '線を引く（右）
            .DrawLine(Pp, pH, pY + pCornerRadius, pH, pV - pCornerRadius)
            '右下角の丸み
            .DrawArc(Pp, pH - pUchimaruWH, pV - pUchimaruWH, pUchimaruWH, pUchimaruWH, 0, 90)
            '線を引く(下)
            .DrawLine(Pp, pH - pCornerRadius, pV, pX + pCornerRadius, pV)
            ' 左下角の丸み
            .DrawArc(Pp, pX, pV - pUchimaruWH, pUchimaruWH, pUchimaruWH, 90, 90)
            '線を引く（左）
            .DrawLine(Pp, pX, pV - pCornerRadius, pX, pY + pCornerRadius)
            '左上角の丸み
            .DrawArc(Pp, pX, pY, pUchimaruWH, pUchimaruWH, 180, 90)
        End With
    End Sub

    'Comboの描画
    Private Sub ComboDrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)

        Dim cboX As ComboBox
        Dim sf As New StringFormat()
        cboX = DirectCast(sender, System.Windows.Forms.ComboBox)

        ' Disabled rows draw nothing at all, so a cleared and disabled row shows an empty combo.
        If cboX.Enabled = False Then
            sf.Dispose()
            Return
        End If
        Dim drawText As String
        Dim drawX As Integer
        ' Every combo name built in the load handler is at least 8 characters long, so this prefix
        ' test tells handicap combos from key combos.
        If cboX.Name.Substring(0, 8) = "cboHandi" Then
            sf.Alignment = StringAlignment.Far
            ' Handicap values are right-aligned just left of the drop-down button, and keys are
            ' left-aligned 2 px in.
            drawX = cboX.Width - SystemInformation.VerticalScrollBarWidth - 2
        Else
            sf.Alignment = StringAlignment.Near
            drawX = 2
        End If

        ' An index of -1 is the closed box with nothing selected, so the combo's own text is drawn
        ' instead of a list item.
        If e.Index > -1 Then
            drawText = cboX.Items(e.Index).ToString()
        Else
            drawText = cboX.Text
        End If
        e.DrawBackground()
        Using brItem As New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(drawText, e.Font, brItem, drawX, e.Bounds.Y, sf)
        End Using
        sf.Dispose()
        e.DrawFocusRectangle()
    End Sub

    '初期起動時:設定ファイルの読み込み
    Private Function ReadSetting() As GenericResult
        Dim ds As New DataSet
        Dim dtSetting As New DataTable
        Dim alSetting As New ArrayList
        Dim dRow As DataRow

        Try
            '設定ファイル読み込み
            Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(ConfigFileName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit})
                ds.ReadXml(reader)
            End Using

            dtColorSet = ds.Tables("ColorSet")

            ' The first Setting row is required. If that table has no rows or is missing, the
            ' general catch below returns Failed.
            dRow = ds.Tables("Setting").Select()(0)
            With dRow
                ' Each option is applied only when its column exists and is not null, so older
                ' files with fewer columns keep the current g-prefixed values.
                If .Table.Columns.Contains("Color") AndAlso Not .IsNull("Color") Then
                    ' The file stores the colour set 1-based, and the combo index is 0-based, so a
                    ' stored "3" selects index 2.
                    gColorSample = Integer.Parse(dRow("Color").ToString) - 1
                End If
                If .Table.Columns.Contains("Font") AndAlso Not .IsNull("Font") Then
                    gFontName = dRow("Font").ToString
                End If
                If .Table.Columns.Contains("Shadow") AndAlso Not .IsNull("Shadow") Then
                    gIsShadow = Integer.Parse(dRow("Shadow").ToString) = 1
                End If
                If .Table.Columns.Contains("Focus") AndAlso Not .IsNull("Focus") Then
                    gIsForcusH = dRow("Focus").ToString = "H"
                End If
                If .Table.Columns.Contains("Belong") AndAlso Not .IsNull("Belong") Then
                    gBelong = dRow("Belong").ToString
                End If
                If .Table.Columns.Contains("BelongShow") AndAlso Not .IsNull("BelongShow") Then
                    gIsBelongShow = Integer.Parse(dRow("BelongShow").ToString) = 1
                End If
                If .Table.Columns.Contains("ToolTipShow") AndAlso Not .IsNull("ToolTipShow") Then
                    gIsToolTipShow = Integer.Parse(dRow("ToolTipShow").ToString) = 1
                End If
                If .Table.Columns.Contains("FastBuzzNothing") AndAlso Not .IsNull("FastBuzzNothing") Then
                    gFastBuzzNothing = Integer.Parse(dRow("FastBuzzNothing").ToString) = 1
                End If
            End With

            ' A stored Color of 0 or less leaves an index below 0, and it is replaced by index 1.
            If gColorSample < 0 Then gColorSample = 1

            ''入力可文字数チェック
            If Not GetByteTextLength(gBelong) <= 10 Then
                ' The affiliation is cut to at most 10 bytes in the encoding named by
                ' G_CONS_SHIFT_JIS. The loop keeps the longest prefix shorter than the whole text
                ' that still fits. For example, six 2-byte characters total 12 bytes; the prefixes
                ' of 0 to 5 characters are 0 to 10 bytes, so Ans ends at 5 and 10 bytes remain.
                Dim sjis As Encoding = Encoding.GetEncoding(G_CONS_SHIFT_JIS)
                Dim cArr As Char() = gBelong.ToCharArray()
                Dim Ans As Integer
                For intCnt As Integer = 0 To cArr.Length - 1
                    If sjis.GetByteCount(gBelong.ToCharArray(0, intCnt)) <= 10 Then
                        Ans = intCnt
                    End If
                Next
                gBelong = New String(gBelong.ToCharArray(0, Ans))
            End If

            ' An older file may have no Member table or no Belong column, and both are supplied so
            ' the name combos can bind to Name and Belong.
            dtMember = ds.Tables("Member")
            If IsNothing(dtMember) Then
                dtMember = fncMakeMember()
            Else
                With dtMember.Columns
                    If Not .Contains("Belong") Then .Add("Belong")
                End With
            End If

            ' Row 0 is a blank member, so each name list begins with an empty entry. fncMakeMember
            ' and MenuItemMember_Click both rely on this row being first.
            dtMember.Rows.InsertAt(dtMember.NewRow, 0)


        Catch ex As System.IO.FileNotFoundException
            '初期色設定
            dtColorSet = New DataTable
            ' Only a missing file lands here. Built-in colour sets are created, the last of them a
            ' custom set with empty colours, and the current g-prefixed values become the Setting
            ' row.
            With dtColorSet
                .TableName = "ColorSet"
                With .Columns
                    .Add("Name")
                    .Add("BackColor")
                    .Add("ForeColor")
                    .Add("ShadowColor")
                End With
                With .Rows
                    .Add({"標準", "#000000", "#FFFFFF", "#696969"})
                    .Add({"オレンジ", "#221100", "#FFBB33", "#FF6600"})
                    .Add({"紫", "#110022", "#9966FF", "#3300FF"})
                    .Add({"緑", "#000022", "#00CC00", "#004400"})
                    .Add({"カスタム", "", "", ""})
                End With

            End With

            '画面初期設定
            alSetting = New ArrayList
            With alSetting
                .Add((gColorSample + 1).ToString)
                .Add(gFontName)
                .Add(If(gIsShadow, 1, 0))
                .Add(If(gIsForcusH = True, "H", "V"))
                .Add(gBelong)
                .Add(If(gIsBelongShow, 1, 0))
                .Add(If(gIsToolTipShow, 1, 0))
                .Add(If(gFastBuzzNothing, 1, 0))
            End With
            dtSetting = New DataTable
            With dtSetting
                .TableName = "Setting"
                With .Columns
                    .Add("Color")
                    .Add("Font")
                    .Add("Shadow")
                    .Add("Focus")
                    .Add("Belong")
                    .Add("BelongShow")
                    .Add("ToolTipShow")
                    .Add("FastBuzzNothing")
                End With
                ' The values go into the row by position, so the order of the alSetting entries
                ' must match the column order above.
                .Rows.Add(alSetting.ToArray)
            End With

            'ローカルファイルへ出力
            Try
                ' Only an access failure while writing is reported. The form still opens with the
                ' defaults in memory.
                With ds
                    .DataSetName = "root"
                    .Tables.Add(dtColorSet)
                    .Tables.Add(dtSetting)
                    .WriteXml(ConfigFileName)
                End With
            Catch exAccess As UnauthorizedAccessException
                MsgBox(String.Format(INIT_FILE_WRITE_ERR_MSG, "初期値の") & vbCrLf & FILE_EXEC_FOLDER_MSG, MsgBoxStyle.Critical, "エラー")
            End Try

            ' A missing file also means no saved members, so an empty member table is made, with
            ' its leading blank row.
            dtMember = fncMakeMember()
            dtMember.Rows.InsertAt(dtMember.NewRow, 0)
        Catch ex As System.Exception
            ' Any other error, such as a malformed file or a non-numeric option, ends with Failed,
            ' and the form closes.
            Return GenericResult.Failed
        End Try
        Return GenericResult.Success
    End Function

    '参加人数
    Private Sub nudNinZuu_Enter(sender As Object, e As EventArgs) Handles nudNinZuu.Enter
        ' The up-down control's text box is taken as its second child control, so entering the
        ' field selects the whole number.
        CType(nudNinZuu.Controls(1), TextBox).SelectAll()
    End Sub
    Private Sub nudNinZuu_ValueChanged(sender As Object, e As EventArgs) Handles nudNinZuu.ValueChanged
        Dim j As Integer

        ' Rows 0 and 1 are never touched because at least 2 participants are required. Row j is
        ' active when j < Value, so a value of 5 enables rows 0 to 4.
        For j = 2 To CONTROL_MAX_COUNT
            If j < nudNinZuu.Value Then
                lblNo(j).Enabled = True
                cboUser(j).Enabled = True
                fxlBelong(j).Enabled = True
                cboUKey(j).Enabled = True
                cboHandi(j).Enabled = True
            Else
                ' Leaving rows are cleared as they are disabled. The loop stops at the first row
                ' that is already disabled, counting on every row above it being disabled too.
                If lblNo(j).Enabled = True Then
                    lblNo(j).Enabled = False
                    cboUser(j).SelectedIndex = -1
                    cboUser(j).Text = Nothing
                    cboUser(j).Enabled = False
                    fxlBelong(j).Enabled = False
                    fxlBelong(j).Text = Nothing
                    cboUKey(j).SelectedIndex = -1
                    cboUKey(j).Enabled = False
                    cboHandi(j).SelectedIndex = -1
                    cboHandi(j).Enabled = False
                Else
                    Exit For
                End If
            End If
        Next
    End Sub

    '氏名(MaxLength)
    Private Sub cboUser_TextChanged(sender As Object, e As EventArgs)
        ' MaxLengthOver gets the text and caret position. When it reports True, strStr and stIdx
        ' are written back as they stand after the call.
        Dim idx As Integer = Array.IndexOf(cboUser, sender)
        Dim stIdx As Integer = cboUser(idx).SelectionStart
        Dim strStr As String = cboUser(idx).Text
        If MaxLengthOver(stIdx, strStr, cboUser(idx).MaxLength) Then
            cboUser(idx).Text = strStr
            cboUser(idx).SelectionStart = stIdx
        End If

        ' Emptying the name also empties the affiliation, so a stale affiliation is not kept for a
        ' blank row.
        If cboUser(idx).Text.Length = 0 Then
            fxlBelong(idx).Text = Nothing
        End If

    End Sub
    Private Sub cboUser_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim idx As Integer = Array.IndexOf(cboUser, sender)
        ' Only a name picked from the list fills in the affiliation. Typed text leaves
        ' SelectedIndex at -1.
        If cboUser(idx).SelectedIndex > -1 Then
            fxlBelong(idx).Text = cboUser(idx).SelectedValue.ToString
        End If
    End Sub
    Private Sub cboUser_Leave(sender As Object, e As EventArgs)
        Dim idx As Integer = Array.IndexOf(cboUser, sender)
        ' The affiliation becomes editable only for a typed name that is not in the member list. A
        ' listed or empty name keeps it read-only.
        If cboUser(idx).SelectedIndex = -1 AndAlso cboUser(idx).Text.Length > 0 Then
            fxlBelong(idx).ReadOnly = False
        Else
            fxlBelong(idx).ReadOnly = True
        End If

    End Sub
    'Key選択
    Private Sub cboUKey_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        'テンキーのEnterキーを抑止
        Dim idx As Integer = Array.IndexOf(cboUKey, sender)
        Dim intKey As Integer
        Dim intSelectedIndex As Integer
        Dim i As Integer

        intSelectedIndex = -1
        ' KeyData includes modifier bits, so Shift+Enter, for example, does not match Keys.Enter
        ' and falls into the modifier case.
        intKey = CInt(e.KeyData)

        Select Case True
            Case intKey = Keys.Enter
                If IsNumEnter = True Then
                    intKey = Keys.Enter
                Else
                    ' An Enter that ProcessCmdKey did not flag is turned into Keys.Separator,
                    ' whose code is the KeyNm entry beside "NumEnt". This keeps the two Enter keys
                    ' apart in the lookup.
                    intKey = Keys.Separator
                End If
                IsNumEnter = False
            Case e.Shift, e.Control, e.Alt '修飾キーを抑止
                e.Handled = True
                Exit Sub
        End Select

        ' The position in KeyNm is also the item index in the combo, because both lists come from
        ' the parallel arrays. A key not in the table leaves -1 and clears the selection.
        For i = 0 To KeyNm.Count - 1
            If intKey = KeyNm(i) Then
                intSelectedIndex = i
                Exit For
            End If
        Next
        cboUKey(idx).SelectedIndex = intSelectedIndex
        ' Marking the key handled keeps the combo's own arrow and letter navigation from changing
        ' the selection again.
        e.Handled = True

    End Sub
    'テンキーのEnterキーを抑止
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        ' Only that one message value is inspected here. ProcessCmdKey runs before the focused
        ' control's KeyDown, which is why the flag is ready when cboUKey_KeyDown reads it.
        If msg.Msg <> &H100 Then Return MyBase.ProcessCmdKey(msg, keyData)

        Select Case keyData
            Case Keys.Enter
                ' IsNumEnter ends up True only for the main Enter key.
                IsNumEnter = IsMainEnter(msg)
        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Together with KeyDown, this means a key combo changes only through the table lookup or a
    ''' pick from the list, never by typed characters.
    ''' </summary>
    Private Sub cboUKey_KeyPress(sender As Object, e As KeyPressEventArgs)
        '何らかの文字を受け取った場合にその文字を抑止
        e.Handled = True
    End Sub
    'クリアボタンの動作
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Dim i As Integer
        ' This clears every row, including disabled ones, but it does not change the participant
        ' count.
        For i = 0 To CONTROL_MAX_COUNT
            cboUser(i).SelectedIndex = -1
            cboUser(i).Text = Nothing
            fxlBelong(i).Text = Nothing
            cboUKey(i).SelectedIndex = -1
            cboHandi(i).SelectedIndex = -1
        Next i
    End Sub

    Private Sub optFocusH_CheckedChanged(sender As Object, e As EventArgs) Handles optFocusH.CheckedChanged
        Dim i As Integer
        For i = 0 To CONTROL_MAX_COUNT
            ' Row-major tab order, with consecutive numbers across a row: row 1 runs from 4 to 8.
            lblNo(i).TabIndex = i * 4
            cboUser(i).TabIndex = i * 4 + 1
            fxlBelong(i).TabIndex = i * 4 + 2
            cboUKey(i).TabIndex = i * 4 + 3
            cboHandi(i).TabIndex = i * 4 + 4
        Next
    End Sub

    Private Sub optFocusV_CheckedChanged(sender As Object, e As EventArgs) Handles optFocusV.CheckedChanged
        Dim i As Integer
        For i = 0 To CONTROL_MAX_COUNT
            ' Column-major tab order: all labels take 20–39, names 40–59, affiliations 60–79, keys
            ' 80–99 and handicaps 100–119, so row 3's name is 43 and its affiliation 63.
            lblNo(i).TabIndex = i + 20
            cboUser(i).TabIndex = i + 40
            fxlBelong(i).TabIndex = i + 60
            cboUKey(i).TabIndex = i + 80
            cboHandi(i).TabIndex = i + 100
        Next
    End Sub

    '所属の表示・非表示設定
    Private Sub chkBelongShow_CheckedChanged(sender As Object, e As EventArgs) Handles chkBelongShow.CheckedChanged
        gIsBelongShow = chkBelongShow.Checked
    End Sub
    Private Sub chkBelongShow_Enter(sender As Object, e As EventArgs) Handles chkBelongShow.Enter, txtBelong.Enter
        ' The frame is drawn into the background bitmap, and only that rectangle of the panel is
        ' repainted.
        ControlPaint.DrawFocusRectangle(g, rAngle)
        pnlSet.Invalidate(rAngle)
    End Sub
    Private Sub chkBelongShow_Leave(sender As Object, e As EventArgs) Handles chkBelongShow.Leave, txtBelong.Leave
        ' Filling with the panel colour under SourceCopy overwrites the frame pixels rather than
        ' blending, which removes the frame.
        Using brPanel As New SolidBrush(pnlSet.BackColor)
            g.FillRectangle(brPanel, rAngle)
        End Using
        pnlSet.Invalidate(rAngle)
    End Sub
    Private Sub txtBelong_TextChanged(sender As Object, e As EventArgs) Handles txtBelong.TextChanged
        Dim intStIdx As Integer = txtBelong.SelectionStart
        Dim strStr As String = txtBelong.Text
        If MaxLengthOver(intStIdx, strStr, txtBelong.MaxLength) Then
            txtBelong.Text = strStr
            txtBelong.SelectionStart = intStIdx
        End If

    End Sub
    Private Sub txtBelong_Validated(sender As Object, e As EventArgs) Handles txtBelong.Validated
        ' Only a real change redraws the header and rebuilds the tooltips, both of which include
        ' the affiliation caption.
        If txtBelong.Text <> gBelong Then
            gBelong = txtBelong.Text
            DrawPanel()
            ToolTipShowChange()
            pnlSet.Invalidate()
        End If

    End Sub
    Private Sub lblBelong_Click(sender As Object, e As EventArgs) Handles lblBelong.Click
        chkBelongShow.Checked = Not chkBelongShow.Checked
    End Sub
    Private Sub chkBuzzNothing_CheckedChanged(sender As Object, e As EventArgs) Handles chkBuzzNothing.CheckedChanged
        gFastBuzzNothing = chkBuzzNothing.Checked
    End Sub
    Private Sub chkToolTip_CheckedChanged(sender As Object, e As EventArgs) Handles chkToolTip.CheckedChanged
        ' During load, this only stores the flag. The load handler builds the tooltips once at its
        ' end.
        If IsFormLoadEnd Then
            ToolTipShowChange()
        End If
        gIsToolTipShow = chkToolTip.Checked
    End Sub

    Private Sub cboColorSample_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColorSample.SelectedIndexChanged
        Dim selectedDRow As DataRowView = CType(cboColorSample.SelectedItem, DataRowView)
        ' An empty colour string, as in the initial custom set, keeps the current colour, so
        ' choosing the custom set shows the colours last in use.
        If selectedDRow("BackColor").ToString.Length > 0 Then
            gBackColor = ColorTranslator.FromHtml(selectedDRow("BackColor").ToString)
        End If
        If selectedDRow("ForeColor").ToString.Length > 0 Then
            gForeColor = ColorTranslator.FromHtml(selectedDRow("ForeColor").ToString)
        End If
        If selectedDRow("ShadowColor").ToString.Length > 0 Then
            gShadowColor = ColorTranslator.FromHtml(selectedDRow("ShadowColor").ToString)
        End If
        selectedDRow = Nothing

        picBackColor.BackColor = gBackColor
        picForeColor.BackColor = gForeColor
        picShadowColor.BackColor = gShadowColor

        If IsFormLoadEnd Then
            gColorSample = cboColorSample.SelectedIndex
        End If
        ColorSampleDraw()
    End Sub

    Private Sub ColorSample_Click(sender As Object, e As EventArgs) Handles picBackColor.Click, picForeColor.Click, picShadowColor.Click

        Dim pb As PictureBox = CType(sender, PictureBox)

        ' Colours can be changed only while the custom set is selected. The other sets keep the
        ' values from their table rows.
        If cboColorSample.Text = "カスタム" Then

            Dim cd As New System.Windows.Forms.ColorDialog
            cd.Color = pb.BackColor
            '基本色設定の開始
            cd.FullOpen = True
            '基本色設定へのボタン表示
            cd.AllowFullOpen = True
            '純色への制限しない
            cd.SolidColorOnly = False
            ' The dialog's custom-colour slots are preloaded with these fixed values.
            cd.CustomColors = New Integer() {0, 16777215, 11119017, 4386, 3390463, 26367, 2228241, 16737945, 16711731, 2228224, 52224, 278528}
            If cd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Select Case pb.Name
                    Case "picBackColor"
                        gBackColor = cd.Color
                    Case "picForeColor"
                        gForeColor = cd.Color
                    Case "picShadowColor"
                        gShadowColor = cd.Color
                End Select
                pb.BackColor = cd.Color
                ColorSampleDraw()
            End If


        End If

    End Sub

    'フォントリストのクリック(フォントサンプルの描画)
    Private Sub lstFontList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFontList.SelectedIndexChanged
        gFontName = lstFontList.SelectedItem.ToString()

        ColorSampleDraw()
    End Sub

    Private Sub ColorSampleDraw()
        ' A new bitmap is drawn each time and swapped in, and the old image is disposed below.
        Dim newImage As Bitmap = New Bitmap(picColorSample.Width, picColorSample.Height)
        Dim newGraphics As Graphics = Graphics.FromImage(newImage)
        newGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        newGraphics.Clear(gBackColor)

        Dim fnt As Font
        ' The font takes 90% of the preview height in pixels and the shadow is offset by 4% of
        ' that. A 50 px tall box gives a 45 px font and an offset of CInt(1.8) = 2.
        Dim fntSize As Integer = CInt(picColorSample.Height * 0.9)
        Dim fntOff As Integer = CInt(fntSize * 0.04)

        fnt = New Font(gFontName, fntSize, FontStyle.Regular, GraphicsUnit.Pixel)

        '影の描画
        Dim drawString As String = "Aa123日本語"
        If gIsShadow Then
            TextRenderer.DrawText(newGraphics, drawString, fnt, New Point(fntOff, fntOff), gShadowColor, TextFormatFlags.NoPrefix)
        End If

        '文字の描画
        TextRenderer.DrawText(newGraphics, drawString, fnt, New Point(0, 0), gForeColor, TextFormatFlags.NoPrefix)

        fnt.Dispose()
        newGraphics.Dispose()
        If picColorSample.Image IsNot Nothing Then picColorSample.Image.Dispose()
        picColorSample.Image = newImage
    End Sub

    'フォント一覧の取得
    Private Sub GetFontList()
        Dim fonts As Drawing.Text.InstalledFontCollection = New Drawing.Text.InstalledFontCollection()
        Dim newImage As Bitmap = New Bitmap(picColorSample.Width, picColorSample.Height)
        Dim newGraphics As Graphics = Graphics.FromImage(newImage)
        Dim fnt As Font
        Dim sb As New System.Text.StringBuilder

        '初期化
        sb.Clear()

        Dim family As Drawing.FontFamily
        For Each family In fonts.Families
            ' Only families with a regular style are measured, because the font below is created
            ' in that style.
            If family.IsStyleAvailable(FontStyle.Regular) Then
                fnt = New Font(family.Name, 20, FontStyle.Regular, GraphicsUnit.Pixel)
                ' A family is listed only when "I" measures the same as "W" and "i" the same as
                ' "-", which selects fixed-pitch fonts.
                If newGraphics.MeasureString("I", fnt) = newGraphics.MeasureString("W", fnt) AndAlso _
                    newGraphics.MeasureString("i", fnt) = newGraphics.MeasureString("-", fnt) Then
                    sb.Append(family.Name).Append(vbCrLf)
                End If
                fnt.Dispose()
            End If
        Next
        newGraphics.Dispose()
        newImage.Dispose()
        fonts.Dispose()

        ' The trailing line break is removed, so Split does not add an empty last item.
        If sb.Length > 0 Then
            sb.Length = sb.Length - vbCrLf.Length
        End If

        With lstFontList
            .BeginUpdate()
            .Items.AddRange(Split(sb.ToString, vbCrLf))
            .EndUpdate()
        End With

    End Sub

    '影の表示
    Private Sub chkShadow_CheckedChanged(sender As Object, e As EventArgs) Handles chkShadow.CheckedChanged
        gIsShadow = chkShadow.Checked

        ColorSampleDraw()
    End Sub


    Private Function ImputCheck() As Boolean
        ' Only the active rows, 0 to the participant count minus one, are checked.
        Dim intMaxIdx As Integer = CInt(nudNinZuu.Value) - 1
        Dim isDupliCheck As Boolean = chkNameDupliCheck.Checked

        For i As Integer = 0 To intMaxIdx
            If cboUser(i).Text.Length = 0 Then
                cboUser(i).Focus()
                MsgBox(String.Format(ERR_MSG_01, "氏名"), MsgBoxStyle.Exclamation, ERR_TITLE)
                Return False
            End If
            If cboUKey(i).Text.Length = 0 Then
                cboUKey(i).Focus()
                MsgBox(String.Format(ERR_MSG_01, "Key"), MsgBoxStyle.Exclamation, ERR_TITLE)
                Return False
            End If

            ' Each pair is compared once by looking only at later rows, and focus goes to the
            ' later row of a duplicate.
            For j As Integer = i + 1 To intMaxIdx
                ' Duplicate names are rejected only when chkNameDupliCheck is ticked. Duplicate
                ' keys are always rejected.
                If isDupliCheck AndAlso cboUser(i).Text = cboUser(j).Text Then
                    cboUser(j).Focus()
                    MsgBox(String.Format(ERR_MSG_02, "氏名"), MsgBoxStyle.Exclamation, ERR_TITLE)
                    Return False
                End If
                If cboUKey(i).Text = cboUKey(j).Text Then
                    cboUKey(j).Focus()
                    MsgBox(String.Format(ERR_MSG_02, "Key"), MsgBoxStyle.Exclamation, ERR_TITLE)
                    Return False
                End If
            Next
        Next

        Return True
    End Function

    Private Sub ToolTipShowChange()
        Dim ATTENTION_MSG_TAB_TRAN As String = "こちらを選択するとTabキー押下時のフォーカス遷移は{0}となります。"
        Dim ATTENTION_MSG_SEL As String = "チェックを外すと{0}が表示されません。"
        Dim ATTENTION_DETAIL_LIST As String = "、一覧から選択してください。"
        Dim ATTENTION_MSG_COLOR As String = "色設定が「カスタム」の場合、マウスクリックで色を変更できます。"
        Dim ATTENTION_MSG_BELONG As String = "氏名に一覧にない名前を直接入力した場合、" & vbCrLf & String.Format("{0}をクリックすることで{0}の入力が可能となります。", gBelong)
        Dim i As Integer

        With ToolTip1
            If chkToolTip.Checked Then

                For i = 0 To CONTROL_MAX_COUNT
                    .SetToolTip(cboUser(i), "氏名を一覧から選択するか、直接入力してください。")
                    .SetToolTip(fxlBelong(i), ATTENTION_MSG_BELONG)
                    .SetToolTip(cboUKey(i), "使用するキーを押下するか" & ATTENTION_DETAIL_LIST)
                    .SetToolTip(cboHandi(i), "ハンデキャップが必要な場合" & ATTENTION_DETAIL_LIST)
                Next

                .SetToolTip(optFocusH, String.Format(ATTENTION_MSG_TAB_TRAN, "横→"))
                .SetToolTip(optFocusV, String.Format(ATTENTION_MSG_TAB_TRAN, "縦↓"))
                .SetToolTip(chkBelongShow, String.Format(ATTENTION_MSG_SEL, "早押し画面に" & gBelong))
                .SetToolTip(lblBelong, String.Format(ATTENTION_MSG_SEL, "早押し画面に" & gBelong))
                .SetToolTip(txtBelong, String.Format(ATTENTION_MSG_SEL, "早押し画面に" & gBelong))
                .SetToolTip(chkToolTip, String.Format(ATTENTION_MSG_SEL, "ToolTip"))

                .SetToolTip(picForeColor, ATTENTION_MSG_COLOR)
                .SetToolTip(picBackColor, ATTENTION_MSG_COLOR)
                .SetToolTip(picShadowColor, ATTENTION_MSG_COLOR)
            Else
                .RemoveAll()
            End If
        End With
    End Sub

    Private Sub MenuItemButton_Click(sender As Object, e As EventArgs) Handles MenuItemButton.Click
        Dim intMaxIdx As Integer = CInt(nudNinZuu.Value) - 1

        '入力チェック
        If ImputCheck() = False Then
            Return
        End If

        '値の設定

        ReDim mm(intMaxIdx)
        ' mm is resized to exactly the participant count, and index i matches row i.
        For i As Integer = 0 To intMaxIdx
            With mm(i)
                .index = i
                .Name = cboUser(i).Text
                .Belong = fxlBelong(i).Text
                ' ImputCheck has made sure a key is chosen, so SelectedIndex is a valid index into
                ' KeyNm.
                .Key = KeyNm(cboUKey(i).SelectedIndex)
                ' The blank handicap gives 0. Every other choice is one of the numeric strings in
                ' strHandi.
                .Handicap = If(cboHandi(i).Text.Length > 0, Integer.Parse(cboHandi(i).Text), 0)
            End With
        Next

        frmMain.Show()
        Me.Hide()
    End Sub

    '設定変更の保存
    Private Sub MenuItemSave_Click(sender As Object, e As EventArgs) Handles MenuItemSave.Click
        Dim dr As DataRow
        Dim ds As New DataSet
        ' Settings are merged into the file as it is on disk, not into the tables this form holds.
        ' A missing file is written anew from the colour sets this form holds.
        If IO.File.Exists(ConfigFileName) Then
            Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(ConfigFileName, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit})
                ds.ReadXml(reader)
            End Using
        Else
            ds.DataSetName = "root"
            ds.Tables.Add(dtColorSet.Copy())
            ds.Tables.Add("Setting").Rows.Add()
        End If

        ' Only the custom set's colours are saved from memory. The built-in sets are written back
        ' as they were read.
        If cboColorSample.Text = "カスタム" Then
            For Each dr In ds.Tables("ColorSet").Select
                If dr("Name").ToString = "カスタム" Then
                    ' Colours are written in the G_CONS_RGB_FORMAT form, upper-cased, from their
                    ' R, G and B parts.
                    dr("BackColor") = String.Format(G_CONS_RGB_FORMAT, gBackColor.R, gBackColor.G, gBackColor.B).ToUpper
                    dr("ForeColor") = String.Format(G_CONS_RGB_FORMAT, gForeColor.R, gForeColor.G, gForeColor.B).ToUpper
                    dr("ShadowColor") = String.Format(G_CONS_RGB_FORMAT, gShadowColor.R, gShadowColor.G, gShadowColor.B).ToUpper
                End If
            Next
        End If

        ' The first Setting row receives every option, and columns that are missing are added
        ' first, so older files gain the newer options.
        dr = ds.Tables("Setting").Select()(0)

        With dr.Table.Columns
            If Not .Contains("Color") Then .Add("Color")
            dr("Color") = (gColorSample + 1).ToString
            If Not .Contains("Font") Then .Add("Font")
            dr("Font") = gFontName
            If Not .Contains("Shadow") Then .Add("Shadow")
            dr("Shadow") = If(gIsShadow = True, 1, 0)
            If Not .Contains("Focus") Then .Add("Focus")
            ' The focus direction is taken from the option button itself rather than from
            ' gIsForcusH.
            dr("Focus") = If(optFocusH.Checked = True, "H", "V")
            If Not .Contains("Belong") Then .Add("Belong")
            dr("Belong") = gBelong
            If Not .Contains("BelongShow") Then .Add("BelongShow")
            dr("BelongShow") = If(gIsBelongShow = True, 1, 0)
            If Not .Contains("ToolTipShow") Then .Add("ToolTipShow")
            dr("ToolTipShow") = If(gIsToolTipShow = True, 1, 0)
            If Not .Contains("FastBuzzNothing") Then .Add("FastBuzzNothing")
            dr("FastBuzzNothing") = If(gFastBuzzNothing = True, 1, 0)
        End With

        Try
            ' Removing a Member table that is not there throws, so a file without members goes to
            ' the catch below.
            ds.Tables.Remove("Member")  '削除して
            ' The table is written only when dtMember has more than its blank row. For example, a
            ' count of 4 writes 3 members.
            If dtMember.Rows.Count > 1 Then
                ds.Tables.Add(fncMakeMember()) ' 作り直す
            End If
        Catch ex As Exception
            ' In this branch, a member table is added only if it has rows.
            Dim dtt As DataTable
            dtt = fncMakeMember()
            If dtt.Rows.Count > 0 Then
                ds.Tables.Add(dtt)
            End If
        End Try

        Try
            ' Any write failure is reported, and the settings stay in memory.
            ds.WriteXml(ConfigFileName)
        Catch ex As Exception
            MsgBox(String.Format(INIT_FILE_WRITE_ERR_MSG, "") & vbCrLf & FILE_EXEC_FOLDER_MSG, MsgBoxStyle.Critical, "エラー")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a Name/Belong table from dtMember, skipping row 0, which is the blank entry. It
    ''' returns an empty table when dtMember is Nothing.
    ''' </summary>
    Private Function fncMakeMember() As DataTable
        Dim dt As New DataTable

        With dt
            .TableName = "Member"
            With .Columns
                .Add("Name")
                .Add("Belong")
            End With
            If Not IsNothing(dtMember) Then
                For i As Integer = 1 To dtMember.Rows.Count - 1
                    .Rows.Add({dtMember.Rows(i)("Name"), dtMember.Rows(i)("Belong")})
                Next
            End If
        End With

        Return dt
    End Function

    Private Sub MenuItemEnd_Click(sender As Object, e As EventArgs) Handles MenuItemEnd.Click
        Me.Close()
    End Sub

    Private Sub MenuItemMember_Click(sender As Object, e As EventArgs) Handles MenuItemMember.Click

        If Not IsNothing(dtMember) Then
            ' The member form works on a copy held in dtEntryMember, and the blank row 0 is
            ' deleted from that copy so it is not shown there.
            dtEntryMember = dtMember.Copy
            dtEntryMember.Rows(0).Delete()
        End If
        If frmMemberEntry.ShowDialog(Me) = DialogResult.OK Then
            dtMember = dtEntryMember
            ' The accepted table gets its blank first row back, and every name combo is rebound
            ' with its own new view, as in the load handler.
            dtMember.Rows.InsertAt(dtMember.NewRow, 0)
            For i As Integer = 0 To cboUser.Length - 1
                cboUser(i).DataSource = New DataView(dtMember)
            Next

        End If

    End Sub

    'ヘルプボタンのクリック
    Private Sub MenuItemHelp_Click(sender As Object, e As EventArgs) Handles MenuItemHelp.Click
        Try
            ' Any exception from showing the help is caught and ignored.
            Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.Topic)
        Catch ex As Exception

        End Try

    End Sub
    'バージョン情報ボタンのクリック
    Private Sub MenuItemVersion_Click(sender As Object, e As EventArgs) Handles MenuItemVersion.Click
        frmVersionInfo.ShowDialog(Me)
    End Sub

End Class
