Imports Button

''' <summary>
''' Runs the built program as its own process, then checks the About window and its link from the
''' settings screen.
''' </summary>
Public Class StartTests

    <Fact>
    Sub ProgramStartsOnSettingsScreenAndWritesDefaultInitXml()
        Dim initXml As String = NewFolder()
        ' The program runs under mono with the empty test folder as its working directory, so it
        ' must write init.xml there itself.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Button.exe") & """") With {
            .WorkingDirectory = Path.GetDirectoryName(initXml), .UseShellExecute = False}
        Using p As Process = Process.Start(psi)
            Dim until As Date = Now.AddSeconds(30)
            ' AndAlso binds tighter than OrElse, so the wait ends once the file exists and a
            ' titled window is up in a live process, or after 30 seconds.
            Do Until IO.File.Exists(initXml) AndAlso Not p.HasExited AndAlso p.MainWindowTitle <> "" OrElse Now > until
                Threading.Thread.Sleep(200)
            Loop
            ' The extra 500 ms checks that the program is still running after startup, not just
            ' briefly.
            Threading.Thread.Sleep(500)
            Dim running As Boolean = Not p.HasExited
            If running Then p.Kill()
            Assert.True(running)
        End Using
        Dim ds As New DataSet
        ds.ReadXml(initXml)
        ' All five colour sets are written, in this order.
        Assert.Equal({"標準", "オレンジ", "紫", "緑", "カスタム"}, ds.Tables("ColorSet").Rows.Cast(Of DataRow).Select(Function(r) r("Name").ToString))
        Dim s As DataRow = ds.Tables("Setting").Rows(0)
        ' The Setting values in column order; the font name and group heading match the defaults
        ' that ResetGlobals restores.
        Assert.Equal({"1", "ＭＳ ゴシック", "1", "H", "所属", "1", "1", "0"}, s.ItemArray.Select(Function(v) v.ToString))
    End Sub

    <Fact>
    Sub AboutWindowDrawsItsTextMovesWhenDraggedAndClosesOnEsc()
        NewFolder()
        Dim f As frmSetting = ShowSetting()
        Dim about As Form = Nothing
        Dim inked As Boolean, moved As Point, closed As Boolean
        WhileModal(Sub() f.MenuItemVersion.PerformClick(),
                   Sub(v)
                       about = v
                       Pump()
                       Dim bmp As Bitmap = CType(v.BackgroundImage, Bitmap)
                       ' Dark pixels along y = 25 show the text was drawn on the window's
                       ' background image.
                       For x As Integer = 10 To 150
                           If bmp.GetPixel(x, 25).GetBrightness() < 0.3 Then inked = True
                       Next
                       Dim start As Point = v.Location
                       ' Dragging from (40, 40) to (65, 50) must move the window by the same (25,
                       ' 10).
                       Invoke(v, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 40, 40, 0))
                       Invoke(v, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 65, 50, 0))
                       moved = New Point(v.Location.X - start.X, v.Location.Y - start.Y)
                       ' Esc on key release closes the window.
                       Invoke(v, "OnKeyUp", New KeyEventArgs(Keys.Escape))
                       closed = Not v.Visible
                   End Sub)
        Assert.IsType(Of frmVersionInfo)(about)
        Assert.True(inked)
        Assert.Equal(New Point(25, 10), moved)
        Assert.True(closed)
    End Sub

    <Fact>
    Sub AboutLinkHandsItsTextToXdgOpen()
        ' An xdg-open first on PATH that writes its argument to a file.
        Dim dir As String = Path.GetDirectoryName(NewFolder())
        Dim got As String = Path.Combine(dir, "url")
        ' The script writes its first argument to the file "url", so the test can see what the
        ' link passed on.
        IO.File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & got & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dir, "xdg-open")).WaitForExit()
        ' Putting the folder first on PATH makes this script the xdg-open that runs.
        Environment.SetEnvironmentVariable("PATH", dir & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim f As frmSetting = ShowSetting()
        Dim link As LinkLabel = Nothing
        WhileModal(Sub() f.MenuItemVersion.PerformClick(),
                   Sub(v)
                       link = v.Controls.OfType(Of LinkLabel).Single()
                       Try
                           Invoke(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
                       Catch ex As Exception
                           ' Mono's shell-execute throws; the window is still closed and the file checked below.
                       End Try
                       v.Close()
                   End Sub)
        ' The script runs in its own process, so the file can appear after the click returns; the
        ' wait gives up after 5 seconds.
        Dim until As Date = Now.AddSeconds(5)
        Do Until IO.File.Exists(got) OrElse Now > until
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(link.LinkVisited)
        ' echo adds a newline, hence the Trim before comparing with the link text.
        Assert.Equal(link.Text, IO.File.ReadAllText(got).Trim())
    End Sub

End Class
