Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Captionless About window that paints its logo and credits onto a bitmap used as the background
''' image.
''' </summary>
Public Class frmVersionInfo

#Region "定数&変数定義"
#End Region

    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf frmVersionInfo_MouseDown
    End Sub

    '+********************************************************************************************
    '* Begin: KeyUpイベントハンドラ
    '*(処理説明)
    '*  Escapeボタンが押されたらフォームを閉じる。
    '*
    '* <<引数>>
    '*  sender:  ハンドラを呼んだオブジェクト
    '*  e:       KeyEventArgs ( .KeyCode, .KeyValue, .KeyData などから情報を得る)
    '*
    '* <<戻り値>>
    '*  終了状態:                       実行時間
    '*  0:                              約x00ms
    '-
    
    Private Sub frmVersionInfo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        'キーコードで分岐
        Select Case e.KeyCode
            '[Esc]キー
            Case Keys.Escape
                '終了
                Me.Close()
        End Select
    End Sub     ' frmVersionInfo_KeyUp
    '-
    '* End: KeyUpイベントハンドラ
    '********************************************************************************************** 

    '+********************************************************************************************
    '* Begin: Loadイベントハンドラ
    '*(処理説明)
    '* スプラッシュ画面を設定
    '*
    '* <<引数>>
    '*  sender:  ハンドラを呼んだオブジェクト
    '*  e:       メソッドで使用されているイベント データを含みます。

    '* <<戻り値>>
    '*  終了状態:                       実行時間
    '*  0:                              約x00ms
    '-
    Private meW As Integer
    Private meH As Integer
    ''' <summary>
    ''' The bitmap and its Graphics stay open for the form's lifetime, because Shown draws on them
    ''' after Load.
    ''' </summary>
    Private canvas As Bitmap
    Private g As Graphics
    Private Sub frmVersionInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '各種フォームの設定
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.ControlBox = False
        ' An empty caption together with ControlBox False leaves the FixedDialog with no title
        ' bar, so dragging relies on MouseMove.
        Me.Text = String.Empty
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.DoubleBuffered = True

        '裏キャンバスのサイズ
        Me.Width = 300
        Me.Height = 180
        ' The bitmap takes the outer size of 300 by 180, which is larger than the client area, so
        ' its right and bottom edges are never seen.
        meW = Me.Size.Width
        meH = Me.Size.Height
        'イメージキャンバスを用意する
        ' ShowDialog hides the form without disposing it, so an earlier showing's canvas goes first.
        If g IsNot Nothing Then g.Dispose()
        If canvas IsNot Nothing Then canvas.Dispose()
        canvas = New Bitmap(meW, meH)
        ' This must run in Load, because Shown uses g and Load always fires first.
        g = Graphics.FromImage(canvas)
        '背景にイメージキャンバスを置く
        Me.BackgroundImage = canvas

        'マウスの操作で移動するサイズをフォーム内にする
        Me.Capture = True

        'レンダリングを高品質にする
        With g
            ' Shown replaces this hint with AntiAlias before any text is drawn.
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            .PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
            ' A new bitmap starts transparent, so it is filled with the control colour before text
            ' goes on it.
            .Clear(SystemColors.Control)
        End With
    End Sub     ' frmVersionInfo_Load
    '-
    '* End: Loadイベントハンドラ
    '********************************************************************************************** 
    Private mousePoint As Point

    '+********************************************************************************************
    '* Begin: MouseDownイベントハンドラ
    '* Begin: MouseMoveイベントハンドラ
    '*(処理説明)
    '*
    '* <<引数>>
    '*  sender:  ハンドラを呼んだオブジェクト
    '*  e:       メソッドで使用されているイベント データを含みます。
    '*
    '* <<戻り値>>
    '*  終了状態:                       実行時間
    '*  0:                              約x00ms
    '-
    Private Sub frmVersionInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        '左ボタンが押されている場合
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            'マウスが押された位置を記憶する
            mousePoint = New Point(e.X, e.Y)
        End If

    End Sub     ' frmVersionInfo_MouseDown

    Private Sub frmVersionInfo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        '左ボタンが押されている場合
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            'ウィンドウの座標を移動する
            Me.Location = New Point(Me.Location.X + e.X - mousePoint.X, Me.Location.Y + e.Y - mousePoint.Y)
        End If

        'マウスがリンクラベルの上に乗っているとき
        If (e.X >= llbURL.Left AndAlso llbURL.Left + llbURL.Width >= e.X) AndAlso _
            (e.Y >= llbURL.Top AndAlso llbURL.Top + llbURL.Height >= e.Y) Then
            ' Capture is released while the cursor is over the link, so the LinkLabel gets the
            ' click; both edges count as inside.
            Me.Capture = False
            Exit Sub
        End If

        ' Capture is taken back elsewhere, so the drag keeps working when the cursor leaves the
        ' form.
        Me.Capture = True

    End Sub     ' frmVersionInfo_MouseMove
    '-
    '* End: MouseDownイベントハンドラ
    '********************************************************************************************** 

    '+********************************************************************************************
    '* Begin: LinkLabelLinkClickedイベントハンドラ
    '*(処理説明)
    '* ウェブサイトを開く
    '*
    '* <<引数>>
    '*  sender:  ハンドラを呼んだオブジェクト
    '*  e:       メソッドで使用されているイベント データを含みます。
    '*
    '* <<戻り値>>
    '*  終了状態:                       実行時間
    '*  0:                              約x00ms
    '-
    Private Sub llbURL_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbURL.LinkClicked


        'アプリケーションを関連付けられたウェブブラウザで開く
        'ウェブブラウザなどをユーザーが使うように設定している場合は、その設定したアプリケーションが起動する
        llbURL.LinkVisited = True
        ' The label text itself is the target, so it must stay a full URL. Mono's shell-execute
        ' cannot open it, so under Mono xdg-open is handed the URL instead.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            System.Diagnostics.Process.Start("xdg-open", llbURL.Text)
        Else
            System.Diagnostics.Process.Start(llbURL.Text)
        End If

    End Sub        ' llbURL_LinkClicked
    '-
    '* End: LinkLabelLinkClickedイベントハンドラ
    '********************************************************************************************** 

    '+********************************************************************************************
    '* Begin: Shownイベントハンドラ
    '*(処理説明)
    '*  フォームが表示されたので描画する
    '*
    '* <<引数>>
    '*  sender:  ハンドラを呼んだオブジェクト
    '*  e:       メソッドで使用されているイベント データを含みます。
    '*
    '* <<戻り値>>
    '*  終了状態:                       実行時間
    '*  0:                              約x00ms
    '-
    Private Sub frmVersionInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'イメージキャンバスをグラフィックキャンバスに設定する
        With g

            'レンダリングを高品質にする
            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

            '描画に使用するフォントを選択する
            Dim FontNmHead As String = FontInstallCheck({"ParkAvenue BT", "Bernard MT Condensed", "Baskerville Old Face", "Georgia", "Times New Roman", "Times"})
            ' If neither font is installed, FontInstallCheck still returns ＭＳ ゴシック.
            Dim FontNmJp As String = FontInstallCheck({"ＭＳ ゴシック", "Osaka"})
            Dim FontNmEUS As String = FontInstallCheck({"Times New Roman", "Times"})

            'ロゴを描く
            .DrawString("Fast Buzz", New Font(FontNmHead, 24), Brushes.Black, 10, 10)

            .DrawString("Version β1.3", New Font(FontNmEUS, 16), Brushes.Black, 160, 20)

            ControlPaint.DrawBorder3D(g, 10, 50, 260, 2, Border3DStyle.RaisedInner, Border3DSide.All)

            'フォーム下部の説明を描く
            .DrawString("Programming by", New Font(FontNmEUS, 12), Brushes.Black, 10, 60)

            .DrawString("やまだ", New Font(FontNmJp, 12), Brushes.Black, 120, 62)

        End With
    End Sub     ' frmVersionInfo_Shown
    '-
    '* End: Shownイベントハンドラ
    '********************************************************************************************** 

    '+********************************************************************************************
    '* Begin: FontInstallChecker
    '*(処理説明)
    '* 指定されたフォントファミリが存在しなければほかのフォントファミリ名を返す
    '*
    '* <<引数>>
    '*  pFontName   指定するフォントファミリ名
    '*
    '* <<戻り値>>
    '*  終了状態:   見つかったフォントファミリ名
    '-
    Private Function FontInstallCheck(ByVal pFontName As String()) As String
        Dim ifc As New System.Drawing.Text.InstalledFontCollection()
        Dim ff() As FontFamily

        ff = ifc.Families
        ifc.Dispose()

        ' The outer loop runs over the requested names, so the caller's order decides the
        ' preference, not the order of the installed collection.
        For i As Integer = 0 To pFontName.Length - 1
            For Each f As FontFamily In ff
                If f.Name = pFontName(i) Then
                    Return pFontName(i)
                End If
            Next
        Next

        ' Reached when no name matches, including an empty array.
        Return "ＭＳ ゴシック"
    End Function
    '-
    '* End: FontInstallChecker
    '********************************************************************************************** 
End Class
