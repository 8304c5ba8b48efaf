Imports Button

''' <summary>
''' Each test starts with NewFolder, so the run begins in an empty working folder with the globals
''' reset and earlier forms disposed. It then opens the buzz screen through the settings screen, as
''' a user would.
''' </summary>
Public Class BuzzTests

    ''' <summary>Opens the buzz screen from the settings screen with these players.</summary>
    Private Shared Function OpenBuzz(f As frmSetting, names As String(), keys As String(), Optional handicap As String = "") As frmMain
        ' FillRows sets the participant count to names.Length and fills that many rows. Only the
        ' first row gets the handicap and the group text below.
        FillRows(f, names, keys)
        Combo(f, "cboHandi", 0).SelectedItem = handicap
        ' FirstFivePresses… reads this text back as the Belong of the first buzz.
        Group(f, 0).Text = "X組"
        f.MenuItemButton.PerformClick()
        Pump()
        ' This is the default frmMain instance from My.Forms. Once that instance is disposed (as
        ' after Esc), the next access yields a new one, which is why OpenBuzz can be called again.
        Return Button.My.MyProject.Forms.frmMain
    End Function

    ''' <summary>
    ''' Keys are handled on release, so each key goes in through OnKeyUp only. The 30 ms pause sets
    ''' consecutive presses at least that far apart, which is what the lower bounds of 25 on Sa rely
    ''' on.
    ''' </summary>
    Private Shared Sub Press(m As frmMain, ParamArray keys As Keys())
        For Each k As Keys In keys
            Invoke(m, "OnKeyUp", New KeyEventArgs(k))
            Threading.Thread.Sleep(30)
        Next
    End Sub

    ''' <summary>
    ''' Reads one field of element i of the form's private array qo. The tests read entries from 1
    ''' upward, one per buzz in order.
    ''' </summary>
    Private Shared Function Row(m As frmMain, i As Integer, name As String) As Object
        Return Field(CType(Field(m, "qo"), Array).GetValue(i), name)
    End Function

    ''' <summary>
    ''' The default colours are a black background and white text, so any pixel brighter than 0.5
    ''' means something was drawn. The area's right and bottom edges are excluded.
    ''' </summary>
    Private Shared Function Inked(bmp As Bitmap, area As Rectangle) As Boolean
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If bmp.GetPixel(x, y).GetBrightness() > 0.5 Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Keeps the log lines that start with PlaySound and returns each one's second comma-separated
    ''' field, trimmed. The tests compare these against values such as "844 bytes".
    ''' </summary>
    Private Shared Function Sounds(log As String) As String()
        Return log.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.StartsWith("PlaySound")).Select(Function(l) l.Split(","c)(1).Trim()).ToArray()
    End Function

    <Fact>
    Sub OpensMaximizedWithItsHeadings()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        Dim m As frmMain = OpenBuzz(f, {"Ann", "Ben"}, {"A", "B"})
        Assert.Equal(Screen.PrimaryScreen.Bounds.Size, m.Size)
        Assert.Equal(Screen.PrimaryScreen.Bounds.Height, Field(m, "m_h"))
        Dim titleH As Integer = CInt(Field(m, "m_TitleHeight"))
        Dim rankW As Integer = CInt(Field(m, "m_JyunWidth"))
        Dim canvas As Bitmap = CType(Field(m, "canvas"), Bitmap)
        ' The name heading starts just right of the rank column and is three rank widths wide.
        Dim nameHeading As New Rectangle(rankW + 2, 0, rankW * 3, titleH - 2)
        Assert.True(Inked(canvas, New Rectangle(0, 0, rankW - 1, titleH - 2)))
        Assert.True(Inked(canvas, nameHeading))
        Dim timeCanvas As Bitmap = CType(Field(m, "canvasT"), Bitmap)
        Assert.True(Inked(timeCanvas, New Rectangle(2, 0, rankW * 2, titleH - 2)))
        ' The Time heading stands whole in the heading row: nothing at its top edge or below the line.
        Assert.False(Inked(timeCanvas, New Rectangle(2, 0, timeCanvas.Width - 2, 1)))
        ' Covers the time canvas from just below the heading line down over the picture height,
        ' which must stay blank while no one has buzzed.
        Assert.False(Inked(timeCanvas, New Rectangle(2, titleH + 1, timeCanvas.Width - 2, CInt(Field(m, "m_picHeight")))))
        ' Records the pixel colours along one line through the name heading while the group is
        ' shown. The same line is compared after reopening with the group hidden.
        Dim withGroup As String = String.Join(",", Enumerable.Range(nameHeading.Left, nameHeading.Width).Select(Function(x) canvas.GetPixel(x, titleH \ 4).ToArgb()))
        Press(m, Keys.Escape)
        ' Unchecking the box hides the group, so the name heading must be drawn differently.
        f.chkBelongShow.Checked = False
        m = OpenBuzz(f, {"Ann", "Ben"}, {"A", "B"})
        canvas = CType(Field(m, "canvas"), Bitmap)
        Assert.NotEqual(withGroup, String.Join(",", Enumerable.Range(nameHeading.Left, nameHeading.Width).Select(Function(x) canvas.GetPixel(x, titleH \ 4).ToArgb())))
        m.Close()
    End Sub

    <Fact>
    Sub FirstFivePressesTakeTheRowsWithTheirTimesAndTheBuzzSound()
        NewFolder()
        Dim m As frmMain = OpenBuzz(ShowSetting(), {"Ann", "Ben", "Cy", "Di", "Ed", "Flo"}, {"A", "B", "C", "D", "E", "F"})
        ' There are seven presses: A comes twice, and F is the sixth distinct key. Only five rows
        ' and five sounds may result, so the repeat and the press after the fifth row add nothing.
        Dim log As String = Stderr(Sub() Press(m, Keys.A, Keys.B, Keys.A, Keys.C, Keys.D, Keys.E, Keys.F))
        Assert.Equal({"Ann", "Ben", "Cy", "Di", "Ed"}, Enumerable.Range(1, 5).Select(Function(i) Row(m, i, "Name")))
        Assert.Equal("X組", Row(m, 1, "Belong"))
        ' Sa counts from the first buzz, so the first row is always 0.
        Assert.Equal(0L, Row(m, 1, "Sa"))
        Assert.InRange(CLng(Row(m, 2, "Sa")), 25L, 1000L)
        ' Di and Ed are one Press apart, so Ed's Sa is at least Di's plus the 30 ms pause, less
        ' slack.
        Assert.InRange(CLng(Row(m, 5, "Sa")), CLng(Row(m, 4, "Sa")) + 25, 2000L)
        Assert.Equal(Enumerable.Repeat("844 bytes", 5), Sounds(log))
        m.Close()
    End Sub

    <Fact>
    Sub EachEnterKeyBuzzesItsOwnPlayer()
        NewFolder()
        Dim m As frmMain = OpenBuzz(ShowSetting(), {"Alice", "Bob"}, {"NumEnt", "Enter"})
        ' Mono's WM_KEYDOWN lParam for the keypad Enter, then for the main Enter; the key comes up as Enter.
        For Each lParam As Integer In {&H41680001, &H41240001}
            ' The WM_KEYDOWN (&H100) with wParam 13 goes through ProcessCmdKey before the KeyUp,
            ' because only its lParam tells the two Enters apart. Without it, both presses would
            ' look like the same key.
            Invoke(m, "ProcessCmdKey", Message.Create(m.Handle, &H100, New IntPtr(13), New IntPtr(lParam)), Keys.Enter)
            Press(m, Keys.Enter)
        Next
        ' Alice holds NumEnt and pressed first, so she must own row 1.
        Assert.Equal({"Alice", "Bob"}, Enumerable.Range(1, 2).Select(Function(i) Row(m, i, "Name")))
        m.Close()
    End Sub

    <Fact>
    Sub NoBuzzSoundOptionSilencesThePress()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        ' The checkbox turns on gFastBuzzNothing; the buzz is still recorded, but no PlaySound
        ' line may appear.
        f.chkBuzzNothing.Checked = True
        Dim m As frmMain = OpenBuzz(f, {"Ann", "Ben"}, {"A", "B"})
        Dim log As String = Stderr(Sub() Press(m, Keys.A))
        Assert.Equal("Ann", Row(m, 1, "Name"))
        Assert.Empty(Sounds(log))
        m.Close()
    End Sub

    <Fact>
    Sub HandicapShowsThePlayerOnlyAfterTheDelay()
        NewFolder()
        Dim m As frmMain = OpenBuzz(ShowSetting(), {"Ann", "Ben"}, {"A", "B"}, "500")
        ' Only Ann has the 500 ms handicap, so Ben pressed after her yet takes row 1, and row 2
        ' stays empty until her delay runs out.
        Press(m, Keys.A, Keys.B)
        Assert.Equal("Ben", Row(m, 1, "Name"))
        Assert.Null(Row(m, 2, "Name"))
        ' 800 ms leaves room past the 500 ms delay for the timer to fire while messages are
        ' pumped.
        Pump(800)
        Assert.Equal("Ann", Row(m, 2, "Name"))
        m.Close()
    End Sub

    <Fact>
    Sub JudgingKeysMarkTheRowsAndTheCursorReMarksOne()
        NewFolder()
        Dim m As frmMain = OpenBuzz(ShowSetting(), {"Ann", "Ben", "Cy"}, {"A", "B", "C"})
        Press(m, Keys.A, Keys.B, Keys.C)
        ' F2, F1 and F3 judge rows 1, 2 and 3 in turn, each with a sound of its own logged size.
        Dim log As String = Stderr(Sub() Press(m, Keys.F2, Keys.F1, Keys.F3))
        Assert.Equal({"2444 bytes", "1644 bytes", "3244 bytes"}, Sounds(log))
        Assert.Equal({True, False, True}, Enumerable.Range(1, 3).Select(Function(i) CBool(Row(m, i, "SeiGo"))))
        Assert.True(CBool(Row(m, 3, "Hantei")))
        ' The jk array is held by reference, so later reads of cursor(0) see what the form writes
        ' into it.
        Dim cursor As Integer() = CType(Field(m, "jk"), Integer())
        Press(m, Keys.PageDown)
        Assert.Equal(3, cursor(0))
        ' From 3, three PageUps stop at 1, not 0.
        Press(m, Keys.PageUp, Keys.PageUp, Keys.PageUp)
        Assert.Equal(1, cursor(0))
        Press(m, Keys.PageDown, Keys.F1)
        Assert.False(CBool(Row(m, 2, "SeiGo")))
        ' After a row is re-marked, the cursor reads 0.
        Press(m, Keys.PageDown, Keys.PageUp, Keys.F2)
        Assert.True(CBool(Row(m, 2, "SeiGo")))
        Assert.Equal(0, cursor(0))
        m.Close()
    End Sub

    <Fact>
    Sub F4ClearsTheRoundAndAddsItsMarksToTheScores()
        NewFolder()
        Dim m As frmMain = OpenBuzz(ShowSetting(), {"Ann", "Ben", "Cy"}, {"A", "B", "C"})
        ' F2 marks Ann's row and F1 marks Ben's, then F4 ends the round. mm is the global player
        ' list whose scores F4 adds to.
        Press(m, Keys.A, Keys.B, Keys.C, Keys.F2, Keys.F1, Keys.F4)
        Assert.Equal({1, 0, 0}, mm.Select(Function(p) p.Score_O))
        Assert.Equal({0, 1, 0}, mm.Select(Function(p) p.Score_X))
        Assert.Null(Row(m, 1, "Name"))
        Dim canvas As Bitmap = CType(Field(m, "canvas"), Bitmap)
        Dim top As Integer = CInt(Field(m, "m_NameAreaTop"))
        ' The whole name area must be blank after the round is cleared.
        Assert.False(Inked(canvas, New Rectangle(CInt(Field(m, "m_NameLeft")), top, CInt(Field(m, "m_NameWidth")), CInt(Field(m, "m_NameAreaHeight")) - 1)))
        ' The 100 ms pause means times counted from the previous round would exceed the upper
        ' bound of 90 below. Times restarted at the new round's first press fall between 25 and
        ' 90.
        Threading.Thread.Sleep(100)
        Press(m, Keys.C, Keys.A)
        Assert.Equal("Cy", Row(m, 1, "Name"))
        Assert.Equal(0L, Row(m, 1, "Sa"))
        Assert.InRange(CLng(Row(m, 2, "Sa")), 25L, 90L)
        m.Close()
    End Sub

    <Fact>
    Sub EscReturnsToTheSettingsScreenAndTheBuzzScreenOpensAgain()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        Dim m As frmMain = OpenBuzz(f, {"Ann", "Ben"}, {"A", "B"})
        Press(m, Keys.Escape)
        ' Pumping lets the buzz screen dispose and the settings screen show before the asserts.
        Pump()
        Assert.True(f.Visible)
        Assert.True(m.IsDisposed)
        ' m was disposed, so OpenBuzz gets a fresh default instance.
        m = OpenBuzz(f, {"Ann", "Ben"}, {"A", "B"})
        Assert.True(m.Visible)
        Press(m, Keys.B)
        Assert.Equal("Ben", Row(m, 1, "Name"))
        m.Close()
    End Sub

End Class
