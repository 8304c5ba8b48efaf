Imports Button

Public Class SettingTests

    <Fact>
    Sub Probe()
        NewFolder()
        Dim f As frmSetting = Button.My.MyProject.Forms.frmSetting
        f.Show()
        Pump()
        Dim nud = f.nudNinZuu
        Console.WriteLine("nud value=" & nud.Value & " text=[" & nud.Text & "]")
        f.Close()
    End Sub

End Class
