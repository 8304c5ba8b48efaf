' Ranks key presses into up to five rows, each showing a name, an optional Belong line and the
' milliseconds since the round's first press. A player's key either records the press at once or
' starts that player's timer, whose Tick records it later; both paths go through ButtonPut, which
' fills qo and draws into the canvas and canvasT bitmaps behind the form and picTime. Function
' keys then mark rows with a circle or cross and a sound, move a corner cursor to re-mark a row,
' or clear the round and add each mark to the Score_O or Score_X count of the matching mm entry.
' Load must run before Shown, which depends on the fonts and sizes Load sets. All drawing goes to
' bitmaps first, and only the changed rectangles are invalidated.
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Public Class frmMain

    ''' <summary>
    ''' One ranked row of the round, filled by ButtonPut from qo(1) upward, so qo(0) is never used.
    ''' Sa is milliseconds after the first press and stays 0 for rank 1. mm_index points back to the
    ''' entry FormClear credits. Hantei is set once the row is marked, and SeiGo holds which mark it
    ''' got.
    ''' </summary>
    Private Structure Q_Order
        Dim Name As String
        Dim Belong As String
        Dim Sa As Long
        Dim mm_index As Integer
        Dim Hantei As Boolean
        Dim SeiGo As Boolean
    End Structure

    ''' <summary>
    ''' With SND_MEMORY the byte array itself is passed as the WAV image, and with SND_ASYNC the
    ''' call returns at once while the sound keeps reading that memory.
    ''' </summary>
    Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySoundA" (ByVal pszSound As Byte(), ByVal hmod As IntPtr, ByVal fdwSound As PlaySoundFlags) As Boolean

    Enum PlaySoundFlags
        SND_SYNC = &H0      '同期再生
        SND_ASYNC = &H1     '非同期に再生
        SND_NODEFAULT = &H2  'デフォルト再生を行わない
        SND_MEMORY = &H4     '再生するデータは、指定されたメモリイメージである。指定されたサウンドをロード中でないことを保証しなければならない
        SND_LOOP = &H8       'ループ再生（再生を中止するには、pszSoundに"NULL"を指定して、もう1度呼び出さなければならない）
        SND_NOSTOP = &H10    '現在実行中のサウンドは終了しない
        SND_NOWAIT = &H2000     'そのドライバは使用中

        ' 以下、汎用的な扱い方
        SND_ALIAS = &H10000   'alias name を再生
        SND_ALIAS_ID = &H110000   'pszSound is a predefined sound identifier
        SND_FILENAME = &H20000   'filename を再生
        SND_RESOURCE = &H40004   'resource を再生
        SND_PURGE = &H40    'pszSound is ignored, sounds currently being played should be stopped
        SND_APPLICATION = &H80    'the alias is application-specific
    End Enum

    ''' <summary>
    ''' Started by the first press of a round and read by later ones; FormClear stops and resets it.
    ''' </summary>
    Private sw As New System.Diagnostics.Stopwatch

    ''' <summary>
    ''' One timer per mm entry, at the same index, so Timer_Tick can find the player with
    ''' Array.IndexOf; sized from mm.Count, not capped at five like the rows.
    ''' </summary>
    Private PlayerTimer() As Windows.Forms.Timer
    ''' <summary>
    ''' Scales only alpha, to 0.7, so marks drawn through ia in DrawKekka are partly see-through
    ''' while the colour channels pass unchanged.
    ''' </summary>
    Private cm As New ColorMatrix
    Private ia As New ImageAttributes
    ''' <summary>
    ''' Indexed by rank 1 to 5; the ReDim in FormClear clears every entry between rounds.
    ''' </summary>
    Private qo(5) As Q_Order
    ''' <summary>
    ''' Number of presses recorded this round, which is also the rank of the newest row; it never
    ''' passes m_PlayerCount because every caller of ButtonPut checks that first.
    ''' </summary>
    Private Jyun As Integer
    ''' <summary>
    ''' jk(0) is the row the cursor is on (0 when there is none), and jk(1) the row it was on before
    ''' the last move, used to repaint and invalidate that row.
    ''' </summary>
    Private jk(1) As Integer
    ''' <summary>
    ''' Set on each Enter key-down by ProcessCmdKey and read by the key-up handler.
    ''' </summary>
    Private EnterKey As Keys = Keys.Enter


    ''' <summary>
    ''' Layout in pixels, computed in Load and Shown from the screen size; every draw and invalidate
    ''' reuses these, so changing one formula moves both the drawing and its repaint area.
    ''' </summary>
    Private m_picHeight, m_picMargin, m_JyunWidth As Integer
    Private m_picFontSize As Single
    Private m_JyunTop(5) As Integer
    Private m_NameLeft, m_NameWidth As Integer
    Private m_NameAreaTop, m_NameAreaWidth, m_NameAreaHeight As Integer
    Private m_TimeLeft, m_TimeWidth As Integer
    Private m_TitleHeight, m_picShadow As Integer
    ''' <summary>
    ''' At most five: the number of rows shown and of presses accepted per round.
    ''' </summary>
    Private m_PlayerCount As Integer
    ''' <summary>
    ''' Style flag that subDrawText gets for names: 1 when the Belong line is shown, else 0.
    ''' </summary>
    Private m_Flg As Integer
    Private m_h, m_w As Integer


    'Image
    Private canvas, canvasT, KekkaBmp, CursorBmp, NameBackUpBmp As Bitmap
    ''' <summary>
    ''' g draws into canvas (the form's background) and gT into canvasT (picTime's); both keep
    ''' SourceCopy so new text and fills replace old pixels, and callers switch to SourceOver only
    ''' around translucent overlays.
    ''' </summary>
    Private g, gT, gNb As Graphics
    Private fnt, fntN, fntB As Font
    Private pn As Pen
    Private br As SolidBrush

    ''' <summary>
    ''' The sounds play asynchronously from memory, so these buffers are held in fields, and pinned
    ''' in SoundPins so that they do not move while a sound plays, for the life of the form.
    ''' </summary>
    Private SoundBuffer1(My.Resources.Se1.Length) As Byte
    Private SoundBuffer2(My.Resources.Se2.Length) As Byte
    Private SoundBuffer3(My.Resources.Se3.Length) As Byte
    Private SoundBuffer4(My.Resources.Se4.Length) As Byte
    Private SoundPins As GCHandle()


    ''' <summary>
    ''' A player's key counts only while that entry's Push is False, so each player is taken once
    ''' per round. Push is set even when all five rows are full, so later presses are ignored until
    ''' F4.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode
            ' Opens the settings form and closes this one; Disposed then frees the bitmaps, pins
            ' and timers.
            Case Keys.Escape
                frmSetting.Show()
                Close()
            Case Keys.F1
                ' F1 marks with the cross and the second sound; F2 and F3 both mark with the
                ' circle but play the third or fourth sound.
                DrawKekka(False, 1)
            Case Keys.F2
                DrawKekka(True, 2)
            Case Keys.F3
                DrawKekka(True, 3)
            Case Keys.F4
                FormClear()
                Return
            Case Keys.F5
                If Jyun = 0 Then Return
            Case Keys.PageUp
                ' PageUp moves the cursor one row up and PageDown one row down, within the marked
                ' rows.
                DrawCursor(-1)
            Case Keys.PageDown
                DrawCursor(1)
            Case Else
                Dim Q As Q_member
                ' Both Enter keys arrive here as Enter; the key-down told them apart.
                Dim KeyCode As Keys = If(e.KeyCode = Keys.Enter, EnterKey, e.KeyCode)
                For Each Q In mm
                    If KeyCode = CType(Q.Key, Keys) AndAlso Not Q.Push Then
                        ' A handicapped press is delayed by the timer, whose Tick records it only
                        ' if a row is still free then; the press sound plays at once either way.
                        If Jyun < m_PlayerCount Then
                            If mm(Q.index).Handicap = 0 Then
                                ButtonPut(Q.index)
                            Else
                                PlayerTimer(Q.index).Start()
                            End If
                            If Not gFastBuzzNothing Then PlaySound(SoundBuffer1, IntPtr.Zero, PlaySoundFlags.SND_ASYNC Or PlaySoundFlags.SND_MEMORY)
                        End If
                        mm(Q.index).Push = True
                        Exit For
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Records which Enter key went down: Keys.Enter for the main one, Keys.Separator ("NumEnt")
    ''' for the keypad one, as the settings screen maps them.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        If msg.Msg = &H100 AndAlso keyData = Keys.Enter Then EnterKey = If(IsMainEnter(msg), Keys.Enter, Keys.Separator)
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Must run before the form is shown: Shown measures text with g and fnt, and the key handler
    ''' relies on PlayerTimer and the sound buffers set up here.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Pi As Integer

        Jyun = 0
        WindowState = Windows.Forms.FormWindowState.Maximized
        ' Mono maximizes only later, through the window manager, and not at all without one, so
        ' the screen's size is taken now for the drawing below.
        Bounds = Screen.FromControl(Me).Bounds
        'Variables Set
        pn = New Pen(gShadowColor, 1)
        br = New SolidBrush(gBackColor)

        ' Read after Bounds is set, so canvas has the screen's size even before the window is
        ' maximized.
        m_h = Me.Height
        m_w = Me.Width

        canvas = New Bitmap(m_w, m_h)
        g = Graphics.FromImage(canvas)
        With g
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .CompositingMode = Drawing2D.CompositingMode.SourceCopy
            .Clear(gBackColor) 'グローバル変数から書込み
        End With

        ' Centered layout shows canvas at its own size without stretching.
        Me.BackgroundImageLayout = ImageLayout.Center
        Me.BackgroundImage = canvas

        'カーソルのアルファ値の設定
        With cm
            .Matrix00 = 1 'RedScale
            .Matrix11 = 1 'GreenScale
            .Matrix22 = 1 'BlueScale
            .Matrix33 = 0.7!     'AlphaScale
            .Matrix44 = 1 'WScale
        End With
        ia.SetColorMatrix(cm)

        'タイトル

        m_TitleHeight = (m_h \ 7) * 1.5
        ' On a 1080-pixel-high screen m_TitleHeight is (1080 \ 7) * 1.5 = 231 and each row (1080 -
        ' 231) \ 5 = 169, so five rows fill the space below the title; font size is then 135.2,
        ' margin 16 and shadow 5.
        m_picHeight = (m_h - m_TitleHeight) \ 5
        m_NameAreaTop = m_TitleHeight + 1
        m_NameAreaHeight = m_h - m_TitleHeight

        m_picFontSize = m_picHeight * 0.8!
        m_picMargin = Math.Floor(m_picHeight * 0.1)
        m_picShadow = Math.Floor(m_picFontSize * 0.04)


        ' GraphicsUnit.Pixel ties the font height to the row height; fntN (0.7) serves headings
        ' and names under a Belong line, fntB (0.3) the Belong line itself.
        fnt = New Font(gFontName, m_picFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
        fntN = New Font(gFontName, m_picFontSize * 0.7!, FontStyle.Regular, GraphicsUnit.Pixel)
        fntB = New Font(gFontName, m_picFontSize * 0.3!, FontStyle.Regular, GraphicsUnit.Pixel)


        My.Resources.Se1.Read(SoundBuffer1, 0, SoundBuffer1.Length)
        My.Resources.Se2.Read(SoundBuffer2, 0, SoundBuffer2.Length)
        My.Resources.Se3.Read(SoundBuffer3, 0, SoundBuffer3.Length)
        My.Resources.Se4.Read(SoundBuffer4, 0, SoundBuffer4.Length)
        ' Pinned only after the bytes are read; the handles are freed in Disposed.
        SoundPins = {SoundBuffer1, SoundBuffer2, SoundBuffer3, SoundBuffer4}.Select(Function(b) GCHandle.Alloc(b, GCHandleType.Pinned)).ToArray()


        '表示人数は最大5人
        m_PlayerCount = If(mm.Count < 5, mm.Count, 5)

        ' One slot per mm entry; with no entries the array is empty and no timers are made.
        ReDim PlayerTimer(mm.Count - 1)
        For Pi = 0 To PlayerTimer.Count - 1
            '時間差用タイマーの設定
            PlayerTimer(Pi) = New Windows.Forms.Timer
            With PlayerTimer(Pi)
                .Enabled = False
                ' Handicap is the delay in milliseconds; entries with Handicap 0 get 100, but the
                ' key handler never starts their timers.
                .Interval = If(mm(Pi).Handicap = 0, 100, mm(Pi).Handicap)
                AddHandler .Tick, AddressOf Timer_Tick
            End With
        Next
        m_Flg = If(gIsBelongShow, 1, 0)
    End Sub

    ''' <summary>
    ''' Finishes the layout from measured text: the rank column is as wide as one '順' glyph, the
    ''' time column as wide as a zero in G_CONS_TIME_FORMAT, and the name area takes what is left.
    ''' Then it draws the headers and builds the mark, cursor and backup bitmaps sized from
    ''' m_picHeight.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Dim Pi As Integer
        Dim gBmp As Graphics

        Dim SS As SizeF = g.MeasureString("順", fnt, m_w)
        m_JyunWidth = SS.Width

        SS = g.MeasureString(Format(0, G_CONS_TIME_FORMAT), fnt, m_w)
        m_TimeWidth = SS.Width

        With picTime
            .Width = m_TimeWidth
            ' picTime sits flush with the right edge, so m_TimeLeft is one pixel left of it and
            ' the name area ends where picTime starts.
            .Location = New Point(m_w - m_TimeWidth, 0)
        End With

        m_TimeLeft = picTime.Left - 1
        m_NameLeft = m_JyunWidth + 1
        m_NameAreaWidth = m_w - m_NameLeft
        m_NameWidth = m_NameAreaWidth - m_TimeWidth

        With g
            .Clear(gBackColor)
            .DrawLine(pn, 0, m_TitleHeight, m_w, m_TitleHeight)
            .DrawLine(pn, m_JyunWidth, 0, m_JyunWidth, m_h)
        End With

        subDrawText(g, "順", m_JyunWidth * 0.15, 0, 3)
        subDrawText(g, "位", m_JyunWidth * 0.15, m_TitleHeight \ 2, 3)

        For Pi = 1 To m_PlayerCount
            ' Row tops start just below the title line: in the 1080-pixel example, 232, 401, 570,
            ' 739 and 908.
            m_JyunTop(Pi) = m_NameAreaTop + (m_picHeight * (Pi - 1))
            subDrawText(g, StrConv(Pi.ToString, VbStrConv.Wide), 0, m_JyunTop(Pi))
        Next

        ' With the Belong line shown, the gBelong heading and the name heading share the title
        ' area; otherwise the name heading is centred in it.
        If gIsBelongShow Then
            subDrawText(g, gBelong, m_JyunWidth, 0, 3)
            subDrawText(g, "氏名", m_JyunWidth, m_TitleHeight * 0.35)
        Else
            subDrawText(g, "氏名", m_JyunWidth, (m_TitleHeight - m_picHeight) \ 2)
        End If
        ' As tall as the form, so the row tops in m_JyunTop are used unchanged in picTime.
        canvasT = New Bitmap(picTime.Width, m_h)
        gT = Graphics.FromImage(canvasT)
        With gT
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .CompositingMode = Drawing2D.CompositingMode.SourceCopy
            .Clear(gBackColor)
            .DrawLine(pn, 0, m_TitleHeight, m_TimeWidth, m_TitleHeight)
            .DrawLine(pn, 0, 0, 0, m_h)
        End With
        subDrawText(gT, "Time", 0, (m_TitleHeight - m_picHeight) \ 2)
        picTime.BackgroundImage = canvasT

        'KEKKA & CURSOR
        KekkaBmp = New Bitmap(m_picHeight * 2, m_picHeight)
        ' KekkaBmp holds the circle in its left square and the cross in its right one, each
        ' m_picHeight wide; DrawKekka picks one half by its x offset.
        gBmp = Graphics.FromImage(KekkaBmp)
        With gBmp
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .CompositingMode = Drawing2D.CompositingMode.SourceOver
        End With
        DrawMaru(gBmp, New Point(0, 0), m_picHeight - 1)
        DrawBatsu(gBmp, New Point(m_picHeight, 0), m_picHeight - 1)
        gBmp.Dispose()

        ' One corner bracket a fifth of a row high; DrawCursor mirrors it for the other three
        ' corners.
        CursorBmp = New Bitmap(m_picHeight \ 5, m_picHeight \ 5)
        gBmp = Graphics.FromImage(CursorBmp)
        With gBmp
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .CompositingMode = Drawing2D.CompositingMode.SourceOver
        End With
        CreateCursor(gBmp)

        ' Holds the pixels of the row under the cursor so they can be put back when the cursor
        ' moves away.
        NameBackUpBmp = New Bitmap(m_NameWidth, m_picHeight)
        gNb = Graphics.FromImage(NameBackUpBmp)
        With gNb
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            .CompositingMode = Drawing2D.CompositingMode.SourceCopy
        End With
        ' gBmp here is the CursorBmp graphics; the KekkaBmp one was disposed above.
        gBmp.Dispose()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Stacks four centred filled circles: white at full size, red at 96%, white at 58%, then black
    ''' a little smaller. A size is cut by one when the leftover is odd so the offset is whole. With
    ''' p_Diameter 168: 168 at 0, 161→160 at 4, 97→96 at 36, then 96 - 8 = 88 at 40. DrawKekka makes
    ''' the black centre transparent, leaving a red ring with white edges.
    ''' </summary>
    Private Sub DrawMaru(ByVal p_grp As Graphics, ByVal p_Point As Point, ByVal p_Diameter As Integer)

        '円のプライベート変数(色＆位置＆直径)
        Dim jiku As Integer
        Dim cursorColor As Color
        Dim bmpPos, bmpSize As Integer

        For i As Integer = 1 To 4
            Select Case i
                Case 1
                    bmpSize = p_Diameter
                    cursorColor = Color.White
                Case 2
                    bmpSize = p_Diameter * 0.96
                    cursorColor = Color.Red
                Case 3
                    ' The previous step's offset doubled (4 → 8 in the example), so the inner
                    ' white band is as thick as the outer one.
                    jiku = bmpPos * 2
                    bmpSize = p_Diameter * 0.58
                    cursorColor = Color.White
                Case 4
                    bmpSize -= jiku
                    cursorColor = Color.Black
            End Select
            If (p_Diameter - bmpSize) Mod 2 = 1 Then bmpSize -= 1
            bmpPos = (p_Diameter - bmpSize) \ 2
            p_grp.FillEllipse(New SolidBrush(cursorColor), p_Point.X + bmpPos, p_Point.Y + bmpPos, bmpSize, bmpSize)
        Next
    End Sub

    ''' <summary>
    ''' Draws two diagonal bars crossing as an X, first white at full size, then blue with the outer
    ''' tips pulled in so a white edge shows at the ends. With p_Diameter 168 the bars run from 27
    ''' pixels along each edge to 141, and the blue pass pulls the tips in by CInt(5.04) = 5.
    ''' </summary>
    Private Sub DrawBatsu(ByVal p_grp As Graphics, ByVal p_Point As Point, ByVal p_Diameter As Integer)
        Dim bmp1pos As Integer = p_Diameter * 0.16
        Dim bmp1Size As Integer
        Dim cursorColor As Color
        Dim bmp1End As Integer = p_Diameter - bmp1pos
        Dim bmp2Size As Integer

        For i As Integer = 1 To 2
            bmp1Size = (i - 1) * CInt(p_Diameter * 0.03)
            bmp2Size = p_Diameter - bmp1Size
            cursorColor = If(i = 1, Color.White, Color.Blue)
            p_grp.FillPolygon(New SolidBrush(cursorColor), New Point() _
                              {New Point(p_Point.X + bmp1Size, p_Point.Y + bmp1pos), _
                               New Point(p_Point.X + bmp1pos, p_Point.Y + bmp1Size), _
                               New Point(p_Point.X + bmp2Size, p_Point.Y + bmp1End), _
                               New Point(p_Point.X + bmp1End, p_Point.Y + bmp2Size)})
            p_grp.FillPolygon(New SolidBrush(cursorColor), New Point() _
                              {New Point(p_Point.X + bmp1Size, p_Point.Y + bmp1End), _
                               New Point(p_Point.X + bmp1End, p_Point.Y + bmp1Size), _
                               New Point(p_Point.X + bmp2Size, p_Point.Y + bmp1pos), _
                               New Point(p_Point.X + bmp1pos, p_Point.Y + bmp2Size)})
        Next
    End Sub

    ''' <summary>
    ''' Releases the GDI objects, unpins the sound buffers so they can move or be collected, and
    ''' stops and detaches every player timer.
    ''' </summary>
    Private Sub frmMain_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        pn.Dispose()
        br.Dispose()
        fnt.Dispose()
        fntN.Dispose()
        fntB.Dispose()

        g.Dispose()
        gT.Dispose()

        canvas.Dispose()
        canvasT.Dispose()
        KekkaBmp.Dispose()
        CursorBmp.Dispose()
        gNb.Dispose()
        NameBackUpBmp.Dispose()
        For Each pin As GCHandle In SoundPins
            pin.Free()
        Next

        sw.Stop()
        Dim tm As System.Windows.Forms.Timer
        For Each tm In PlayerTimer
            With tm
                .Stop()
                RemoveHandler .Tick, AddressOf Timer_Tick
                .Dispose()
            End With
        Next
        PlayerTimer = Nothing
    End Sub
    ''' <summary>
    ''' Runs once per delayed press: the sender's position in PlayerTimer is the player's index, the
    ''' row is recorded only if one is still free after the delay, and the timer is stopped either
    ''' way.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs)
        Dim wIndex As Integer = Array.IndexOf(PlayerTimer, sender)
        If Jyun < m_PlayerCount Then ButtonPut(wIndex)
        PlayerTimer(wIndex).Stop()
    End Sub


    'ボタンイベント
    Private Sub ButtonPut(ByVal pIndex As Integer)

        ' Jyun rises first, so the first press fills qo(1). The first press starts the stopwatch
        ' and keeps Sa at 0; a press 350 ms later gets Sa = 350.
        Jyun = Jyun + 1

        With qo(Jyun)
            .Name = mm(pIndex).Name
            .Belong = mm(pIndex).Belong
            ' Copies the entry's own index field, not pIndex; FormClear uses it to find whom to
            ' credit.
            .mm_index = mm(pIndex).index
        End With
        If Jyun = 1 Then
            sw.Start()
        Else
            qo(Jyun).Sa = sw.ElapsedMilliseconds
        End If
        NamePut(Jyun, False)
        TimePut()

    End Sub
    '名前表示
    Private Sub NamePut(ByVal pJyun As Integer, Optional ByVal pRePut As Boolean = False)
        ' pRePut first fills the row with the background, which also wipes any mark or cursor
        ' there; after ButtonPut the row is already blank, so it is skipped. The Belong line and
        ' name both start at the rank column's edge and the same top, and subDrawText's style flag
        ' moves them apart.
        Dim Rctngl As New Rectangle(m_NameLeft, m_JyunTop(pJyun), m_NameWidth, m_picHeight)

        If pRePut Then
            g.FillRectangle(br, Rctngl)
        End If
        If gIsBelongShow Then subDrawText(g, qo(pJyun).Belong, m_JyunWidth, m_JyunTop(pJyun), 2)
        subDrawText(g, qo(pJyun).Name, m_JyunWidth, m_JyunTop(pJyun), m_Flg)
        Me.Invalidate(Rctngl)
    End Sub
    'タイムのセット

    Private Sub TimePut()
        ' Always writes the newest row, Jyun, into canvasT and invalidates only that row of
        ' picTime.
        subDrawText(gT, Format(qo(Jyun).Sa, G_CONS_TIME_FORMAT), 0, m_JyunTop(Jyun))
        picTime.Invalidate(New Rectangle(1, m_JyunTop(Jyun), m_TimeWidth, m_picHeight))
    End Sub
    '採点(正解&不正解)
    Private Sub DrawKekka(ByVal pFlg As Boolean, Optional ByVal pSe As Integer = 0)
        ' Rows are marked in rank order, so marked rows are 1 to KekkaCnt and the next is KekkaCnt
        ' + 1: with 3 presses and 1 mark, the next key marks rank 2. Once every press is marked,
        ' further keys do nothing and play no sound.
        Dim Jy As Integer
        Dim KekkaCnt As Integer = qo.Count(Function(qc) qc.Hantei)


        If Jyun = 0 Then Exit Sub

        If jk(0) = 0 Then
            If KekkaCnt >= Jyun Then Exit Sub
            KekkaCnt = KekkaCnt + 1
            qo(KekkaCnt).Hantei = True
            Jy = KekkaCnt
        Else
            ' Re-marking drops the cursor and repaints the row with NamePut, clearing the old mark
            ' and corners before the new mark is drawn.
            Jy = jk(0)
            jk(0) = 0
            jk(1) = 0
            NamePut(Jy, True)
        End If
        qo(Jy).SeiGo = pFlg
        ' Makes the circle's black centre transparent so the name shows through it.
        KekkaBmp.MakeTransparent(Color.Black)

        ' The mark is a square one row high, centred in the name area of row Jy.
        Dim AreaRct As Rectangle = New Rectangle(m_JyunWidth + (m_NameWidth - m_picHeight) \ 2, m_JyunTop(Jy), m_picHeight, m_picHeight)

        With g
            .CompositingMode = Drawing2D.CompositingMode.SourceOver
            ' Source x 0 picks the circle half of KekkaBmp and m_picHeight the cross half; ia
            ' blends it at 0.7 alpha, which needs SourceOver, and g then goes back to SourceCopy.
            .DrawImage(KekkaBmp, AreaRct, If(pFlg = True, 0, m_picHeight), 0, m_picHeight, m_picHeight, GraphicsUnit.Pixel, ia)
            .CompositingMode = Drawing2D.CompositingMode.SourceCopy
        End With
        Me.Invalidate(AreaRct)

        ' pSe 0, the default, plays nothing.
        Select Case pSe
            Case 1
                PlayResourcesSound(SoundBuffer2)
            Case 2
                PlayResourcesSound(SoundBuffer3)
            Case 3
                PlayResourcesSound(SoundBuffer4)
        End Select

    End Sub
    'CURSOR ON/OFF
    Private Sub CreateCursor(ByVal p_grp As Graphics)
        ' Draws an L-shaped top-left bracket with arms a fifth of the side thick: with 169-pixel
        ' rows the bitmap is 33 pixels and the arms 6.
        Dim sba As Integer
        Dim Cblush As New SolidBrush(Color.Yellow)
        Dim szSize As Integer = m_picHeight \ 5
        sba = szSize \ 5
        With p_grp
            .FillRectangle(Cblush, 0, 0, szSize, sba)
            .FillRectangle(Cblush, 0, 0, sba, szSize)
        End With
    End Sub

    ''' <summary>
    ''' Moves the corner cursor among the marked rows. The first call puts it on the last marked row
    ''' whatever the direction; later calls move by pFla and stop at row 1 and the last marked row,
    ''' so with 3 marked rows PageDown on row 3 does nothing. Without presses or marks it does
    ''' nothing.
    ''' </summary>
    Private Sub DrawCursor(ByVal pFla As Integer)
        Dim tx0, tx1, ty0, ty1, J As Integer
        Dim Sz As Integer = m_picHeight \ 5
        Dim C As Integer = qo.Count(Function(qc) qc.Hantei)
        If Jyun = 0 Then Exit Sub
        If C = 0 Then Exit Sub

        If jk(0) > 0 Then
            J = jk(0) + pFla
            If J <= 0 Then Exit Sub
            If J > Jyun Then Exit Sub
            If J > C Then Exit Sub
        End If

        ' The old row is restored from NameBackUpBmp before the new row is copied into it, and
        ' that copy is taken before the corners are drawn, so the backup never holds cursor pixels
        ' and no stray corners stay behind.
        jk(1) = jk(0)
        If jk(1) = 0 Then
            jk(0) = C
        Else
            jk(0) = jk(0) + pFla
            g.DrawImage(NameBackUpBmp, New Rectangle(m_NameLeft, m_JyunTop(jk(1)), m_NameWidth, m_picHeight))
        End If
        gNb.DrawImage(canvas, New Rectangle(0, 0, m_NameWidth, m_picHeight), m_NameLeft, m_JyunTop(jk(0)), m_NameWidth, m_picHeight, GraphicsUnit.Pixel)

        ty0 = m_JyunTop(jk(0))
        ty1 = ty0 + m_picHeight - 1 - Sz
        tx0 = m_NameLeft
        tx1 = m_TimeLeft - Sz

        With g
            .CompositingMode = Drawing2D.CompositingMode.SourceOver

            ' Negative widths and heights mirror the top-left bracket from m_NameLeft and
            ' m_TimeLeft into the other three corners.
            .DrawImage(CursorBmp, m_NameLeft, ty0, Sz, Sz)
            .DrawImage(CursorBmp, m_NameLeft, ty1 + Sz, Sz, -Sz)
            .DrawImage(CursorBmp, m_TimeLeft, ty0, -Sz, Sz)
            .DrawImage(CursorBmp, m_TimeLeft, ty1 + Sz, -Sz, -Sz)
            .CompositingMode = Drawing2D.CompositingMode.SourceCopy
        End With

        Me.Invalidate(New Rectangle(tx0, ty0, Sz, Sz))
        Me.Invalidate(New Rectangle(tx0, ty1, Sz, Sz))
        Me.Invalidate(New Rectangle(tx1, ty0, Sz, Sz))
        Me.Invalidate(New Rectangle(tx1, ty1, Sz, Sz))

        ' The previous row's corners, now restored, are repainted too; on the first call there is
        ' none.
        If jk(1) = 0 Then Exit Sub
        Me.Invalidate(New Rectangle(m_NameLeft, m_JyunTop(jk(1)), Sz, Sz))
        Me.Invalidate(New Rectangle(m_NameLeft, m_JyunTop(jk(1)) + m_picHeight - 1 - Sz, Sz, Sz))
        Me.Invalidate(New Rectangle(m_TimeLeft - Sz, m_JyunTop(jk(1)), Sz, Sz))
        Me.Invalidate(New Rectangle(m_TimeLeft - Sz, m_JyunTop(jk(1)) + m_picHeight - 1 - Sz, Sz, Sz))


    End Sub
    ''' <summary>
    ''' Ends the round: credits each marked row to its entry's Score_O or Score_X, then clears rows,
    ''' count, cursor and stopwatch and blanks the name and time areas; unmarked rows add nothing.
    ''' </summary>
    Private Sub FormClear()
        Dim Rct As Rectangle = New Rectangle(m_NameLeft, m_NameAreaTop, m_NameWidth, m_NameAreaHeight)
        Dim Rct2 As Rectangle = New Rectangle(1, m_NameAreaTop, m_TimeWidth, m_NameAreaHeight)
        Dim Ir, pFl As Integer

        ' Push is reset, and a delay still running is stopped, so every player can buzz in the
        ' next round and no press of this round enters it.
        For Ir = 0 To mm.Count - 1
            mm(Ir).Push = False
            PlayerTimer(Ir).Stop()
        Next
        ' The tally has to run before the ReDim wipes qo.
        For pFl = 1 To 5
            If qo(pFl).Hantei = True Then
                If qo(pFl).SeiGo = True Then
                    mm(qo(pFl).mm_index).Score_O += 1
                Else
                    mm(qo(pFl).mm_index).Score_X += 1
                End If
            End If
        Next

        ReDim qo(5)
        Jyun = 0
        jk(0) = 0
        jk(1) = 0
        sw.Stop()
        sw.Reset()

        ' Only the area below the title is filled, so the headers stay.
        g.FillRectangle(br, Rct)
        gT.FillRectangle(br, Rct2)
        Me.Invalidate(Rct)
        picTime.Invalidate(Rct2)
    End Sub
    ''' <summary>
    ''' Draws at (pX, pY + m_picMargin) in a font chosen by pFlg: 0 large, 1 the 0.7 font moved down
    ''' by 0.3 of the font size but only with the Belong line shown, 2 the 0.3 font, 3 the 0.7 font.
    ''' The shadow goes first, offset right and down, so the text lies over it; NoPrefix keeps an
    ''' ampersand literal.
    ''' </summary>
    Private Sub subDrawText(ByVal pG As Graphics, ByVal pString As String, ByVal pX As Integer, ByVal pY As Integer, Optional ByVal pFlg As Integer = 0)
        Dim Pnt As Point
        Dim fn As Font = fnt
        Dim Y As Integer = pY + m_picMargin
        Select Case pFlg
            Case 1
                If gIsBelongShow Then
                    fn = fntN
                    Y = Y + CInt(m_picFontSize * 0.3)
                End If
            Case 2
                fn = fntB
            Case 3
                fn = fntN
        End Select
        If gIsShadow Then
            Pnt = New Point(pX + m_picShadow, Y + m_picShadow)
            TextRenderer.DrawText(pG, pString, fn, Pnt, gShadowColor, TextFormatFlags.NoPrefix)
        End If
        Pnt = New Point(pX, Y)
        TextRenderer.DrawText(pG, pString, fn, Pnt, gForeColor, TextFormatFlags.NoPrefix)
    End Sub

    ''' <summary>
    ''' Plays without waiting, so the buffer has to stay in place while it plays; SoundPins keeps
    ''' all four buffers pinned.
    ''' </summary>
    Private Shared Sub PlayResourcesSound(ByVal pBuffer As Byte())
        PlaySound(pBuffer, IntPtr.Zero, PlaySoundFlags.SND_ASYNC Or PlaySoundFlags.SND_MEMORY)
    End Sub

End Class
