Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Elrator.UnitConverter.Forms

''' <summary>
''' Starts the program through its own Sub Main on a thread of its own, with its settings in a
''' folder of the test's, answers its dialogs, and runs a test's steps once its window is shown.
''' </summary>
Friend Class ProgramRun
    Public Shared ReadOnly LibraryFolder As String = Path.GetFullPath(Path.Combine( _
        AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "Haestad.Support", "bin"))
    Public ReadOnly SettingsFolder As String = Path.Combine(Path.GetTempPath(), "uc-test-" & Guid.NewGuid().ToString("N"))

    ' The caption and text of every dialog that the program showed, in order.
    Public ReadOnly Dialogs As New List(Of String)
    ' The button that answers a message box, and the file that an open-file dialog picks.
    Public Answer As String = "OK"
    Public FileToPick As String
    Public WindowShown As Boolean
    ' A process of its own prints what it saw, since the program may end it at any dialog.
    Public Echo As Boolean

    Private WithEvents m_dialogTimer As System.Windows.Forms.Timer
    Private WithEvents m_windowTimer As System.Windows.Forms.Timer
    Private m_steps As Action(Of UnitConverterForm)
    Private m_failure As Exception

    Public ReadOnly Property SettingsFile() As String
        Get
            Return Path.Combine(SettingsFolder, "Elrator", "Unit Converter", "UnitConverter.xml")
        End Get
    End Property

    ''' <summary>Writes a settings file that names the library folder, as a finished first start leaves it.</summary>
    Public Function WithLibrary(ByVal folder As String) As ProgramRun
        Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile))
        File.WriteAllText(SettingsFile, "<UnitConverterSettings><DLlHaestadSupportPath>" & folder & _
                          "</DLlHaestadSupportPath></UnitConverterSettings>")
        Return Me
    End Function

    ''' <summary>Runs Sub Main to its end; steps, if given, run in the shown window, which is closed after them.</summary>
    Public Sub Run(Optional ByVal steps As Action(Of UnitConverterForm) = Nothing)
        m_steps = steps
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", SettingsFolder)
        ' Sub Main runs once per process; these are what it leaves behind for the next start.
        SetField(GetType(UnitConverterForm), "m_unitConverterSettings", Nothing)
        SetField(GetType(UnitConverterForm), "m_HaestadAssembliesPath", Nothing)
        Dim thread As New Thread(AddressOf RunMain)
        thread.IsBackground = True
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not thread.Join(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("The program did not end.")
        If m_failure IsNot Nothing Then Throw New TargetInvocationException(m_failure)
    End Sub

    ''' <summary>
    ''' Runs the program in a process of its own (ChildProgram), for what ends the process, and
    ''' returns what it printed.
    ''' </summary>
    Public Function RunInChild(Optional ByVal language As String = Nothing) As String
        Dim start As New ProcessStartInfo("mono", """" & New Uri(GetType(ProgramRun).Assembly.CodeBase).LocalPath & """")
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        start.EnvironmentVariables("XDG_DATA_HOME") = SettingsFolder
        ' Its log, too, goes to that folder.
        start.EnvironmentVariables("TMPDIR") = SettingsFolder
        If language IsNot Nothing Then start.EnvironmentVariables("LANG") = language
        Using child As Process = Process.Start(start)
            If Not child.WaitForExit(60000) Then
                child.Kill()
                Throw New TimeoutException("The program did not end.")
            End If
            Return child.StandardOutput.ReadToEnd()
        End Using
    End Function

    Public Sub RunMain()
        m_dialogTimer = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
        m_windowTimer = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
        Try
            UnitConverterForm.Main()
        Catch ex As Exception
            m_failure = ex
        End Try
        m_dialogTimer.Dispose()
        m_windowTimer.Dispose()
    End Sub

    Private Sub m_dialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_dialogTimer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If TypeOf dialog Is UnitConverterForm OrElse Not dialog.Visible OrElse dialog.Tag IsNot Nothing Then Continue For
            dialog.Tag = "answered"
            Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Record(dialog.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(dialog))))
            Dim button As String = Answer
            Dim fileName As ComboBox = Find(Of ComboBox)(dialog, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            If fileName IsNot Nothing Then
                fileName.Text = FileToPick
                button = "Open"
            End If
            Dim pressed As Button = If(Find(Of Button)(dialog, Function(b) b.Text.Replace("&", "") = button), Find(Of Button)(dialog, Function(b) True))
            pressed.PerformClick()
        Next
    End Sub

    Private Sub m_windowTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_windowTimer.Tick
        Dim window As UnitConverterForm = Application.OpenForms.OfType(Of UnitConverterForm).FirstOrDefault()
        If window Is Nothing OrElse Not window.Visible OrElse WindowShown Then Return
        WindowShown = True
        If Echo Then Console.WriteLine("Window: " & window.Text)
        Try
            If m_steps IsNot Nothing Then m_steps(window)
        Catch ex As Exception
            m_failure = ex
        End Try
        window.Close()
    End Sub

    Private Sub Record(ByVal dialog As String)
        dialog = Text.RegularExpressions.Regex.Replace(dialog, "\s+", " ")
        Dialogs.Add(dialog)
        If Echo Then Console.WriteLine("Dialog: " & dialog)
        Console.Out.Flush()
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso match(CType(child, T)) Then Return CType(child, T)
            Dim found As T = Find(child, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Shared Function Named(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Public Shared ReadOnly ErrorHandlerType As Type = GetType(UnitConverterForm).Assembly.GetType("Elrator.UnitConverter.ErrorHandler")

    Public Shared Function GetField(ByVal type As Type, ByVal name As String) As Object
        Return type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    Private Shared Sub SetField(ByVal type As Type, ByVal name As String, ByVal value As Object)
        type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, value)
    End Sub

    ''' <summary>Calls a protected member of a control, as the control's own messages would.</summary>
    Public Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {args})
    End Sub
End Class
