Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitConverterForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ListBoxDimensions = New System.Windows.Forms.ListBox
        Me.TrackBarOpacity = New System.Windows.Forms.TrackBar
        Me.TextBoxNumberOne = New System.Windows.Forms.TextBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LabelQuestionMark = New System.Windows.Forms.Label
        Me.NumericUpDownNumberOne = New System.Windows.Forms.NumericUpDown
        Me.ListViewFromUnit = New System.Windows.Forms.ListView
        Me.ColumnHeaderFromUnit = New System.Windows.Forms.ColumnHeader
        Me.ListViewToUnit = New System.Windows.Forms.ListView
        Me.ColumnHeaderUnit = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeaderUnitName = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeaderValue = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStripRC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCopyValue = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCopyOne = New System.Windows.Forms.ToolStripMenuItem
        Me.NumericUpDownNumber = New System.Windows.Forms.NumericUpDown
        Me.SplitContainerBody = New System.Windows.Forms.SplitContainer
        Me.NumericTextBoxNumber = New Elrator.UnitConverter.Forms.NumericTextBox
        CType(Me.TrackBarOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NumericUpDownNumberOne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripRC.SuspendLayout()
        CType(Me.NumericUpDownNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerBody.Panel1.SuspendLayout()
        Me.SplitContainerBody.Panel2.SuspendLayout()
        Me.SplitContainerBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBoxDimensions
        '
        Me.ListBoxDimensions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBoxDimensions.FormattingEnabled = True
        Me.ListBoxDimensions.Location = New System.Drawing.Point(3, 31)
        Me.ListBoxDimensions.MultiColumn = True
        Me.ListBoxDimensions.Name = "ListBoxDimensions"
        Me.ListBoxDimensions.Size = New System.Drawing.Size(501, 160)
        Me.ListBoxDimensions.TabIndex = 1
        '
        'TrackBarOpacity
        '
        Me.TrackBarOpacity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarOpacity.AutoSize = False
        Me.TrackBarOpacity.Location = New System.Drawing.Point(3, 0)
        Me.TrackBarOpacity.Maximum = 80
        Me.TrackBarOpacity.Name = "TrackBarOpacity"
        Me.TrackBarOpacity.Size = New System.Drawing.Size(504, 25)
        Me.TrackBarOpacity.TabIndex = 0
        '
        'TextBoxNumberOne
        '
        Me.TextBoxNumberOne.Location = New System.Drawing.Point(1, 1)
        Me.TextBoxNumberOne.Name = "TextBoxNumberOne"
        Me.TextBoxNumberOne.ReadOnly = True
        Me.TextBoxNumberOne.Size = New System.Drawing.Size(33, 20)
        Me.TextBoxNumberOne.TabIndex = 0
        Me.TextBoxNumberOne.TabStop = False
        Me.TextBoxNumberOne.Text = "1.0"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxNumberOne)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelQuestionMark)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NumericUpDownNumberOne)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListViewFromUnit)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.NumericTextBoxNumber)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ListViewToUnit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.NumericUpDownNumber)
        Me.SplitContainer1.Size = New System.Drawing.Size(507, 385)
        Me.SplitContainer1.SplitterDistance = 170
        Me.SplitContainer1.TabIndex = 5
        Me.SplitContainer1.TabStop = False
        '
        'LabelQuestionMark
        '
        Me.LabelQuestionMark.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelQuestionMark.AutoSize = True
        Me.LabelQuestionMark.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelQuestionMark.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LabelQuestionMark.Location = New System.Drawing.Point(98, 4)
        Me.LabelQuestionMark.Name = "LabelQuestionMark"
        Me.LabelQuestionMark.Size = New System.Drawing.Size(68, 13)
        Me.LabelQuestionMark.TabIndex = 2
        Me.LabelQuestionMark.Text = "?Comments?"
        '
        'NumericUpDownNumberOne
        '
        Me.NumericUpDownNumberOne.Location = New System.Drawing.Point(39, 1)
        Me.NumericUpDownNumberOne.Name = "NumericUpDownNumberOne"
        Me.NumericUpDownNumberOne.Size = New System.Drawing.Size(42, 20)
        Me.NumericUpDownNumberOne.TabIndex = 0
        Me.NumericUpDownNumberOne.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'ListViewFromUnit
        '
        Me.ListViewFromUnit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewFromUnit.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderFromUnit})
        Me.ListViewFromUnit.FullRowSelect = True
        Me.ListViewFromUnit.GridLines = True
        Me.ListViewFromUnit.Location = New System.Drawing.Point(1, 26)
        Me.ListViewFromUnit.MultiSelect = False
        Me.ListViewFromUnit.Name = "ListViewFromUnit"
        Me.ListViewFromUnit.Size = New System.Drawing.Size(169, 358)
        Me.ListViewFromUnit.TabIndex = 1
        Me.ListViewFromUnit.UseCompatibleStateImageBehavior = False
        Me.ListViewFromUnit.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderFromUnit
        '
        Me.ColumnHeaderFromUnit.Text = "From Unit"
        Me.ColumnHeaderFromUnit.Width = 152
        '
        'ListViewToUnit
        '
        Me.ListViewToUnit.AllowColumnReorder = True
        Me.ListViewToUnit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewToUnit.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderUnit, Me.ColumnHeaderUnitName, Me.ColumnHeaderValue})
        Me.ListViewToUnit.ContextMenuStrip = Me.ContextMenuStripRC
        Me.ListViewToUnit.FullRowSelect = True
        Me.ListViewToUnit.GridLines = True
        Me.ListViewToUnit.Location = New System.Drawing.Point(0, 26)
        Me.ListViewToUnit.Name = "ListViewToUnit"
        Me.ListViewToUnit.ShowGroups = False
        Me.ListViewToUnit.Size = New System.Drawing.Size(330, 358)
        Me.ListViewToUnit.TabIndex = 2
        Me.ListViewToUnit.UseCompatibleStateImageBehavior = False
        Me.ListViewToUnit.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderUnit
        '
        Me.ColumnHeaderUnit.Text = "1 *"
        Me.ColumnHeaderUnit.Width = 66
        '
        'ColumnHeaderUnitName
        '
        Me.ColumnHeaderUnitName.Text = "Unit"
        Me.ColumnHeaderUnitName.Width = 113
        '
        'ColumnHeaderValue
        '
        Me.ColumnHeaderValue.Text = "Value"
        Me.ColumnHeaderValue.Width = 107
        '
        'ContextMenuStripRC
        '
        Me.ContextMenuStripRC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCopyValue, Me.ToolStripMenuItemCopyOne})
        Me.ContextMenuStripRC.Name = "ContextMenuStrip"
        Me.ContextMenuStripRC.Size = New System.Drawing.Size(191, 48)
        '
        'ToolStripMenuItemCopyValue
        '
        Me.ToolStripMenuItemCopyValue.Name = "ToolStripMenuItemCopyValue"
        Me.ToolStripMenuItemCopyValue.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemCopyValue.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItemCopyValue.Text = "Copy Value"
        '
        'ToolStripMenuItemCopyOne
        '
        Me.ToolStripMenuItemCopyOne.Name = "ToolStripMenuItemCopyOne"
        Me.ToolStripMenuItemCopyOne.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemCopyOne.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItemCopyOne.Text = "Copy 1*"
        '
        'NumericUpDownNumber
        '
        Me.NumericUpDownNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDownNumber.Location = New System.Drawing.Point(283, 0)
        Me.NumericUpDownNumber.Name = "NumericUpDownNumber"
        Me.NumericUpDownNumber.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownNumber.TabIndex = 1
        Me.NumericUpDownNumber.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'SplitContainerBody
        '
        Me.SplitContainerBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerBody.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerBody.Name = "SplitContainerBody"
        Me.SplitContainerBody.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerBody.Panel1
        '
        Me.SplitContainerBody.Panel1.Controls.Add(Me.ListBoxDimensions)
        Me.SplitContainerBody.Panel1.Controls.Add(Me.TrackBarOpacity)
        '
        'SplitContainerBody.Panel2
        '
        Me.SplitContainerBody.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainerBody.Size = New System.Drawing.Size(507, 576)
        Me.SplitContainerBody.SplitterDistance = 187
        Me.SplitContainerBody.TabIndex = 9
        Me.SplitContainerBody.TabStop = False
        '
        'NumericTextBoxNumber
        '
        Me.NumericTextBoxNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericTextBoxNumber.Location = New System.Drawing.Point(0, 0)
        Me.NumericTextBoxNumber.Name = "NumericTextBoxNumber"
        Me.NumericTextBoxNumber.Size = New System.Drawing.Size(277, 20)
        Me.NumericTextBoxNumber.TabIndex = 0
        Me.NumericTextBoxNumber.Text = "1"
        Me.NumericTextBoxNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UnitConverterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 576)
        Me.Controls.Add(Me.SplitContainerBody)
        Me.KeyPreview = True
        Me.Name = "UnitConverterForm"
        Me.Text = "Unit Converter"
        CType(Me.TrackBarOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NumericUpDownNumberOne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripRC.ResumeLayout(False)
        CType(Me.NumericUpDownNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerBody.Panel1.ResumeLayout(False)
        Me.SplitContainerBody.Panel2.ResumeLayout(False)
        Me.SplitContainerBody.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBoxDimensions As System.Windows.Forms.ListBox
    Friend WithEvents TrackBarOpacity As System.Windows.Forms.TrackBar
    Friend WithEvents TextBoxNumberOne As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListViewToUnit As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderUnit As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderUnitName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListViewFromUnit As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderFromUnit As System.Windows.Forms.ColumnHeader
    Friend WithEvents NumericUpDownNumberOne As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents ContextMenuStripRC As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemCopyValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCopyOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainerBody As System.Windows.Forms.SplitContainer
    Friend WithEvents NumericTextBoxNumber As NumericTextBox
    Friend WithEvents LabelQuestionMark As System.Windows.Forms.Label
End Class
End Namespace
