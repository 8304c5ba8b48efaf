Imports System.Reflection
Imports Button

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the forms' private members, pumps their messages and answers their modal windows.
''' </summary>
Module Helpers

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Private Declare Function dup Lib "libc" (fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (fd As Integer, fd2 As Integer) As Integer

    Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Sub Pump(Optional ms As Integer = 100)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < until
    End Sub

    ''' <summary>
    ''' A new empty working folder, where the program reads and writes init.xml, with the globals
    ''' back at their first values. Returns the path of init.xml there.
    ''' </summary>
    Function NewFolder() As String
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Environment.CurrentDirectory = dir
        ResetGlobals()
        Return Path.Combine(dir, "init.xml")
    End Function

    Sub ResetGlobals()
        gBackColor = Color.Black : gForeColor = Color.White : gShadowColor = Color.DimGray
        gIsShadow = True : gColorSample = 0 : gFontName = "ＭＳ ゴシック" : gBelong = "所属"
        gIsForcusH = True : gIsBelongShow = True : gIsToolTipShow = True : gFastBuzzNothing = False
    End Sub

    ''' <summary>Writes init.xml with the five default colour sets, the Setting row and members.</summary>
    Sub WriteInit(file As String, setting As String, Optional members As String = "")
        Dim sets As String = ""
        For Each c As String() In {({"標準", "#000000", "#FFFFFF", "#696969"}), ({"オレンジ", "#221100", "#FFBB33", "#FF6600"}),
                                   ({"紫", "#110022", "#9966FF", "#3300FF"}), ({"緑", "#000022", "#00CC00", "#004400"}), ({"カスタム", "", "", ""})}
            sets &= String.Format("<ColorSet><Name>{0}</Name><BackColor>{1}</BackColor><ForeColor>{2}</ForeColor><ShadowColor>{3}</ShadowColor></ColorSet>", c)
        Next
        IO.File.WriteAllText(file, "<root>" & sets & "<Setting>" & setting & "</Setting>" & members & "</root>")
    End Sub

    ''' <summary>The settings screen as the program makes it, shown.</summary>
    Function ShowSetting() As frmSetting
        Dim f As frmSetting = Button.My.MyProject.Forms.frmSetting
        f.Show()
        Pump()
        Return f
    End Function

    ''' <summary>Row i's combo of the array name (cboUser, cboUKey or cboHandi).</summary>
    Function Combo(f As frmSetting, name As String, i As Integer) As ComboBox
        Return CType(CType(Field(f, name), Object())(i), ComboBox)
    End Function

    Function Group(f As frmSetting, i As Integer) As FlexLabel
        Return CType(CType(Field(f, "fxlBelong"), Object())(i), FlexLabel)
    End Function

    ''' <summary>Fills the first rows with names and keys (KeyChara labels).</summary>
    Sub FillRows(f As frmSetting, names As String(), keys As String())
        f.nudNinZuu.Value = names.Length
        For i As Integer = 0 To names.Length - 1
            Combo(f, "cboUser", i).Text = names(i)
            Combo(f, "cboUKey", i).SelectedItem = keys(i)
        Next
    End Sub

    ''' <summary>
    ''' Runs action; the first new modal window that opens meanwhile is given to handle, or else
    ''' closed. Returns its caption and text ("caption|text"), or Nothing when none opened.
    ''' </summary>
    Function WhileModal(action As Action, Optional handle As Action(Of Form) = Nothing) As String
        Dim seen As String = Nothing
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible))
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    If Not before.Contains(f) AndAlso f.Modal Then
                                        tm.Stop()
                                        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", Flags)
                                        seen = f.Text & "|" & If(fi Is Nothing, "", CStr(fi.GetValue(f)))
                                        If handle Is Nothing Then f.Close() Else handle(f)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        action()
        Pump()
        tm.Stop()
        Return seen
    End Function

    ''' <summary>What native code wrote to standard error (the winmm stand-in) while action ran.</summary>
    Function Stderr(action As Action) As String
        Dim file As String = Path.GetTempFileName()
        Dim saved As Integer = dup(2)
        Using fs As New FileStream(file, FileMode.Create)
            dup2(fs.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
            Try
                action()
            Finally
                dup2(saved, 2)
            End Try
        End Using
        Return IO.File.ReadAllText(file)
    End Function

End Module
