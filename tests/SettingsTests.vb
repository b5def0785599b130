Imports System.IO
Imports System.Reflection

' The port and bit rate: read from RalmeNia.INI at the start, chosen from the status bar's menus,
' written back when the window closes.
Public Class SettingsTests
    <Fact>
    Sub StartReadsPortAndBitRateFromIni()
        OnForm(Sub(form)
                   Assert.Equal("COM3", form._StatusBar1_Panel3.Text)
                   Assert.Equal("38400", form._StatusBar1_Panel4.Text)
                   Assert.True(form.ButtCONECT.Enabled)
               End Sub, "[Def_SET]", "COMM=COM3", "SPEED=38400")
        ' First start, with no INI.
        OnForm(Sub(form)
                   Assert.Equal("COM1", form._StatusBar1_Panel3.Text)
                   Assert.Equal("115200", form._StatusBar1_Panel4.Text)
               End Sub)
    End Sub

    ' A right click on a status panel, as the mouse gives it.
    Private Shared Sub RightClick(panel As ToolStripItem)
        GetType(ToolStripItem).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(panel, {New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
    End Sub

    <Fact>
    Sub MenuChoicesAreSavedWhenTheWindowCloses()
        OnForm(Sub(form)
                   RightClick(form._StatusBar1_Panel3)
                   form._M_FPPort_5.PerformClick()
                   RightClick(form._StatusBar1_Panel4)
                   form._M_FPBaud_2.PerformClick()
                   Assert.Equal("COM5", form._StatusBar1_Panel3.Text)
                   Assert.Equal("38400", form._StatusBar1_Panel4.Text)
               End Sub)
        Dim ini = File.ReadAllText(IniPath)
        Assert.Contains("COMM=COM5", ini)
        Assert.Contains("SPEED=38400", ini)
    End Sub
End Class
