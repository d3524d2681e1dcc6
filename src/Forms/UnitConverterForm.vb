' Runs a Windows Forms unit converter. Main first finds the folder holding the support assemblies
' by trying the saved settings, then the registry, then asking the user. It then hooks an
' AssemblyResolve handler that loads missing assemblies from that folder, and shows the form.
' Picking a dimension fills the from-unit list and auto-selects its first entry, and every
' from-unit selection, digit-count change or edited value rebuilds the to-unit table. One shared
' settings object holds window bounds, digit counts, opacity and the last value; OnLoad restores
' them and OnClosed saves them.
Imports System.IO
Imports Haestad.Support.Units
Imports Haestad.Support.User
Imports Haestad.Support.Support

Namespace Forms
Public Class UnitConverterForm
    'Here the entire program goes.
    Private selectedDimensionEnumValue As Integer
    ''' <summary>
    ''' Enum value of the highlighted from-unit, read from its ListViewItem Tag, used as the source
    ''' of every conversion row.
    ''' </summary>
    Private selectedFromUnitEnumValue As Integer
    ''' <summary>
    ''' Remembers the last highlighted from-unit row so its colour can be reset when another row is
    ''' chosen.
    ''' </summary>
    Private selectedListViewFromUnitItem As ListViewItem
    ''' <summary>
    ''' Shared cache behind the UnitConverterSettings property; filled on first access and reused
    ''' afterwards.
    ''' </summary>
    Private Shared m_unitConverterSettings As UnitConverterSettings

    ''' <summary>
    ''' Looks up a manifest resource of the running assembly by its full resource name and returns
    ''' its whole content through ToBytes.
    ''' </summary>
    Public Function GetEmbededResource(ByVal p_sResourceName As String) As Byte()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim stream As Stream = assembly.GetManifestResourceStream(p_sResourceName)
        Return ToBytes(stream)
    End Function

    ''' <summary>
    ''' Copies the entire stream from its start, whatever the current position, then puts the
    ''' position back so the caller's stream is left where it was. For a 10-byte stream at position
    ''' 4, New Byte(9) gives 10 bytes, all are read, and Position returns to 4. The stream must
    ''' support Position and Length.
    ''' </summary>
    Public Shared Function ToBytes(ByVal stream As Stream) As Byte()
        Dim position As Long = stream.Position
        stream.Position = 0
        Dim buffer As Byte() = New Byte(stream.Length - 1) {}
        stream.Read(buffer, 0, buffer.Length)
        stream.Position = position
        Return buffer
    End Function
    ''' <summary>
    ''' Folder of the support assemblies once found; stays Nothing while every search has failed.
    ''' </summary>
    Private Shared m_HaestadAssembliesPath As String


    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        ' A String compared with Nothing in VB also matches an empty string, so an empty path
        ' counts as not found.
        If GetHaestadAssembliesPath() = Nothing Then
            MessageBox.Show("Without the 'Haestad.Domain.dll' this program cannot run. It will now exit.", "Exiting the program", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The form's OnClosed never runs on this path, so the logger is closed here before
            ' leaving.
            ErrorHandler.CloseLogger()
            Exit Sub
        Else
            ' The resolver is hooked up only after a folder is known and before the form is
            ' created, so any assembly the runtime cannot find afterwards is looked up in that
            ' folder.
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
            Dim form As UnitConverterForm = New UnitConverterForm()
            Application.Run(form)
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        InitializeVisually()
    End Sub

    ''' <summary>
    ''' Called by the runtime for an assembly it cannot locate. The simple name before the first
    ''' comma plus ".dll" is looked up in the support folder: "Foo.Bar, Culture=neutral" becomes
    ''' folder\Foo.Bar.dll. A missing file stops the whole process with End. An exception is shown,
    ''' then logged, and Nothing lets the load fail.
    ''' </summary>
    Private Shared Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal e As System.ResolveEventArgs) As System.Reflection.Assembly
        Dim sPath As String
        Dim sDefaultPath As String
        Try
            ' A satellite resource assembly (such as "System.Windows.Forms.resources") or a
            ' serializer helper ("*.XmlSerializers") is optional and no library file: it is left to
            ' the runtime.
            If e.Name.Split(","c)(0).EndsWith(".resources") OrElse e.Name.Split(","c)(0).EndsWith(".XmlSerializers") Then Return Nothing
            ' Reading this property repeats the whole search, dialog included, when no folder has
            ' been cached yet.
            sDefaultPath = HaestadAssembliesPath
            sPath = Path.Combine(sDefaultPath, ((e.Name.Split(","c))(0) + ".dll"))
            If File.Exists(sPath) Then
                ErrorHandler.Log("Assembly Resolved by passing '", sPath, "'.")
                Return System.Reflection.Assembly.LoadFrom(sPath, Nothing)
            Else
                ErrorHandler.ShowWarningMessage("File not found: " & Environment.NewLine & sPath _
                  & Environment.NewLine & "Program will now stop!", True, True)
                ErrorHandler.CloseLogger()
                End
            End If
        Catch ex As Exception
            ErrorHandler.ShowExceptionMessage("", ex, True, True)
        End Try
        ErrorHandler.Log("Assembly couldn't get resolved", True)

        Return Nothing
    End Function

    ''' <summary>
    ''' Tries three sources in order and stops at the first existing folder, storing it in
    ''' m_HaestadAssembliesPath. Folders from the registry or the dialog are also written to the
    ''' settings file, so a later start succeeds at the first step. Returns Nothing when all three
    ''' fail.
    ''' </summary>
    Private Shared Function GetHaestadAssembliesPath() As String
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim processorArchitecture As String
        Dim regLocation As String
        Dim sPath As String
        Elrator.UnitConverter.UnitConverterSettings.Load()
        If Directory.Exists(UnitConverterSettings.DLlHaestadSupportPath) Then
            m_HaestadAssembliesPath = UnitConverterSettings.DLlHaestadSupportPath
            ErrorHandler.Log("Assembly path obtained from settings files. Returned path '", m_HaestadAssembliesPath, "'.")
            Return HaestadAssembliesPath
        End If
        regKey = Nothing
        Try
            processorArchitecture = Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE", EnvironmentVariableTarget.Machine)
            ' On 64-bit Windows a 32-bit program's HKLM\SOFTWARE entries live under Wow6432Node. A
            ' missing variable or key makes ToUpper or GetValue throw; the Catch logs it and the
            ' search falls through to the dialog.
            If processorArchitecture.ToUpper() = "AMD64" Then
                regLocation = "SOFTWARE\Wow6432Node\Elrator\Unit Converter"
            Else
                regLocation = "SOFTWARE\Elrator\Unit Converter"
            End If
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(regLocation)
            sPath = CStr(regKey.GetValue("HaestadDllPath"))
            If Directory.Exists(sPath) Then
                UnitConverterSettings.DLlHaestadSupportPath = sPath
                UnitConverterSettings.Save()
                m_HaestadAssembliesPath = sPath
                ErrorHandler.Log("Assembly path obtained after reading the registry '", regKey.ToString(), "'.")
                Return HaestadAssembliesPath
            End If
        Catch ex As Exception
            ErrorHandler.LogException("reading registry information", ex)
        Finally
            ' Finally closes the key on every path, including the early Return above.
            If Not regKey Is Nothing Then
                regKey.Close()
            End If
        End Try

        Dim res As DialogResult = MessageBox.Show("'Haestad.Support.dll' could not be located. Would you like to manually select this file?", "File not found", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = Windows.Forms.DialogResult.Yes Then
            Dim dlg As New OpenFileDialog
            dlg.Title = "Select 'Haestad.Support.dll'"
            dlg.FileName = "Haestad.Support.dll"
            dlg.Filter = "Haestad.Support.dll|Haestad.Support.dll"
            ' Starts browsing at the root of the system drive, such as "C:".
            dlg.InitialDirectory = Environment.GetEnvironmentVariable("HOMEDRIVE")
            dlg.CheckFileExists = True
            dlg.CheckPathExists = True
            dlg.Multiselect = False
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The resolver combines a folder with file names, so only the parent folder is
                ' kept: picking C:\Libs\Haestad.Support.dll stores C:\Libs.
                sPath = Directory.GetParent(dlg.FileName).FullName
                UnitConverterSettings.DLlHaestadSupportPath = sPath
                UnitConverterSettings.Save()
                m_HaestadAssembliesPath = sPath
                ErrorHandler.Log("Assembly path obtained after getting the file from user. Selected path '", sPath, "'.")
                Return HaestadAssembliesPath
            End If
        End If
        ErrorHandler.Log("Assemblies file path could not be located by any way", True)
        Return Nothing
    End Function

    Private Sub InitializeVisually()

        Me.Icon = My.Resources.UnitConverter
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        If Not UnitConverterSettings Is Nothing Then
            ' With a zero width or height, none of the saved values is applied, and the designer's
            ' defaults stay.
            If Not UnitConverterSettings.Size.Width = 0 And Not UnitConverterSettings.Size.Height = 0 Then
                Me.Size = UnitConverterSettings.Size
                Me.Location = UnitConverterSettings.Location
                Me.NumericUpDownNumberOne.Value = UnitConverterSettings.DecimalDigitsOfUnit
                Me.NumericUpDownNumber.Value = UnitConverterSettings.DecimalDigitsOfValue
                Me.TrackBarOpacity.Value = CInt(UnitConverterSettings.FormTransparency)
                Me.NumericTextBoxNumber.Text = CStr(UnitConverterSettings.LastValue)
                ' Same formula as the scroll handler: a track bar value of 25 gives an opacity of
                ' 0.75, since / yields a Double.
                Me.Opacity = 1 - TrackBarOpacity.Value / 100
            End If
        End If
        ' The base call raises Load, which runs UnitConverterForm_Load, so the dimension list is
        ' filled after the saved values are in place.
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' These are the same values OnLoad restores; the logger closes only after Save, so save
        ' errors can still be logged. A minimized window keeps its normal bounds in RestoreBounds.
        UnitConverterSettings.Size = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.Size, Me.Size)
        UnitConverterSettings.Location = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.Location, Me.Location)
        UnitConverterSettings.DecimalDigitsOfUnit = Me.NumericUpDownNumberOne.Value
        UnitConverterSettings.DecimalDigitsOfValue = Me.NumericUpDownNumber.Value
        UnitConverterSettings.FormTransparency = Me.TrackBarOpacity.Value
        UnitConverterSettings.LastValue = Me.NumericTextBoxNumber.DecimalValue
        UnitConverterSettings.Save()

        ErrorHandler.CloseLogger()
        MyBase.OnClosed(e)
    End Sub

#Region "Code to Load the ListBox"

    ''' <summary>
    ''' Builds sorted (enum value, label) pairs of the available dimensions, skipping labels that
    ''' contain "#". On error the message is shown and Nothing is returned.
    ''' </summary>
    Private Function DimensionsList() As ArrayList
        Try
            Dim dims As IList = UnitConversionManager.Current.AvailableDimensions()
            Dim dimensionArray As ArrayList = New ArrayList(dims.Count)

            For index As Integer = 0 To dims.Count - 1
                Dim [dim] As Dimension = DirectCast(dims(index), Dimension)

                If Not ([dim].Label.Contains("#")) Then
                    dimensionArray.Add(New KeyValuePair(Of Integer, String)([dim].EnumValue, [dim].Label))
                End If
            Next index

            dimensionArray.Sort(New ValuePairComparer())
            Return dimensionArray
        Catch ex As Exception
            ErrorHandler.ShowExceptionMessage("", ex, True, True)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the dimension list with CustomItem entries whose Tag carries the enum value read back
    ''' in ListBoxDimensions_SelectedIndexChanged.
    ''' </summary>
    Private Sub LoadDimensionsToListBox()
        Dim dims As IList = UnitConversionManager.Current.AvailableDimensions()
        Dim dimensionList As ArrayList = New ArrayList(dims.Count)

        For nIndex As Integer = 0 To dims.Count - 1
            Dim [dim] As Dimension = DirectCast(dims(nIndex), Dimension)

            If (Not [dim].Label.Contains("#")) Then
                dimensionList.Add(New CustomItem([dim].Label, [dim].EnumValue))
            End If
        Next nIndex

        dimensionList.Sort(New ValuePairComparer())
        ' Clearing first keeps a repeated call from duplicating entries.
        Me.ListBoxDimensions.Items.Clear()
        For Each item As CustomItem In dimensionList
            Me.ListBoxDimensions.Items.Add(item)
        Next
    End Sub

    Private Sub LoadUnitsToFromListView()
        Try
            Me.ListViewFromUnit.Items.Clear()
            ' keyValuePair is typed Object, so Key and Value are resolved late, at run time.
            For Each keyValuePair As Object In GetUnits(Dimension.FromEnum(selectedDimensionEnumValue))
                Dim item As ListViewItem = New ListViewItem(CStr(keyValuePair.Value))
                item.Tag = CInt(keyValuePair.Key)
                Me.ListViewFromUnit.Items.Add(item)
            Next keyValuePair
            ' Selecting the first unit raises ItemSelectionChanged, which builds the to-unit
            ' table. An empty unit list makes Items(0) throw; the Catch shows the error.
            Me.ListViewFromUnit.Items(0).Selected = True
        Catch ex As Exception
            ErrorHandler.ShowExceptionMessage("", ex, True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds one row per unit of the current dimension, the source unit included, with the
    ''' factor, the unit label and the converted input value. With 2 unit digits, a factor of 0.3048
    ''' shows as "0.3".
    ''' </summary>
    Private Sub LoadUnitsToToListView()
        Try
            Dim sourceUnit As Unit
            Dim targetUnit As Unit
            Dim conversionFactor As Double
            Dim convertedValue As Double
            Dim sourceDimension As Dimension
            sourceDimension = Dimension.FromEnum(selectedDimensionEnumValue)
            sourceUnit = Unit.FromDimensionEnum(sourceDimension, selectedFromUnitEnumValue)
            Dim unitDigits As Integer = Me.NumericUpDownNumberOne.Value
            Dim valueDigits As Integer = Me.NumericUpDownNumber.Value
            Me.ListViewToUnit.Items.Clear()
            ' Redrawing is suspended while rows are added; EndUpdate in Finally resumes it.
            Me.ListViewToUnit.BeginUpdate()
            Dim units As ArrayList = GetUnits(Dimension.FromEnum(selectedDimensionEnumValue))
            For Each keyValuePair As KeyValuePair(Of Integer, String) In units
                targetUnit = Unit.FromDimensionEnum(sourceDimension, keyValuePair.Key)
                conversionFactor = Math.Round(sourceUnit.ConversionFactor(targetUnit), unitDigits)
                ' The input's Decimal value is turned into a Double, converted from the source
                ' unit into this row's unit, then rounded to the value digits.
                convertedValue = Math.Round(targetUnit.ConvertFrom(Convert.ToDouble(Me.NumericTextBoxNumber.DecimalValue), sourceUnit), valueDigits)
                Dim item As ListViewItem = New ListViewItem(CStr(conversionFactor))
                item.SubItems.Add(keyValuePair.Value)
                item.SubItems.Add(CStr(convertedValue))
                Me.ListViewToUnit.Items.Add(item)
            Next keyValuePair
        Catch ex As Exception
            ErrorHandler.ShowExceptionMessage("", ex, True, True)
        Finally
            ' A failed row must not leave the table frozen.
            Me.ListViewToUnit.EndUpdate()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns (enum value, label) pairs in the dimension's sorted unit order; on error it shows
    ''' the message and returns Nothing.
    ''' </summary>
    Private Function GetUnits(ByVal dimension As Dimension) As ArrayList
        Try
            Dim unitList As IList
            unitList = dimension.AvailableUnitsSorted
            Dim unitArray As ArrayList = New ArrayList(unitList.Count)

            For index As Integer = 0 To unitList.Count - 1
                Dim unit As Unit = DirectCast(unitList(index), Haestad.Support.Units.Unit)
                unitArray.Add(New KeyValuePair(Of Integer, String)(unit.EnumValue, unit.Label))
            Next index
            Return unitArray

        Catch ex As Exception
            ErrorHandler.ShowExceptionMessage("", ex, True, True)
        End Try
        Return Nothing
    End Function

#Region "HotKeys"
    Private Sub ActivateHotKeys(ByVal e As System.Windows.Forms.KeyEventArgs)
        'Check if control is pressed
        If Control.ModifierKeys = Keys.Control Then
            Select Case e.KeyCode 'What technician pressed
                Case Keys.N
                    Me.NumericTextBoxNumber.Focus()
            End Select
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Loads the settings on first use and falls back to a fresh object when Load returns Nothing,
    ''' so callers get a non-null instance.
    ''' </summary>
    Private Shared ReadOnly Property UnitConverterSettings() As UnitConverterSettings
        Get
            If m_unitConverterSettings Is Nothing Then
                m_unitConverterSettings = Elrator.UnitConverter.UnitConverterSettings.Load()
            End If
            If m_unitConverterSettings Is Nothing Then
                m_unitConverterSettings = New UnitConverterSettings()
            End If
            Return m_unitConverterSettings
        End Get
    End Property

    Private Shared ReadOnly Property HaestadAssembliesPath() As String
        Get
            ' A failed search leaves the field Nothing, so the next read searches again.
            If m_HaestadAssembliesPath Is Nothing Then
                GetHaestadAssembliesPath()
            End If
            Return m_HaestadAssembliesPath
        End Get
    End Property

#Region "Control Events"

    Private Sub TrackBarOpacity_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarOpacity.Scroll
        ' A track bar value of 0 keeps the form fully opaque; 100 makes it fully transparent.
        Me.Opacity = 1 - TrackBarOpacity.Value / 100
    End Sub

    Private Sub UnitConverterForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDimensionsToListBox()
    End Sub

    Private Sub ListBoxDimensions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxDimensions.SelectedIndexChanged
        ' The selected entry is a CustomItem from LoadDimensionsToListBox; its Tag holds the
        ' dimension's enum value.
        selectedDimensionEnumValue = CInt(CType(CType(sender, ListBox).SelectedItem, CustomItem).Tag)
        LoadUnitsToFromListView()
    End Sub

    Private Sub ListViewFromUnit_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewFromUnit.ItemSelectionChanged
        Dim selectedItems As ListView.SelectedListViewItemCollection
        selectedItems = CType(sender, ListView).SelectedItems
        ' The event also fires when a row loses selection; with nothing selected, the current
        ' table and highlight stay.
        If selectedItems.Count = 0 Then
            Return
        End If
        selectedFromUnitEnumValue = CInt(selectedItems(0).Tag)
        If Not selectedListViewFromUnitItem Is Nothing Then
            ' Assigning Nothing gives Color.Empty, which returns the row to the list's default
            ' colour.
            selectedListViewFromUnitItem.BackColor = Nothing
        End If
        selectedItems(0).BackColor = SystemColors.ActiveCaption
        ' The table is rebuilt before the new row is remembered as the highlighted one.
        LoadUnitsToToListView()
        selectedListViewFromUnitItem = selectedItems(0)
    End Sub

    ''' <summary>
    ''' A new unit-digit count re-rounds every factor in the table.
    ''' </summary>
    Private Sub NumericUpDownNumberOne_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownNumberOne.ValueChanged
        LoadUnitsToToListView()
    End Sub

    ''' <summary>
    ''' A new value-digit count re-rounds every converted value.
    ''' </summary>
    Private Sub NumericUpDownNumber_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownNumber.ValueChanged
        LoadUnitsToToListView()
    End Sub
    ''' <summary>
    ''' Bound to Click as well as GotFocus, so clicking selects the whole number and typing replaces
    ''' it.
    ''' </summary>
    Private Sub NumericTextBoxNumber_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericTextBoxNumber.Click, NumericTextBoxNumber.GotFocus
        NumericTextBoxNumber.SelectAll()
    End Sub

    Private Sub NumericTextBoxNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericTextBoxNumber.TextChanged
        ' Clearing the box leaves the previous table instead of converting an empty value.
        If CType(sender, TextBox).Text = "" Then
            Exit Sub
        Else
            LoadUnitsToToListView()
        End If
    End Sub

    Private Sub ListViewToUnit_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewToUnit.MouseUp
        ' The right click that opens the menu selects the row under it, in the list's coordinates.
        Dim lvi As ListViewItem = Me.ListViewToUnit.HitTest(e.Location).Item
        ' Only a right click on an actual row changes the selection.
        If lvi IsNot Nothing AndAlso e.Button = MouseButtons.Right Then
            lvi.Selected = True
        End If
    End Sub

    Private Sub ToolStripMenuItemCopyValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopyValue.Click
        If Me.ListViewToUnit.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItem As ListViewItem = Me.ListViewToUnit.SelectedItems(0)
        ' The Value column's index is its place in the data, so reordering columns on screen does
        ' not change what is copied.
        System.Windows.Forms.Clipboard.SetDataObject(selectedItem.SubItems(ColumnHeaderValue.Index).Text)
    End Sub

    ''' <summary>
    ''' Copies the first column, which holds the rounded conversion factor.
    ''' </summary>
    Private Sub ToolStripMenuItemCopyOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopyOne.Click
        If Me.ListViewToUnit.SelectedItems.Count = 0 Then Exit Sub
        Dim selectedItem As ListViewItem = Me.ListViewToUnit.SelectedItems(0)
        System.Windows.Forms.Clipboard.SetDataObject(selectedItem.Text)
    End Sub

    ''' <summary>
    ''' Opens the program's help page in the desktop's web browser.
    ''' </summary>
    Private Sub LabelQuestionMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelQuestionMark.Click
        Dim url As String = "http://blog.example/archive/powerful-unit-converter.aspx"
        ' Mono does not hand a web address to the browser by itself, so on Unix the desktop's
        ' opener takes it.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", url)
        Else
            System.Diagnostics.Process.Start(url)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Forwards form key presses to the hot-key handler.
    ''' </summary>
    Private Sub UnitConverterForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ActivateHotKeys(e)
    End Sub
End Class
End Namespace
