Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starting, finding and loading the unit library, saving the settings and logging errors.</summary>
Public Class StartTests
    ''' <summary>
    ''' The stub library's built file, picked in the open-file dialog and compared with the loaded
    ''' assembly's location.
    ''' </summary>
    Private Shared ReadOnly LibraryFile As String = Path.Combine(ProgramRun.LibraryFolder, "Haestad.Support.dll")

    <Fact>
    Public Sub FirstStartAsksForTheLibraryAndTheNextGoesStraightToTheWindow()
        ' Yes answers the not-found message; the dialog timer then types this path into the
        ' open-file dialog's file-name box and presses Open.
        Dim first As New ProgramRun With {.Answer = "Yes", .FileToPick = LibraryFile}
        first.Run()
        Assert.True(first.WindowShown)
        Assert.StartsWith("File not found: 'Haestad.Support.dll' could not be located.", first.Dialogs(0))
        ' The open-file dialog has no message-box text, so its entry is just the caption, a colon
        ' and a space.
        Assert.Equal("Select 'Haestad.Support.dll': ", first.Dialogs(1))
        Assert.Contains("<DLlHaestadSupportPath>" & ProgramRun.LibraryFolder & "</DLlHaestadSupportPath>", File.ReadAllText(first.SettingsFile))

        Dim second As New ProgramRun()
        ' The second run's folder does not exist yet, as Directory.Move needs, so the second start
        ' finds the settings the first one saved.
        Directory.Move(first.SettingsFolder, second.SettingsFolder)
        second.Run()
        Assert.True(second.WindowShown)
        Assert.Empty(second.Dialogs)
    End Sub

    <Fact>
    Public Sub DecliningToLookForTheLibraryEndsTheProgram()
        Dim run As New ProgramRun With {.Answer = "No"}
        run.Run()
        Assert.False(run.WindowShown)
        Assert.Equal("Exiting the program: Without the 'Haestad.Domain.dll' this program cannot run. It will now exit.", run.Dialogs.Last())
        ' The run is a thread in this process, so the error handler's static field still holds
        ' this run's log path.
        Assert.Contains("Assemblies file path could not be located by any way", File.ReadAllText(CStr(ProgramRun.GetField(ProgramRun.ErrorHandlerType, "logFilePath"))))
    End Sub

    <Fact>
    Public Sub LibraryIsLoadedFromTheFoundFolder()
        Dim run As ProgramRun = New ProgramRun().WithLibrary(ProgramRun.LibraryFolder)
        run.Run()
        Assert.True(run.WindowShown)
        ' Single fails unless exactly one assembly of that name is loaded in this process.
        Dim library As Reflection.Assembly = AppDomain.CurrentDomain.GetAssemblies().Single(Function(a) a.GetName().Name = "Haestad.Support")
        Assert.Equal(LibraryFile, library.Location)
    End Sub

    <Fact>
    Public Sub LibraryFileMissingFromTheFolderStopsTheProgram()
        Dim emptyFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "uc-empty-" & Guid.NewGuid().ToString("N"))).FullName
        Dim run As ProgramRun = New ProgramRun().WithLibrary(emptyFolder)
        ' The missing file ends the process, so this runs in a child process and is judged by what
        ' that process printed.
        Dim output As String = run.RunInChild()
        ' Record collapses whitespace to single spaces, so the message's line break shows here as
        ' a space, while the log keeps it.
        Assert.Contains(": FYI: File not found: " & Path.Combine(emptyFolder, "Haestad.Support.dll") & " Program will now stop!", output)
        Assert.DoesNotContain("Window:", output)
        ' RunInChild points TMPDIR at the settings folder, so the run's one log file lands there.
        Assert.Contains("File not found: " & Environment.NewLine & Path.Combine(emptyFolder, "Haestad.Support.dll"), File.ReadAllText(Directory.GetFiles(run.SettingsFolder, "NUC_*.log").Single()))
    End Sub

    <Fact>
    Public Sub SatelliteResourceRequestsAreLeftToTheRuntime()
        ' Under a German desktop the runtime asks for System.Windows.Forms.resources at start.
        Dim output As String = New ProgramRun().WithLibrary(ProgramRun.LibraryFolder).RunInChild("de_DE.UTF-8")
        ' Output of just the window line means no dialog appeared while the runtime looked for
        ' satellite resources under a German locale.
        Assert.Equal("Window: Unit Converter", output.Trim())
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettingsAndTheNextStartRestoresThem()
        Dim first As ProgramRun = New ProgramRun().WithLibrary(ProgramRun.LibraryFolder)
        first.Run(Sub(form)
                      form.Size = New Size(560, 610)
                      form.Location = New Point(40, 50)
                      ProgramRun.Named(Of NumericUpDown)(form, "NumericUpDownNumberOne").Value = 2
                      ProgramRun.Named(Of NumericUpDown)(form, "NumericUpDownNumber").Value = 5
                      ' Only Value is set, with no scroll raised, and that alone is enough for 30
                      ' to be saved on close.
                      ProgramRun.Named(Of TrackBar)(form, "TrackBarOpacity").Value = 30
                      ProgramRun.Named(Of TextBox)(form, "NumericTextBoxNumber").Text = CStr(2.5)
                  End Sub)
        Assert.Contains("<FormTransparency>30</FormTransparency>", File.ReadAllText(first.SettingsFile))

        Dim second As New ProgramRun()
        Directory.Move(first.SettingsFolder, second.SettingsFolder)
        second.Run(Sub(form)
                       Assert.Equal(New Size(560, 610), form.Size)
                       Assert.Equal(New Point(40, 50), form.Location)
                       Assert.Equal(2D, ProgramRun.Named(Of NumericUpDown)(form, "NumericUpDownNumberOne").Value)
                       Assert.Equal(5D, ProgramRun.Named(Of NumericUpDown)(form, "NumericUpDownNumber").Value)
                       ' A transparency of 30 comes back as opacity 1 - 30/100 = 0.7, compared to
                       ' three places.
                       Assert.Equal(0.7, form.Opacity, 3)
                       Assert.Equal(CStr(2.5), ProgramRun.Named(Of TextBox)(form, "NumericTextBoxNumber").Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ErrorsAreShownAndLogged()
        Dim run As ProgramRun = New ProgramRun().WithLibrary(ProgramRun.LibraryFolder)
        ' Rounding to more than 15 digits fails in the table.
        run.Run(Sub(form) ProgramRun.Named(Of NumericUpDown)(form, "NumericUpDownNumberOne").Value = 16)
        ' A single dialog and no exception out of Run show that the program reported the failure
        ' itself and kept running.
        Assert.Contains(": Exception occured: ", run.Dialogs.Single())
        Dim logFile As String = CStr(ProgramRun.GetField(ProgramRun.ErrorHandlerType, "logFilePath"))
        Assert.Matches("NUC_\d{8}_\d{4}\.log$", logFile)
        Dim log As String = File.ReadAllText(logFile)
        Assert.Contains("Exception occured", log)
        ' The log also holds the line written when the settings are saved on close, so the window
        ' still closed through its normal path after the error.
        Assert.Contains("Settings file got Saved and Closed.", log)
    End Sub
End Class
