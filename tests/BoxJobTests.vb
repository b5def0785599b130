Imports System.IO

' Connect, Select File and Update against the BOXboot stand-in's box, on COM1 at 115200.
Public Class BoxJobTests
    Private Shared Function Lines(form As Global.RalmeNia.MainForm) As String()
        Return form.ListBox.Items.Cast(Of Object).Select(Function(item) item.ToString()).ToArray()
    End Function

    Private Shared Function RandomData(length As Integer) As Byte()
        Dim data(length - 1) As Byte
        ' Seeding with the length makes the bytes repeat on every run, so two calls with the same
        ' length, as in SelectFileChecksTheMD5, give identical data.
        Call New Random(length).NextBytes(data)
        Return data
    End Function

    ' A .buf file: the MD5 of data, its length in 3 bytes, high byte first, then data, of which
    ' the first byte is changed after the MD5 is taken when spoil is set.
    Private Shared Function MakeBuf(data() As Byte, Optional spoil As Boolean = False) As String
        Dim name = Path.GetTempFileName()
        ' The MD5 is taken from the untouched data, so with spoil the hash no longer matches the
        ' body that follows it.
        Dim body = CType(data.Clone(), Byte())
        If spoil Then body(0) = body(0) Xor CByte(1)
        Using file As New FileStream(name, FileMode.Create)
            file.Write(System.Security.Cryptography.MD5.Create().ComputeHash(data), 0, 16)
            ' Lengths must stay below 2^24, or the high byte passed to CByte overflows. For
            ' example, 264 is written as 0, 1, 8.
            file.Write({CByte(data.Length >> 16), CByte((data.Length >> 8) And 255), CByte(data.Length And 255)}, 0, 3)
            file.Write(body, 0, body.Length)
        End Using
        Return name
    End Function

    ' Presses Select File and answers Mono's OpenFileDialog with name.
    Private Shared Sub SelectFile(form As Global.RalmeNia.MainForm, name As String)
        form.CommonDialog1.FileName = name
        ' This timer ticks on this thread's message loop, and that loop keeps running while
        ' ButtLOADF's modal dialog is open. So the tick arrives during the dialog.
        Dim answer As New Timer With {.Interval = 300}
        AddHandler answer.Tick, Sub()
                                    ' The timer is stopped first so it answers only one dialog.
                                    answer.Stop()
                                    ' The open forms are copied to an array before any are
                                    ' clicked, since pressing the button can close the dialog
                                    ' while the loop is still going.
                                    For Each other In Application.OpenForms.Cast(Of Form).ToArray()
                                        If other IsNot form Then other.AcceptButton.PerformClick()
                                    Next
                                End Sub
        answer.Start()
        ' PerformClick returns only after the dialog has closed and the click handler has
        ' finished.
        form.ButtLOADF.PerformClick()
        answer.Dispose()
    End Sub

    ' Connects, selects a good .buf of data and updates the box.
    Private Shared Sub UpdateWith(form As Global.RalmeNia.MainForm, data() As Byte)
        ' Connect must come first: ButtLOADF is enabled only after a successful connect.
        form.ButtCONECT.PerformClick()
        SelectFile(form, MakeBuf(data))
        form.ButtUPDATE.PerformClick()
    End Sub

    <Fact>
    Sub ConnectFindsTheBootLoaderOnlyWhereTheBoxSits()
        OnForm(Sub(form)
                   form.ButtCONECT.PerformClick()
                   Assert.Contains("Boot - v09.7", Lines(form))
                   Assert.True(form.ButtLOADF.Enabled)
               End Sub)
        ' With COMM=COM2, nothing answers on that port, so the connect fails and the button keeps
        ' its "Connect" caption.
        OnForm(Sub(form)
                   form.ButtCONECT.PerformClick()
                   Assert.Contains("Box Communication Error", Lines(form))
                   Assert.Equal("Connect", form.ButtCONECT.Text)
               End Sub, "[Def_SET]", "COMM=COM2")
    End Sub

    <Fact>
    Sub SelectFileChecksTheMD5()
        OnForm(Sub(form)
                   Dim data = RandomData(264)
                   form.ButtCONECT.PerformClick()
                   SelectFile(form, MakeBuf(data))
                   Assert.Equal("File OK.", Lines(form).Last())
                   Assert.True(form.ButtUPDATE.Enabled)
                   SelectFile(form, MakeBuf(data, spoil:=True))
                   Assert.Equal("Wrong input file !!!", Lines(form).Last())
                   Assert.False(form.ButtUPDATE.Enabled)
               End Sub)
    End Sub

    <Fact>
    Sub UpdateWritesEachFrameAt128ByteSteps()
        Dim flash = Path.GetTempFileName()
        ' 3 * 132 is 396 bytes, which is three whole frames.
        Dim data = RandomData(3 * 132)
        Environment.SetEnvironmentVariable("BOXBOOT_FLASH", flash)
        Try
            OnForm(Sub(form)
                       Dim expected = {"Complete", "Complete ...stat:1", "OK."}
                       UpdateWith(form, data)
                       ' Intersect keeps the log's order and drops duplicates. It therefore equals
                       ' expected only if all three lines appear in this order.
                       Assert.Equal(expected, Lines(form).Intersect(expected))
                   End Sub)
        Finally
            Environment.SetEnvironmentVariable("BOXBOOT_FLASH", Nothing)
        End Try
        Dim written = File.ReadAllBytes(flash)
        For k = 0 To 2
            ' For k = 1, data bytes 132 to 259 are expected at &H880 to &H8FF, the first 128 of
            ' each 132-byte frame.
            Assert.Equal(data.Skip(132 * k).Take(128), written.Skip(&H800 + &H80 * k).Take(128))
        Next
    End Sub

    ' A last frame that is not whole, and data longer than the write's cap of &H1F3FF bytes.
    <Fact>
    Sub UpdateEndsWithTheBarFullForAnyLength()
        ' A length of 200 is one whole frame plus 68 bytes. The other length exceeds the cap by
        ' 1000.
        For Each length In {200, &H1F3FF + 1000}
            OnForm(Sub(form)
                       UpdateWith(form, RandomData(length))
                       Assert.Equal("OK.", Lines(form).Last())
                       Assert.Equal(form.ProgressBar.Maximum, form.ProgressBar.Value)
                   End Sub)
        Next
    End Sub

    ' Disconnect pressed, or the box switched off, at the first "Writing: ..." on the status bar.
    <Fact>
    Sub AnUpdateStoppedMidwayIsAWriteError()
        OnForm(Sub(form)
                   ' The caption check makes this click only while still connected, so later
                   ' status changes do nothing.
                   AddHandler form._StatusBar1_Panel2.TextChanged,
                       Sub() If form.ButtCONECT.Text = "Disconnect" Then form.ButtCONECT.PerformClick()
                   UpdateWith(form, RandomData(10 * 132))
                   Assert.Contains("Write error ...stat:-100", Lines(form))
               End Sub)
        Try
            OnForm(Sub(form)
                       AddHandler form._StatusBar1_Panel2.TextChanged,
                           Sub() Environment.SetEnvironmentVariable("BOXBOOT_OFF", "1")
                       UpdateWith(form, RandomData(10 * 132))
                       Assert.Contains("Write error ...stat:0", Lines(form))
                   End Sub)
        Finally
            Environment.SetEnvironmentVariable("BOXBOOT_OFF", Nothing)
        End Try
    End Sub

    <Fact>
    Sub Dec2HexKeepsTheLowOrderDigits()
        ' Dec2Hex keeps the low digits of &HABC, giving "BC", and pads 255 with zeros to "00FF".
        Assert.Equal("BC", Global.RalmeNia.FenveTra.Dec2Hex(&HABC, 2))
        Assert.Equal("00FF", Global.RalmeNia.FenveTra.Dec2Hex(255, 4))
    End Sub
End Class
