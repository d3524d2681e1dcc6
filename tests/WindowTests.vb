Imports System.Globalization
Imports System.IO
Imports Xunit
Imports Elrator.UnitConverter.Forms

''' <summary>The main window's jobs, with the unit library already found.</summary>
Public Class WindowTests
    ''' <summary>
    ''' Fresh settings already name the library folder, so no start-up dialog appears; requiring no
    ''' dialogs then makes any error the program shows during the steps fail the test.
    ''' </summary>
    Private Shared Sub InWindow(ByVal steps As Action(Of UnitConverterForm))
        Dim run As ProgramRun = New ProgramRun().WithLibrary(ProgramRun.LibraryFolder)
        run.Run(steps)
        Assert.True(run.WindowShown)
        Assert.Empty(run.Dialogs)
    End Sub

    Private Shared Sub Choose(ByVal form As UnitConverterForm, ByVal dimension As String, Optional ByVal unit As String = Nothing)
        Dim dims As ListBox = ProgramRun.Named(Of ListBox)(form, "ListBoxDimensions")
        ' Setting SelectedItem runs the program's selection handling as a click would; First
        ' throws if no dimension has that label.
        dims.SelectedItem = dims.Items.Cast(Of Object).First(Function(item) item.ToString() = dimension)
        If unit IsNot Nothing Then FromUnit(form, unit).Selected = True
    End Sub

    Private Shared Function FromUnit(ByVal form As UnitConverterForm, ByVal unit As String) As ListViewItem
        Return ProgramRun.Named(Of ListView)(form, "ListViewFromUnit").Items.Cast(Of ListViewItem).First(Function(item) item.Text = unit)
    End Function

    ' The result table's rows as "factor | unit | value".
    Private Shared Function Table(ByVal form As UnitConverterForm) As String()
        ' Sub-items are joined with " | ", for example "1 | gram | 1" for factor, unit and value.
        Return ProgramRun.Named(Of ListView)(form, "ListViewToUnit").Items.Cast(Of ListViewItem).Select( _
            Function(item) String.Join(" | ", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
    End Function

    Private Shared Function TableRow(ByVal form As UnitConverterForm, ByVal unit As String) As String
        ' The spaced separators match only a whole unit cell; Single throws on no match or on
        ' several.
        Return Table(form).Single(Function(row) row.Contains(" | " & unit & " | "))
    End Function

    <Fact>
    Public Sub DimensionsAreSortedWithoutHiddenOnes()
        InWindow(Sub(form)
                     Dim labels As String() = ProgramRun.Named(Of ListBox)(form, "ListBoxDimensions").Items.Cast(Of Object).Select(Function(item) item.ToString()).ToArray()
                     ' Alphabetical rather than the stub's declaring order, and without the stub's
                     ' "Internal #Scale" dimension.
                     Assert.Equal(New String() {"Area", "Length", "Mass", "Pressure", "Volume"}, labels)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingADimensionFillsItsUnitsAndTheTable()
        InWindow(Sub(form)
                     Choose(form, "Mass")
                     Dim units As ListView = ProgramRun.Named(Of ListView)(form, "ListViewFromUnit")
                     Assert.Equal(New String() {"gram", "kilogram", "pound", "tonne"}, units.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray())
                     Assert.True(units.Items(0).Selected)
                     Assert.Equal(4, Table(form).Length)
                     ' One row per unit, the from unit included; gram to gram has factor 1 and,
                     ' with fresh settings, value 1.
                     Assert.Equal("1 | gram | 1", Table(form)(0))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingAFromUnitHighlightsItAndConvertsToEveryUnit()
        InWindow(Sub(form)
                     Choose(form, "Length", "foot")
                     ' Picking foot and then metre checks that the highlight moves instead of
                     ' piling up.
                     Choose(form, "Length", "metre")
                     Assert.Equal(SystemColors.ActiveCaption, FromUnit(form, "metre").BackColor)
                     Assert.NotEqual(SystemColors.ActiveCaption, FromUnit(form, "foot").BackColor)
                     ' The stub's foot is 0.3048 m, so a metre is 1 / 0.3048 = 3.28084 ft, shown
                     ' to 3 places as factor and to 4 as value; CStr gives the current culture's
                     ' decimal separator.
                     Assert.Equal(CStr(3.281) & " | foot | " & CStr(3.2808), TableRow(form, "foot"))
                     ProgramRun.Named(Of TextBox)(form, "NumericTextBoxNumber").Text = "2"
                     ' Only the value column scales: 2 × 3.28084 = 6.56168, shown as 6.5617.
                     Assert.Equal(CStr(3.281) & " | foot | " & CStr(6.5617), TableRow(form, "foot"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ValueBoxTakesOnlyNumberKeysAndTheTableFollowsIt()
        InWindow(Sub(form)
                     Choose(form, "Length", "metre")
                     Dim box As TextBox = ProgramRun.Named(Of TextBox)(form, "NumericTextBoxNumber")
                     Dim numbers As NumberFormatInfo = NumberFormatInfo.CurrentInfo
                     ' OnKeyPress raises KeyPress for the program's handler; digits, the culture's
                     ' decimal, group and minus signs and backspace must pass, while a letter,
                     ' plus and space must be marked handled.
                     For Each key As String In New String() {"7", numbers.NumberDecimalSeparator, numbers.NumberGroupSeparator, numbers.NegativeSign, vbBack, "a", "+", " "}
                         Dim press As New KeyPressEventArgs(key(0))
                         ProgramRun.Raise(box, "OnKeyPress", press)
                         Assert.True(press.Handled = ("a+ ".Contains(key)), "key " & key)
                     Next
                     box.Text = "-"
                     ' A lone minus sign converts as zero.
                     Assert.Equal(CStr(3.281) & " | foot | 0", TableRow(form, "foot"))
                     box.Text = "1000"
                     box.Text = ""
                     ' Empty text keeps the last value: 1000 / 0.3048 = 3280.839895 ft, shown as
                     ' 3280.8399.
                     Assert.Equal(CStr(3.281) & " | foot | " & CStr(3280.8399), TableRow(form, "foot"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangingTheDigitsRoundsTheTableAnew()
        InWindow(Sub(form)
                     Choose(form, "Length", "metre")
                     ProgramRun.Named(Of NumericUpDown)(form, "NumericUpDownNumberOne").Value = 1
                     ' The first spinner sets the factor's places, so 3.28084 to one place is 3.3,
                     ' while the value keeps four.
                     Assert.Equal(CStr(3.3) & " | foot | " & CStr(3.2808), TableRow(form, "foot"))
                     ProgramRun.Named(Of NumericUpDown)(form, "NumericUpDownNumber").Value = 2
                     Assert.Equal(CStr(3.3) & " | foot | " & CStr(3.28), TableRow(form, "foot"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub OpacitySliderFadesTheWindow()
        InWindow(Sub(form)
                     Dim slider As TrackBar = ProgramRun.Named(Of TrackBar)(form, "TrackBarOpacity")
                     slider.Value = 30
                     ' Setting Value in code does not raise Scroll, so it is raised by hand; 30
                     ' then gives opacity 1 - 0.3 = 0.7.
                     ProgramRun.Raise(slider, "OnScroll", EventArgs.Empty)
                     Assert.Equal(0.7, form.Opacity, 3)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ResultMenuCopiesValueAndFactor()
        InWindow(Sub(form)
                     Choose(form, "Length", "metre")
                     Dim list As ListView = ProgramRun.Named(Of ListView)(form, "ListViewToUnit")
                     list.Items.Cast(Of ListViewItem).First(Function(item) item.SubItems(1).Text = "foot").Selected = True
                     list.ContextMenuStrip.Items("ToolStripMenuItemCopyValue").PerformClick()
                     ' The clipboard needs an STA thread, which Run gives the program; the first
                     ' menu item copies the value column, the second the factor column.
                     Assert.Equal(CStr(3.2808), Clipboard.GetText())
                     list.ContextMenuStrip.Items("ToolStripMenuItemCopyOne").PerformClick()
                     Assert.Equal(CStr(3.281), Clipboard.GetText())
                 End Sub)
    End Sub

    <Fact>
    Public Sub ControlNSelectsTheValue()
        InWindow(Sub(form)
                     ' Activating the window lets SendKeys reach it, focusing the list shows that
                     ' Ctrl+N moves the focus, and DoEvents handles the keystroke before the
                     ' checks.
                     form.Activate()
                     ProgramRun.Named(Of ListBox)(form, "ListBoxDimensions").Focus()
                     SendKeys.SendWait("^n")
                     Application.DoEvents()
                     Dim box As TextBox = ProgramRun.Named(Of TextBox)(form, "NumericTextBoxNumber")
                     Assert.True(box.Focused)
                     Assert.Equal(box.Text.Length, box.SelectionLength)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CommentsOpensTheWebPage()
        ' A stand-in for the desktop's opener notes the address that it is handed.
        Dim bin As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "uc-opener-" & Guid.NewGuid().ToString("N"))).FullName
        ' The script writes its arguments to a file named opened beside it.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & bin & "/opened""" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, "xdg-open") & """").WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' With its folder first on PATH this script is the xdg-open that gets found; PATH is
        ' process-wide, so it is restored for the other tests.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searchPath)
        Try
            InWindow(Sub(form) ProgramRun.Raise(ProgramRun.Named(Of Label)(form, "LabelQuestionMark"), "OnClick", EventArgs.Empty))
            Dim opened As String = Path.Combine(bin, "opened")
            ' The opener runs as a separate process, possibly after the window has closed, so its
            ' file is awaited for up to 50 × 100 ms = 5 s.
            For wait As Integer = 1 To 50
                If File.Exists(opened) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("http://blog.example/archive/powerful-unit-converter.aspx", File.ReadAllText(opened).Trim())
        Finally
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
    End Sub

    <Fact>
    Public Sub EmbeddedIconIsReadBack()
        InWindow(Sub(form)
                     Dim icon As Byte() = form.GetEmbededResource("Elrator.UnitConverter.UnitConverter.ico")
                     Assert.Equal(New Byte() {0, 0, 1, 0}, icon.Take(4).ToArray())
                     Using shown As New MemoryStream()
                         form.Icon.Save(shown)
                         ' Saving the window's icon gives back the embedded bytes unchanged, so
                         ' the window uses that resource as it is.
                         Assert.Equal(icon, shown.ToArray())
                     End Using
                 End Sub)
    End Sub
End Class
