Public Class StartTests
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
End Class
