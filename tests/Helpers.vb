Imports System.Reflection
Imports Button

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the forms' private members, pumps their messages and answers their message boxes.
''' </summary>
Module Helpers

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    ''' <summary>
    ''' A new empty working folder, where the program reads and writes init.xml; the globals go
    ''' back to their first values.
    ''' </summary>
    Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Environment.CurrentDirectory = dir
        gBackColor = Color.Black : gForeColor = Color.White : gShadowColor = Color.DimGray
        gIsShadow = True : gColorSample = 0 : gFontName = "ＭＳ ゴシック" : gBelong = "所属"
        gIsForcusH = True : gIsBelongShow = True : gIsToolTipShow = True : gFastBuzzNothing = False
        Return dir
    End Function

    ''' <summary>
    ''' Runs action; the first modal window that opens meanwhile is closed (with result) and its
    ''' caption and text are returned, or Nothing when none opened.
    ''' </summary>
    Function Answer(action As Action, Optional result As DialogResult = DialogResult.OK) As String
        Dim seen As String = Nothing
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    If Not before.Contains(f) AndAlso f.Modal Then
                                        tm.Stop()
                                        seen = f.Text & "|" & DialogText(f)
                                        f.DialogResult = result
                                        f.Close()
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

    Private Function DialogText(f As Form) As String
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", Flags)
        Return If(fi Is Nothing, "", CStr(fi.GetValue(f)))
    End Function

End Module
