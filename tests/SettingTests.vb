Imports Button

''' <summary>
''' Drives the settings screen through its controls and reflection. Each test starts from NewFolder,
''' and most also write their own init.xml first.
''' </summary>
Public Class SettingTests

    ''' <summary>
    ''' A Setting row in which every value differs from the defaults that StartTests finds written.
    ''' Color 3 is the set named 紫.
    ''' </summary>
    Private Const Saved As String = "<Color>3</Color><Font>Nothing Such</Font><Shadow>0</Shadow><Focus>V</Focus><Belong>チーム</Belong><BelongShow>0</BelongShow><ToolTipShow>0</ToolTipShow><FastBuzzNothing>1</FastBuzzNothing>"
    ''' <summary>
    ''' Two members, each with a group, used to fill the name lists.
    ''' </summary>
    Private Const Members As String = "<Member><Name>Alice</Name><Belong>A組</Belong></Member><Member><Name>Bob</Name><Belong>B組</Belong></Member>"

    <Fact>
    Sub SavedInitXmlIsShown()
        WriteInit(NewFolder(), Saved, Members)
        Dim f As frmSetting = ShowSetting()
        Assert.Equal("紫", f.cboColorSample.Text)
        Assert.Equal(ColorTranslator.FromHtml("#9966FF"), f.picForeColor.BackColor)
        Assert.False(f.chkShadow.Checked)
        Assert.True(f.optFocusV.Checked)
        Assert.Equal("チーム", f.txtBelong.Text)
        Assert.False(f.chkBelongShow.Checked)
        Assert.False(f.chkToolTip.Checked)
        Assert.True(f.chkBuzzNothing.Checked)
        ' Row 19 is the last of the 20 rows. Its name list, like each row's, starts with a blank
        ' item and then holds the members in file order.
        Assert.Equal({"", "Alice", "Bob"}, Combo(f, "cboUser", 19).Items.Cast(Of DataRowView).Select(Function(r) r("Name").ToString))
    End Sub

    <Fact>
    Sub BrokenInitXmlGivesTheReadErrorAndCloses()
        ' The XML is cut off, so reading it fails.
        IO.File.WriteAllText(NewFolder(), "<root><Setting>")
        Dim f As frmSetting = Button.My.MyProject.Forms.frmSetting
        ' The error box is modal; WhileModal closes it and returns "caption|text".
        Dim shown As String = WhileModal(Sub() f.Show())
        Assert.Equal("設定ファイル|設定ファイルの読み込みに失敗しました。" & vbCrLf & "設定ファイルが存在しないか、または記述に誤りがあります。内容を確認して下さい。", shown)
        ' The form does not stay open after a failed read.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Sub ReadSettingFallsBackForMissingAndOutOfRangeValues()
        Dim initXml As String = NewFolder()
        ' Color 0 is out of range and Belong is one character too long. Carol has no Belong, and
        ' Shadow and Focus are missing.
        WriteInit(initXml, "<Color>0</Color><Belong>一二三四五六</Belong>", "<Member><Name>Carol</Name></Member>")
        Dim f As frmSetting = ShowSetting()
        Assert.Equal(1, f.cboColorSample.SelectedIndex)
        Assert.Equal("一二三四五", f.txtBelong.Text)
        Assert.True(f.chkShadow.Checked)
        Assert.True(f.optFocusH.Checked)
        ' Index 1 is Carol because index 0 is the blank item; her missing group leaves the label
        ' empty.
        Combo(f, "cboUser", 0).SelectedIndex = 1
        Assert.Equal("", Group(f, 0).Text)
        f.Close()
        ' No Member rows this time, so each name list must hold only the blank item.
        WriteInit(initXml, "<Focus>V</Focus>")
        f = ShowSetting()
        Assert.Equal(1, Combo(f, "cboUser", 0).Items.Count)
        Assert.True(f.optFocusV.Checked)
    End Sub

    <Fact>
    Sub ParticipantCountEnablesAndDisablesRows()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        Assert.Equal(2D, f.nudNinZuu.Minimum)
        Assert.Equal(20D, f.nudNinZuu.Maximum)
        ' With 5 participants, rows 0 to 4 are enabled and row 5 onward is disabled.
        f.nudNinZuu.Value = 5
        Assert.True(Combo(f, "cboUKey", 4).Enabled)
        Assert.False(Combo(f, "cboUser", 5).Enabled)
        Combo(f, "cboUser", 4).Text = "Dan"
        ' Lowering the count disables row 4 and empties the name typed there.
        f.nudNinZuu.Value = 4
        Assert.False(Combo(f, "cboHandi", 4).Enabled)
        Assert.Equal("", Combo(f, "cboUser", 4).Text)
    End Sub

    <Fact>
    Sub NameFillsGroupOrMakesItEditableAndLongTextIsCut()
        WriteInit(NewFolder(), "<Color>1</Color>", Members)
        Dim f As frmSetting = ShowSetting()
        ' Index 2 is Bob after the blank item and Alice.
        Combo(f, "cboUser", 0).SelectedIndex = 2
        Assert.Equal("B組", Group(f, 0).Text)
        ' OnLeave with a listed name locks the group label to the member's group.
        Invoke(Combo(f, "cboUser", 0), "OnLeave", EventArgs.Empty)
        Assert.True(Group(f, 0).ReadOnly)
        ' Typing a name that is not listed leaves no item selected.
        Combo(f, "cboUser", 1).SelectedIndex = -1
        Combo(f, "cboUser", 1).Text = "Zed"
        Invoke(Combo(f, "cboUser", 1), "OnLeave", EventArgs.Empty)
        ' An unlisted name leaves the group open for typing.
        Assert.False(Group(f, 1).ReadOnly)
        ' Ten full-width characters fill the name box, so inserting one more at the caret is
        ' refused and the text stays as it was.
        Combo(f, "cboUser", 1).Text = New String("あ"c, 10)
        Combo(f, "cboUser", 1).SelectionStart = 10
        Combo(f, "cboUser", 1).SelectedText = "い"
        Assert.Equal(New String("あ"c, 10), Combo(f, "cboUser", 1).Text)
        ' The group label has the same limit, and an ASCII character is refused at the end of full
        ' text too.
        Group(f, 1).Text = New String("あ"c, 10)
        Group(f, 1).SelectionStart = 10
        Group(f, 1).SelectedText = "y"
        Assert.Equal(New String("あ"c, 10), Group(f, 1).Text)
        ' Text set with the caret at the start is cut at its end.
        Group(f, 1).Text = New String("あ"c, 10) & "い"
        Assert.Equal(New String("あ"c, 10), Group(f, 1).Text)
    End Sub

    <Fact>
    Sub KeyBoxTakesThePressedKey()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        Dim key As ComboBox = Combo(f, "cboUKey", 0)
        ' For a nonzero lParam, ProcessCmdKey first sees a WM_KEYDOWN carrying it, as the form
        ' would before the box's own KeyDown. This is what tells the keypad Enter from the main
        ' Enter.
        Dim press = Sub(k As Keys, lParam As Integer)
                        If lParam <> 0 Then Invoke(f, "ProcessCmdKey", Message.Create(key.Handle, &H100, New IntPtr(13), New IntPtr(lParam)), k)
                        Invoke(key, "OnKeyDown", New KeyEventArgs(k))
                    End Sub
        press(Keys.A, 0)
        Assert.Equal("A", key.Text)
        ' The keypad 7 is listed as Num7.
        press(Keys.NumPad7, 0)
        Assert.Equal("Num7", key.Text)
        ' A key with Shift is ignored, leaving the previous choice.
        press(Keys.Shift Or Keys.B, 0)
        Assert.Equal("Num7", key.Text)
        ' Mono's WM_KEYDOWN lParam for the keypad Enter, then for the main Enter.
        press(Keys.Enter, &H41680001)
        Assert.Equal("NumEnt", key.Text)
        press(Keys.Enter, &H41240001)
        Assert.Equal("Enter", key.Text)
        ' F12 is not in the list, so nothing stays selected.
        press(Keys.F12, 0)
        Assert.Equal(-1, key.SelectedIndex)
        Dim typed As New KeyPressEventArgs("z"c)
        ' Typed characters are swallowed, so the box only ever holds a listed key.
        Invoke(key, "OnKeyPress", typed)
        Assert.True(typed.Handled)
    End Sub

    <Fact>
    Sub ClearEmptiesRowsAndTabOrderFollowsRowsOrColumns()
        WriteInit(NewFolder(), "<Color>1</Color>", Members)
        Dim f As frmSetting = ShowSetting()
        Combo(f, "cboUser", 0).SelectedIndex = 1
        Combo(f, "cboUKey", 0).SelectedIndex = 3
        Combo(f, "cboHandi", 1).SelectedIndex = 2
        ' Clear empties names, groups, keys and handicaps across the rows.
        f.btnClear.PerformClick()
        Assert.Equal("", Combo(f, "cboUser", 0).Text)
        Assert.Equal("", Group(f, 0).Text)
        Assert.Equal(-1, Combo(f, "cboUKey", 0).SelectedIndex)
        Assert.Equal(-1, Combo(f, "cboHandi", 1).SelectedIndex)
        ' Vertical focus walks down columns: row 1's name is at 41 and its key at 81, 40 apart.
        ' Horizontal focus walks along a row, putting them at 5 and 7.
        f.optFocusV.Checked = True
        Assert.Equal(41, Combo(f, "cboUser", 1).TabIndex)
        Assert.Equal(81, Combo(f, "cboUKey", 1).TabIndex)
        f.optFocusH.Checked = True
        Assert.Equal(5, Combo(f, "cboUser", 1).TabIndex)
        Assert.Equal(7, Combo(f, "cboUKey", 1).TabIndex)
    End Sub

    <Fact>
    Sub GroupLabelAndTheParticipantOptions()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        Dim canvas As Bitmap = CType(f.pnlSet.BackgroundImage, Bitmap)
        ' Samples 40 pixels on y = 42 from the first group label's left edge, where the group
        ' heading is drawn on the panel's background image.
        Dim heading = Function() String.Join(",", Enumerable.Range(Group(f, 0).Left, 40).Select(Function(x) canvas.GetPixel(x, 42).ToArgb()))
        Dim before As String = heading()
        f.txtBelong.Text = "チーム"
        ' The new heading text only takes effect on validation. It then goes into gBelong, the
        ' drawn heading and the tooltips.
        Invoke(f.txtBelong, "OnValidated", EventArgs.Empty)
        Assert.Equal("チーム", gBelong)
        Assert.NotEqual(before, heading())
        Assert.Contains("チーム", f.ToolTip1.GetToolTip(f.chkBelongShow))
        Assert.Contains("チーム", f.ToolTip1.GetToolTip(Group(f, 0)))
        f.chkBelongShow.Checked = False
        Assert.False(gIsBelongShow)
        ' Clicking the label next to the checkbox also toggles it back on.
        Invoke(f.lblBelong, "OnClick", EventArgs.Empty)
        Assert.True(gIsBelongShow)
        f.chkBuzzNothing.Checked = True
        Assert.True(gFastBuzzNothing)
        f.chkToolTip.Checked = False
        Assert.False(gIsToolTipShow)
        ' With tooltips off, the name boxes carry no tooltip text.
        Assert.Equal("", f.ToolTip1.GetToolTip(Combo(f, "cboUser", 0)))
    End Sub

    <Fact>
    Sub ScreenTabColourSetsCustomColoursFontsShadowAndSample()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        ' A pixel near the top-right corner of the sample image shows the current background
        ' colour.
        Dim sampleBack = Function() CType(f.picColorSample.Image, Bitmap).GetPixel(f.picColorSample.Image.Width - 2, 1)
        f.cboColorSample.SelectedIndex = 1
        Assert.Equal(ColorTranslator.FromHtml("#FFBB33"), gForeColor)
        Assert.Equal(ColorTranslator.FromHtml("#221100").ToArgb(), sampleBack().ToArgb())
        ' A preset set opens no colour dialog when the background box is clicked.
        Assert.Null(WhileModal(Sub() Invoke(f.picBackColor, "OnClick", EventArgs.Empty)))
        ' Switching to the custom set keeps the colours last in use, here the orange set's
        ' background.
        f.cboColorSample.SelectedIndex = 4
        Assert.Equal(ColorTranslator.FromHtml("#221100"), gBackColor)
        ' Under the custom set the click opens a modal dialog, which WhileModal closes.
        Assert.NotNull(WhileModal(Sub() Invoke(f.picBackColor, "OnClick", EventArgs.Empty)))
        f.chkShadow.Checked = False
        Assert.False(gIsShadow)
    End Sub

    <Fact>
    Sub FontListHoldsEachFixedPitchFontAndSaveWritesTheChosenName()
        Dim initXml As String = NewFolder()
        Dim f As frmSetting = ShowSetting()
        Dim fonts As String() = f.lstFontList.Items.Cast(Of String).ToArray()
        Assert.True(fonts.Length > 1)
        ' Font names are listed without line breaks.
        Assert.DoesNotContain(fonts, Function(n) n.Contains(vbLf) OrElse n.Contains(vbCr))
        ' The two proportional families named here must not be offered.
        Assert.DoesNotContain("DejaVu Sans", fonts)
        Assert.DoesNotContain("Noto Sans CJK JP", fonts)
        Dim sample As Image = f.picColorSample.Image
        f.lstFontList.SelectedIndex = 1
        ' Choosing a font redraws the sample into a new image.
        Assert.NotSame(sample, f.picColorSample.Image)
        f.MenuItemSave.PerformClick()
        Dim ds As New DataSet
        ds.ReadXml(initXml)
        ' Save writes the chosen font's name into the Setting row of init.xml.
        Assert.Equal(fonts(1), ds.Tables("Setting").Rows(0)("Font"))
    End Sub

    <Fact>
    Sub SavedSettingsAndMembersComeBackAtTheNextStart()
        Dim initXml As String = NewFolder()
        WriteInit(initXml, "<Color>1</Color>", Members)
        Dim f As frmSetting = ShowSetting()
        f.cboColorSample.SelectedIndex = 4
        ' The colour dialog is not driven here, so the custom background goes straight into the
        ' global.
        gBackColor = Color.FromArgb(1, 2, 3)
        f.lstFontList.SelectedIndex = f.lstFontList.Items.Count - 1
        Dim font As String = gFontName
        f.chkShadow.Checked = False
        f.optFocusV.Checked = True
        f.txtBelong.Text = "班"
        Invoke(f.txtBelong, "OnValidated", EventArgs.Empty)
        f.chkBelongShow.Checked = False
        f.chkToolTip.Checked = False
        f.chkBuzzNothing.Checked = True
        ' A file deleted since the start is written anew.
        IO.File.Delete(initXml)
        f.MenuItemSave.PerformClick()
        f.Close()
        ' Resetting the globals makes everything checked below come back from the saved file, not
        ' from what was left in memory.
        ResetGlobals()
        f = ShowSetting()
        Assert.Equal("カスタム", f.cboColorSample.Text)
        Assert.Equal(Color.FromArgb(1, 2, 3).ToArgb(), f.picBackColor.BackColor.ToArgb())
        Assert.Equal(font, f.lstFontList.SelectedItem)
        Assert.False(f.chkShadow.Checked)
        Assert.True(f.optFocusV.Checked)
        Assert.Equal("班", f.txtBelong.Text)
        Assert.False(f.chkBelongShow.Checked)
        Assert.False(f.chkToolTip.Checked)
        Assert.True(f.chkBuzzNothing.Checked)
        ' The blank item plus the two members.
        Assert.Equal(3, Combo(f, "cboUser", 0).Items.Count)
    End Sub

    <Fact>
    Sub MemberDialogEditsTheListThatTheNameBoxesOffer()
        WriteInit(NewFolder(), "<Color>1</Color>", Members)
        Dim f As frmSetting = ShowSetting()
        Dim refused As String = Nothing
        WhileModal(Sub() f.MenuItemMember.PerformClick(),
                   Sub(d)
                       Dim m As frmMemberEntry = CType(d, frmMemberEntry)
                       ' Carol goes straight into dtEntryMember, the table behind the grid, as row
                       ' 2.
                       dtEntryMember.Rows.Add("Carol", "C組")
                       m.dgvMember.Rows(0).Cells(1).Value = "A班"
                       ' Up on Carol gives Alice, Carol, Bob; Delete on row 2 then removes Bob.
                       m.dgvMember.CurrentCell = m.dgvMember(0, 2)
                       m.btnUp.PerformClick()
                       m.dgvMember.CurrentCell = m.dgvMember(0, 2)
                       m.btnDelete.PerformClick()
                       Assert.Equal({"Alice", "Carol"}, dtEntryMember.Rows.Cast(Of DataRow).Select(Function(r) r("Name").ToString))
                       ' On the new-row line, Up leaves the table unchanged.
                       m.dgvMember.CurrentCell = m.dgvMember(0, m.dgvMember.NewRowIndex)
                       m.btnUp.PerformClick()
                       Assert.Equal({"Alice", "Carol"}, dtEntryMember.Rows.Cast(Of DataRow).Select(Function(r) r("Name").ToString))
                       ' Undo brings back the table as it was when the dialog opened, dropping
                       ' Carol and the group edit.
                       m.btnUndo.PerformClick()
                       Assert.Equal({"Alice", "Bob"}, dtEntryMember.Rows.Cast(Of DataRow).Select(Function(r) r("Name").ToString))
                       dtEntryMember.Rows.Add("", "D組")
                       Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
                       ' A row with an empty name makes the dialog refuse to close with an error
                       ' box, and Cancel is set.
                       refused = WhileModal(Sub() Invoke(m, "OnFormClosing", closing))
                       Assert.True(closing.Cancel)
                       ' Once the name is given, Close succeeds and the name boxes pick up the
                       ' edited list.
                       dtEntryMember.Rows(2)("Name") = "Dan"
                       m.btnClose.PerformClick()
                   End Sub)
        Assert.Equal("エラー|氏名が未入力です", refused)
        Assert.Equal({"", "Alice", "Bob", "Dan"}, Combo(f, "cboUser", 0).Items.Cast(Of DataRowView).Select(Function(r) r("Name").ToString))
        Dim shownAgain As String() = Nothing
        WhileModal(Sub() f.MenuItemMember.PerformClick(),
                   Sub(d)
                       ' Reopening shows the saved list, new-row line excluded.
                       shownAgain = CType(d, frmMemberEntry).dgvMember.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(0).Value.ToString).ToArray()
                       d.Close()
                   End Sub)
        Assert.Equal({"Alice", "Bob", "Dan"}, shownAgain)
    End Sub

    <Fact>
    Sub MembersTypedIntoTheNewRowLineReachTheTable()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        ' Each member is read back as "name/group".
        Dim names = Function() dtEntryMember.Rows.Cast(Of DataRow).Select(Function(r) r("Name").ToString & "/" & r("Belong").ToString).ToArray()
        WhileModal(Sub() f.MenuItemMember.PerformClick(),
                   Sub(d)
                       Dim m As frmMemberEntry = CType(d, frmMemberEntry)
                       ' Each key goes to the grid as a user's does: the first starts the edit on the * line.
                       Dim typeIn = Sub(column As Integer, row As Integer, text As String)
                                        m.dgvMember.CurrentCell = m.dgvMember(column, row)
                                        For Each c As Char In text
                                            ' Each character goes in as a WM_KEYDOWN (&H100) with
                                            ' its upper-case code, then a WM_CHAR (&H102) with the
                                            ' character itself. As with a real key, the first one
                                            ' starts the edit.
                                            Invoke(m.dgvMember, "ProcessKeyEventArgs", Message.Create(m.dgvMember.Handle, &H100, New IntPtr(AscW(Char.ToUpper(c))), IntPtr.Zero))
                                            Invoke(m.dgvMember, "ProcessKeyEventArgs", Message.Create(m.dgvMember.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero))
                                        Next
                                        m.dgvMember.EndEdit()
                                    End Sub
                       ' The table starts empty, so row 0 is the new-row line here. Each of Ann,
                       ' Ben and Cy must end up as a row of the table, and A1 must land in Ann's
                       ' group.
                       typeIn(0, 0, "Ann")
                       typeIn(0, m.dgvMember.NewRowIndex, "Ben")
                       typeIn(1, 0, "A1")
                       typeIn(0, m.dgvMember.NewRowIndex, "Cy")
                       Assert.Equal({"Ann/A1", "Ben/", "Cy/"}, names())
                       ' The dialog opened with no members, so Undo empties the table.
                       m.btnUndo.PerformClick()
                       Assert.Empty(names())
                       typeIn(0, m.dgvMember.NewRowIndex, "Dan")
                       m.btnClose.PerformClick()
                   End Sub)
        Assert.Equal({"", "Dan"}, Combo(f, "cboUser", 0).Items.Cast(Of DataRowView).Select(Function(r) r("Name").ToString))
    End Sub

    <Fact>
    Sub BuzzScreenOpensOnlyWithCompleteDistinctRows()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        Dim open = Function() WhileModal(Sub() f.MenuItemButton.PerformClick())
        ' The checks run in this order: names missing, keys missing, names repeated, keys
        ' repeated. Each step below clears one error and shows the next.
        Assert.Equal("設定エラー|氏名が設定されていません。", open())
        Combo(f, "cboUser", 0).Text = "Ann"
        Combo(f, "cboUser", 1).Text = "Ann"
        Assert.Equal("設定エラー|Keyが設定されていません。", open())
        Combo(f, "cboUKey", 0).SelectedItem = "A"
        Combo(f, "cboUKey", 1).SelectedItem = "A"
        Assert.Equal("設定エラー|氏名が重複しています。", open())
        ' With the name check turned off, the repeated name passes, and the repeated key is
        ' reported.
        f.chkNameDupliCheck.Checked = False
        Assert.Equal("設定エラー|Keyが重複しています。", open())
        ' "Num1" is stored as Keys.NumPad1 and "1500" as the number 1500 on the second player.
        Combo(f, "cboUKey", 1).SelectedItem = "Num1"
        Combo(f, "cboHandi", 1).SelectedItem = "1500"
        Assert.Null(open())
        ' On success the settings screen hides and the buzz screen shows.
        Assert.False(f.Visible)
        Assert.True(Button.My.MyProject.Forms.frmMain.Visible)
        Assert.Equal(Keys.NumPad1, CType(mm(1).Key, Keys))
        Assert.Equal(1500, mm(1).Handicap)
        Button.My.MyProject.Forms.frmMain.Close()
    End Sub

    <Fact>
    Sub EndMenuAndAltF4CloseTheProgram()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        f.MenuItemEnd.PerformClick()
        Assert.True(f.IsDisposed)
        f = ShowSetting()
        ' The WM_SYSKEYDOWN (&H104) with key code 115 is Alt+F4. ProcessCmdKey must report it
        ' handled, and the form closes once messages are pumped.
        Assert.True(CBool(Invoke(f, "ProcessCmdKey", Message.Create(f.Handle, &H104, New IntPtr(115), IntPtr.Zero), Keys.Alt Or Keys.F4)))
        Pump()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Sub MaxLengthOverCutsBeforeTheCursorByShiftJisBytes()
        Dim cursor As Integer = 3
        Dim text As String = "あいう"
        ' Shift-JIS counts 2 bytes for each of あいう, 6 in all, over the limit of 4. The character
        ' before the caret is dropped, leaving "あい" (4 bytes) and the caret at 2.
        Assert.True(MaxLengthOver(cursor, text, 4))
        Assert.Equal("あい", text)
        Assert.Equal(2, cursor)
        cursor = 2
        ' "aあb" is 1+2+1 = 4 bytes against a limit of 3. Dropping あ before the caret leaves "ab"
        ' at 2 bytes, so the next call finds nothing over the limit.
        text = "aあb"
        Assert.True(MaxLengthOver(cursor, text, 3))
        Assert.Equal("ab", text)
        Assert.False(MaxLengthOver(cursor, text, 3))
    End Sub

End Class
