Module declaration


    Public mm() As Q_member
    Public dtEntryMember As DataTable

    'デフォルト設定値
    Public gBackColor As Color = Color.Black
    Public gForeColor As Color = Color.White
    Public gShadowColor As Color = Color.DimGray
    Public gIsShadow As Boolean = True
    Public gColorSample As Integer = 0
    Public gFontName As String = "ＭＳ ゴシック"
    Public gBelong As String = "所属"
    Public gIsForcusH As Boolean = True
    Public gIsBelongShow As Boolean = True
    Public gIsToolTipShow As Boolean = True
    Public gFastBuzzNothing As Boolean = False

    Public G_CONS_SHIFT_JIS As String = "Shift_JIS"
    ''' <summary>
    ''' Formats R, G, B as hex, e.g. 255, 0, 128 gives "#FF0080".
    ''' </summary>
    Public G_CONS_RGB_FORMAT As String = "#{0:X2}{1:X2}{2:X2}"
    Public G_CONS_TIME_FORMAT As String = "00\""000"


    ''' <summary>
    ''' バイト文字列の取得
    ''' </summary>
    ''' <returns>パラメータのバイト数を返します</returns>
    Public Function GetByteTextLength(ByVal pValue As String) As Integer
        ' Counts Shift_JIS bytes, so full-width characters count 2 and ASCII characters count 1.
        Return System.Text.Encoding.GetEncoding(G_CONS_SHIFT_JIS).GetByteCount(pValue)
    End Function

    ''' <summary>
    ''' バイト数オーバーチェック
    ''' </summary>
    ''' <param name="pIndex">カーソルの位置</param>
    ''' <param name="pValue">文字列</param>
    ''' <param name="pMaxlength">バイト数</param>
    ''' <returns>バイト数を超えていればTrueを返す（MaxLengthプロパティ）</returns>
    Public Function MaxLengthOver(ByRef pIndex As Integer, ByRef pValue As String, ByVal pMaxlength As Integer) As Boolean

        Dim byteLen As Integer
        byteLen = GetByteTextLength(pValue)

        ' When within the limit, the arguments are returned unchanged.
        If byteLen <= pMaxlength Then
            Return False
        End If

        ' Removes the character just before the cursor, one at a time, and measures again, since
        ' each may be one or two bytes. Example: "あいう" (6 bytes), limit 4, cursor 3 gives "あい"
        ' with cursor 2. With the cursor at the start, as after setting Text, the last character
        ' goes instead.
        Do While (byteLen > pMaxlength)
            If pIndex = 0 Then pIndex = pValue.Length
            pIndex = pIndex - 1
            pValue = pValue.Remove(pIndex, 1)
            byteLen = GetByteTextLength(pValue)
        Loop

        Return True
    End Function

    ''' <summary>
    ''' Tells the two Enter keys apart by a WM_KEYDOWN message: True for the main Enter, False
    ''' for the keypad Enter.
    ''' </summary>
    Public Function IsMainEnter(ByVal msg As Message) As Boolean
        ' ToInt32 throws in a 64-bit process when the value does not fit, so the 64-bit path
        ' masks the Int64 value instead. Mono's X11 driver sets bit 24 for both Enter keys and
        ' puts the X key code in bits 16 to 23, 104 for the keypad Enter.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            Return (((msg.LParam.ToInt64() >> 16) And &HFF) <> 104)
        ElseIf IntPtr.Size = 4 Then
            ' Bit 24 of a WM_KEYDOWN LParam (16777216, &H1000000) is the extended-key flag. It
            ' is set for the keypad Enter and clear for the main Enter key.
            Return ((msg.LParam.ToInt32() And 16777216) = 0)
        Else
            Return ((msg.LParam.ToInt64() And 16777216) = 0)
        End If
    End Function

    '=========================================================
    '名前　：構造体宣言
    '=========================================================
    Structure Q_member
        Dim index As Integer    'インデックス
        Dim Name As String      '名前
        Dim Belong As String    '所属
        Dim Key As Integer      '数字キー
        Dim Handicap As Integer 'ハンデ
        Dim Push As Boolean     '更新
        Dim Score_O As Integer  '○スコア
        Dim Score_X As Integer  '×スコア
        Dim Recess As Integer   '休憩
    End Structure

End Module
