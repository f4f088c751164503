Public Class Form1Tests

    ' Jobs 1 and 4: the program's own start shows Form1 as its main window, and closing it ends the run
    ' and saves My.Settings, as SaveMySettingsOnExit asks.
    <Fact>
    Public Sub ClosingTheMainWindowEndsTheRunAndSavesTheSettings()
        Dim app = DialogSizeMs.My.MyProject.Application
        ' A value other than the one saved before, so that only this run's save passes the check.
        Dim wanted As New Point(If(New DialogSizeMs.My.MySettings().TopLeft.X = 140, 150, 140), 130)
        DialogSizeMs.My.MySettings.Default.TopLeft = wanted
        Dim mainForm As Form = Nothing
        Dim closeMainForm As EventHandler = Nothing
        closeMainForm = Sub(sender, e)
                            RemoveHandler Application.Idle, closeMainForm
                            mainForm = Application.OpenForms(0)
                            mainForm.Close()
                        End Sub
        AddHandler Application.Idle, closeMainForm

        app.Run(New String() {})

        Assert.IsType(Of DialogSizeMs.Form1)(mainForm)
        Assert.Equal("DialogSize", mainForm.Text)
        Assert.Equal(wanted, New DialogSizeMs.My.MySettings().TopLeft)
    End Sub

    ' Jobs 2 to 4: "open" places the dialog where My.Settings says, logs its rectangle each tick, shows a
    ' move in the next line, and closing the dialog stores the last logged rectangle.
    <Fact>
    Public Sub OpenPlacesLogsAndRemembersTheDialog()
        DialogSizeMs.My.MySettings.Default.TopLeft = New Point(120, 80)
        DialogSizeMs.My.MySettings.Default.size = New Size(600, 450)
        Dim form = DialogSizeMs.My.MyProject.Forms.Form1
        form.Show()
        ' Closed after a few ticks at the latest, so that a broken job fails instead of hanging.
        Dim ticks = 0
        AddHandler form.Timer1.Tick, Sub(sender, e)
                                         Dim dialog = Application.OpenForms.Cast(Of Form)().First(Function(f) f.Text = "Open File")
                                         ticks += 1
                                         If form.lst_log.Items.Count = 1 Then dialog.Location = New Point(200, 150)
                                         If form.lst_log.Items.Count >= 2 OrElse ticks > 5 Then dialog.Close()
                                     End Sub

        form.btn_open.PerformClick()

        Dim lines = form.lst_log.Items.Cast(Of String)().ToList()
        form.Close()
        Assert.Equal(2, lines.Count)
        Assert.Matches("Handle: [1-9]\d*" & vbTab & "TopLeft: 80/120" & vbTab & "BottomRight: 530/720$", lines(0))
        Assert.Matches("Handle: [1-9]\d*" & vbTab & "TopLeft: 150/200" & vbTab & "BottomRight: 600/800$", lines(1))
        Assert.Equal(New Point(200, 150), DialogSizeMs.My.MySettings.Default.TopLeft)
        Assert.Equal(New Size(600, 450), DialogSizeMs.My.MySettings.Default.size)
    End Sub

    ' Job 4: a dialog closed on the first tick, before any rectangle was logged, leaves the saved place as it was.
    <Fact>
    Public Sub ClosingTheDialogBeforeAnyLogKeepsTheSavedPlace()
        DialogSizeMs.My.MySettings.Default.TopLeft = New Point(120, 80)
        DialogSizeMs.My.MySettings.Default.size = New Size(600, 450)
        Dim form = DialogSizeMs.My.MyProject.Forms.Form1
        form.Show()
        AddHandler form.Timer1.Tick, Sub(sender, e) Application.OpenForms.Cast(Of Form)().First(Function(f) f.Text = "Open File").Close()

        form.btn_open.PerformClick()

        Dim lineCount = form.lst_log.Items.Count
        form.Close()
        Assert.Equal(0, lineCount)
        Assert.Equal(New Point(120, 80), DialogSizeMs.My.MySettings.Default.TopLeft)
        Assert.Equal(New Size(600, 450), DialogSizeMs.My.MySettings.Default.size)
    End Sub
End Class
