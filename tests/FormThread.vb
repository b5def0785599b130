Imports System.IO
Imports System.Threading

' Each test runs on a thread of its own, so it gets a new default MainForm (My.Forms is kept per
' thread); FenveTra's module state and the stand-in box stay, so tests must not run in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module FormThread
    Public ReadOnly IniPath As String = Path.Combine(Path.GetDirectoryName(GetType(Global.RalmeNia.MainForm).Assembly.Location), "RalmeNia.INI")

    ' Writes RalmeNia.INI from iniLines, or deletes it when there are none; then shows the default
    ' MainForm, runs body on it and closes it.
    Sub OnForm(body As Action(Of Global.RalmeNia.MainForm), ParamArray iniLines() As String)
        Dim failure As Exception = Nothing
        File.Delete(IniPath)
        If iniLines.Length > 0 Then File.WriteAllLines(IniPath, iniLines)
        Dim runner As New Thread(
            Sub()
                Dim form As Global.RalmeNia.MainForm = Nothing
                Try
                    form = Global.RalmeNia.My.MyProject.Forms.MainForm
                    form.Show()
                    Application.DoEvents()
                    body(form)
                Catch ex As Exception
                    failure = ex
                Finally
                    If form IsNot Nothing Then form.Close()
                End Try
            End Sub)
        runner.SetApartmentState(ApartmentState.STA)
        runner.Start()
        runner.Join()
        If failure IsNot Nothing Then Throw New Exception("On the form's thread", failure)
    End Sub
End Module
