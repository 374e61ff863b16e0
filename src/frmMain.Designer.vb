<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'WICHTIG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Kann mit dem Windows Form-Designer modifiziert werden.
    'Der Code kann nicht mit dem Code-Editor modifiziert werden.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.spcHorizontal = New System.Windows.Forms.SplitContainer
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tslblAPI = New System.Windows.Forms.ToolStripLabel
        Me.tsCmbAPI = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tslblSyntax = New System.Windows.Forms.ToolStripLabel
        Me.tsCmbSyntax = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tslblResolve = New System.Windows.Forms.ToolStripLabel
        Me.tsCmbResolve = New System.Windows.Forms.ToolStripComboBox
        Me.spcVertical = New System.Windows.Forms.SplitContainer
        Me.dgAll = New System.Windows.Forms.DataGridView
        Me.prgbExport = New System.Windows.Forms.ProgressBar
        Me.txtFilter = New System.Windows.Forms.TextBox
        Me.cmbSelection = New System.Windows.Forms.ComboBox
        Me.dgSelected = New System.Windows.Forms.DataGridView
        Me.cntMenuSelected = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuSelectedCut = New System.Windows.Forms.ToolStripMenuItem
        Me.cntMenuSelectedCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.cntMenuSelectedSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.cntMenuSelectedDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlSort = New System.Windows.Forms.Panel
        Me.cmbSort = New System.Windows.Forms.ComboBox
        Me.lblSort = New System.Windows.Forms.Label
        Me.pnlSelect = New System.Windows.Forms.Panel
        Me.cmdSelSelectAll = New System.Windows.Forms.Button
        Me.cmdSelCut = New System.Windows.Forms.Button
        Me.cmdSelDelete = New System.Windows.Forms.Button
        Me.cmdSelCopy = New System.Windows.Forms.Button
        Me.rbInternal = New System.Windows.Forms.RadioButton
        Me.rbPrivate = New System.Windows.Forms.RadioButton
        Me.rbPublic = New System.Windows.Forms.RadioButton
        Me.webDetail = New System.Windows.Forms.WebBrowser
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnsMain = New System.Windows.Forms.MenuStrip
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BgwEnterDataIntoDataTable = New System.ComponentModel.BackgroundWorker
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.spcHorizontal.Panel1.SuspendLayout()
        Me.spcHorizontal.Panel2.SuspendLayout()
        Me.spcHorizontal.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.spcVertical.Panel1.SuspendLayout()
        Me.spcVertical.Panel2.SuspendLayout()
        Me.spcVertical.SuspendLayout()
        CType(Me.dgAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSelected, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuSelected.SuspendLayout()
        Me.pnlSort.SuspendLayout()
        Me.pnlSelect.SuspendLayout()
        Me.mnsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'spcHorizontal
        '
        Me.spcHorizontal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcHorizontal.Location = New System.Drawing.Point(0, 24)
        Me.spcHorizontal.Name = "spcHorizontal"
        Me.spcHorizontal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcHorizontal.Panel1
        '
        Me.spcHorizontal.Panel1.Controls.Add(Me.tsMain)
        Me.spcHorizontal.Panel1.Controls.Add(Me.spcVertical)
        '
        'spcHorizontal.Panel2
        '
        Me.spcHorizontal.Panel2.Controls.Add(Me.webDetail)
        Me.spcHorizontal.Size = New System.Drawing.Size(737, 521)
        Me.spcHorizontal.SplitterDistance = 331
        Me.spcHorizontal.TabIndex = 1
        '
        'tsMain
        '
        Me.tsMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsMain.AutoSize = False
        Me.tsMain.BackColor = System.Drawing.Color.Transparent
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblAPI, Me.tsCmbAPI, Me.ToolStripSeparator1, Me.tslblSyntax, Me.tsCmbSyntax, Me.ToolStripSeparator2, Me.tslblResolve, Me.tsCmbResolve})
        Me.tsMain.Location = New System.Drawing.Point(5, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(741, 25)
        Me.tsMain.TabIndex = 0
        '
        'tslblAPI
        '
        Me.tslblAPI.Name = "tslblAPI"
        Me.tslblAPI.Size = New System.Drawing.Size(28, 22)
        Me.tslblAPI.Text = "API:"
        '
        'tsCmbAPI
        '
        Me.tsCmbAPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCmbAPI.Name = "tsCmbAPI"
        Me.tsCmbAPI.Size = New System.Drawing.Size(121, 25)
        Me.tsCmbAPI.ToolTipText = "Opens the selected API database"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tslblSyntax
        '
        Me.tslblSyntax.Name = "tslblSyntax"
        Me.tslblSyntax.Size = New System.Drawing.Size(45, 22)
        Me.tslblSyntax.Text = "Syntax:"
        '
        'tsCmbSyntax
        '
        Me.tsCmbSyntax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCmbSyntax.Name = "tsCmbSyntax"
        Me.tsCmbSyntax.Size = New System.Drawing.Size(121, 25)
        Me.tsCmbSyntax.ToolTipText = "Shows the API in the selected syntax"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tslblResolve
        '
        Me.tslblResolve.Name = "tslblResolve"
        Me.tslblResolve.Size = New System.Drawing.Size(119, 22)
        Me.tslblResolve.Text = "Resolve Dependencies:"
        '
        'tsCmbResolve
        '
        Me.tsCmbResolve.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCmbResolve.DropDownWidth = 50
        Me.tsCmbResolve.Name = "tsCmbResolve"
        Me.tsCmbResolve.Size = New System.Drawing.Size(121, 25)
        '
        'spcVertical
        '
        Me.spcVertical.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcVertical.Location = New System.Drawing.Point(5, 25)
        Me.spcVertical.Name = "spcVertical"
        '
        'spcVertical.Panel1
        '
        Me.spcVertical.Panel1.Controls.Add(Me.dgAll)
        Me.spcVertical.Panel1.Controls.Add(Me.prgbExport)
        Me.spcVertical.Panel1.Controls.Add(Me.txtFilter)
        Me.spcVertical.Panel1.Controls.Add(Me.cmbSelection)
        '
        'spcVertical.Panel2
        '
        Me.spcVertical.Panel2.Controls.Add(Me.dgSelected)
        Me.spcVertical.Panel2.Controls.Add(Me.pnlSort)
        Me.spcVertical.Panel2.Controls.Add(Me.pnlSelect)
        Me.spcVertical.Panel2.Controls.Add(Me.rbInternal)
        Me.spcVertical.Panel2.Controls.Add(Me.rbPrivate)
        Me.spcVertical.Panel2.Controls.Add(Me.rbPublic)
        Me.spcVertical.Size = New System.Drawing.Size(727, 305)
        Me.spcVertical.SplitterDistance = 361
        Me.spcVertical.TabIndex = 0
        '
        'dgAll
        '
        Me.dgAll.AllowUserToAddRows = False
        Me.dgAll.AllowUserToDeleteRows = False
        Me.dgAll.AllowUserToResizeColumns = False
        Me.dgAll.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAll.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgAll.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAll.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.dgAll.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgAll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgAll.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgAll.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgAll.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAll.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgAll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgAll.ColumnHeadersVisible = False
        Me.dgAll.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgAll.GridColor = System.Drawing.SystemColors.Window
        Me.dgAll.Location = New System.Drawing.Point(0, 27)
        Me.dgAll.Name = "dgAll"
        Me.dgAll.ReadOnly = True
        Me.dgAll.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAll.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgAll.RowHeadersVisible = False
        Me.dgAll.RowHeadersWidth = 4
        Me.dgAll.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAll.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgAll.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgAll.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAll.Size = New System.Drawing.Size(361, 251)
        Me.dgAll.StandardTab = True
        Me.dgAll.TabIndex = 1
        '
        'prgbExport
        '
        Me.prgbExport.Location = New System.Drawing.Point(0, 284)
        Me.prgbExport.Name = "prgbExport"
        Me.prgbExport.Size = New System.Drawing.Size(361, 20)
        Me.prgbExport.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.prgbExport.TabIndex = 3
        Me.prgbExport.Visible = False
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtFilter.Location = New System.Drawing.Point(0, 285)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(361, 20)
        Me.txtFilter.TabIndex = 2
        '
        'cmbSelection
        '
        Me.cmbSelection.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmbSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelection.FormattingEnabled = True
        Me.cmbSelection.Location = New System.Drawing.Point(0, 0)
        Me.cmbSelection.Name = "cmbSelection"
        Me.cmbSelection.Size = New System.Drawing.Size(361, 21)
        Me.cmbSelection.TabIndex = 0
        '
        'dgSelected
        '
        Me.dgSelected.AllowUserToAddRows = False
        Me.dgSelected.AllowUserToResizeColumns = False
        Me.dgSelected.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSelected.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgSelected.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSelected.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.dgSelected.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgSelected.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgSelected.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgSelected.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgSelected.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSelected.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgSelected.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgSelected.ColumnHeadersVisible = False
        Me.dgSelected.ContextMenuStrip = Me.cntMenuSelected
        Me.dgSelected.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSelected.GridColor = System.Drawing.SystemColors.Window
        Me.dgSelected.Location = New System.Drawing.Point(1, 27)
        Me.dgSelected.Name = "dgSelected"
        Me.dgSelected.ReadOnly = True
        Me.dgSelected.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSelected.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgSelected.RowHeadersVisible = False
        Me.dgSelected.RowHeadersWidth = 4
        Me.dgSelected.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSelected.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgSelected.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgSelected.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSelected.Size = New System.Drawing.Size(361, 251)
        Me.dgSelected.StandardTab = True
        Me.dgSelected.TabIndex = 3
        '
        'cntMenuSelected
        '
        Me.cntMenuSelected.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuSelectedCut, Me.cntMenuSelectedCopy, Me.cntMenuSelectedSeparator, Me.cntMenuSelectedDelete})
        Me.cntMenuSelected.Name = "cntMenuSelected"
        Me.cntMenuSelected.Size = New System.Drawing.Size(106, 76)
        '
        'cntMenuSelectedCut
        '
        Me.cntMenuSelectedCut.Name = "cntMenuSelectedCut"
        Me.cntMenuSelectedCut.Size = New System.Drawing.Size(105, 22)
        Me.cntMenuSelectedCut.Text = "Cut"
        '
        'cntMenuSelectedCopy
        '
        Me.cntMenuSelectedCopy.Name = "cntMenuSelectedCopy"
        Me.cntMenuSelectedCopy.Size = New System.Drawing.Size(105, 22)
        Me.cntMenuSelectedCopy.Text = "Copy"
        '
        'cntMenuSelectedSeparator
        '
        Me.cntMenuSelectedSeparator.Name = "cntMenuSelectedSeparator"
        Me.cntMenuSelectedSeparator.Size = New System.Drawing.Size(102, 6)
        '
        'cntMenuSelectedDelete
        '
        Me.cntMenuSelectedDelete.Name = "cntMenuSelectedDelete"
        Me.cntMenuSelectedDelete.Size = New System.Drawing.Size(105, 22)
        Me.cntMenuSelectedDelete.Text = "Delete"
        '
        'pnlSort
        '
        Me.pnlSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSort.Controls.Add(Me.cmbSort)
        Me.pnlSort.Controls.Add(Me.lblSort)
        Me.pnlSort.Location = New System.Drawing.Point(115, 284)
        Me.pnlSort.Name = "pnlSort"
        Me.pnlSort.Size = New System.Drawing.Size(247, 23)
        Me.pnlSort.TabIndex = 5
        '
        'cmbSort
        '
        Me.cmbSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbSort.FormattingEnabled = True
        Me.cmbSort.Location = New System.Drawing.Point(37, 0)
        Me.cmbSort.Name = "cmbSort"
        Me.cmbSort.Size = New System.Drawing.Size(207, 21)
        Me.cmbSort.TabIndex = 1
        '
        'lblSort
        '
        Me.lblSort.AutoSize = True
        Me.lblSort.Location = New System.Drawing.Point(2, 3)
        Me.lblSort.Name = "lblSort"
        Me.lblSort.Size = New System.Drawing.Size(29, 13)
        Me.lblSort.TabIndex = 0
        Me.lblSort.Text = "Sort:"
        '
        'pnlSelect
        '
        Me.pnlSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSelect.Controls.Add(Me.cmdSelSelectAll)
        Me.pnlSelect.Controls.Add(Me.cmdSelCut)
        Me.pnlSelect.Controls.Add(Me.cmdSelDelete)
        Me.pnlSelect.Controls.Add(Me.cmdSelCopy)
        Me.pnlSelect.Location = New System.Drawing.Point(3, 284)
        Me.pnlSelect.Name = "pnlSelect"
        Me.pnlSelect.Size = New System.Drawing.Size(112, 21)
        Me.pnlSelect.TabIndex = 4
        '
        'cmdSelSelectAll
        '
        Me.cmdSelSelectAll.FlatAppearance.BorderColor = System.Drawing.SystemColors.Highlight
        Me.cmdSelSelectAll.FlatAppearance.BorderSize = 0
        Me.cmdSelSelectAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSelSelectAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSelSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelSelectAll.Image = CType(resources.GetObject("cmdSelSelectAll.Image"), System.Drawing.Image)
        Me.cmdSelSelectAll.Location = New System.Drawing.Point(87, 0)
        Me.cmdSelSelectAll.Name = "cmdSelSelectAll"
        Me.cmdSelSelectAll.Size = New System.Drawing.Size(23, 21)
        Me.cmdSelSelectAll.TabIndex = 3
        Me.cmdSelSelectAll.UseVisualStyleBackColor = True
        '
        'cmdSelCut
        '
        Me.cmdSelCut.FlatAppearance.BorderColor = System.Drawing.SystemColors.Highlight
        Me.cmdSelCut.FlatAppearance.BorderSize = 0
        Me.cmdSelCut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSelCut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSelCut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelCut.Location = New System.Drawing.Point(0, 0)
        Me.cmdSelCut.Name = "cmdSelCut"
        Me.cmdSelCut.Size = New System.Drawing.Size(23, 21)
        Me.cmdSelCut.TabIndex = 0
        Me.cmdSelCut.UseVisualStyleBackColor = True
        '
        'cmdSelDelete
        '
        Me.cmdSelDelete.FlatAppearance.BorderColor = System.Drawing.SystemColors.Highlight
        Me.cmdSelDelete.FlatAppearance.BorderSize = 0
        Me.cmdSelDelete.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSelDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSelDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelDelete.Location = New System.Drawing.Point(58, 0)
        Me.cmdSelDelete.Name = "cmdSelDelete"
        Me.cmdSelDelete.Size = New System.Drawing.Size(23, 21)
        Me.cmdSelDelete.TabIndex = 2
        Me.cmdSelDelete.UseVisualStyleBackColor = True
        '
        'cmdSelCopy
        '
        Me.cmdSelCopy.FlatAppearance.BorderColor = System.Drawing.SystemColors.Highlight
        Me.cmdSelCopy.FlatAppearance.BorderSize = 0
        Me.cmdSelCopy.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdSelCopy.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSelCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelCopy.Location = New System.Drawing.Point(29, 0)
        Me.cmdSelCopy.Name = "cmdSelCopy"
        Me.cmdSelCopy.Size = New System.Drawing.Size(23, 21)
        Me.cmdSelCopy.TabIndex = 1
        Me.cmdSelCopy.UseVisualStyleBackColor = True
        '
        'rbInternal
        '
        Me.rbInternal.Location = New System.Drawing.Point(249, 3)
        Me.rbInternal.Name = "rbInternal"
        Me.rbInternal.Size = New System.Drawing.Size(88, 18)
        Me.rbInternal.TabIndex = 2
        Me.rbInternal.Text = "Internal"
        Me.rbInternal.UseVisualStyleBackColor = True
        '
        'rbPrivate
        '
        Me.rbPrivate.Location = New System.Drawing.Point(126, 3)
        Me.rbPrivate.Name = "rbPrivate"
        Me.rbPrivate.Size = New System.Drawing.Size(65, 18)
        Me.rbPrivate.TabIndex = 1
        Me.rbPrivate.Text = "Private"
        Me.rbPrivate.UseVisualStyleBackColor = True
        '
        'rbPublic
        '
        Me.rbPublic.Checked = True
        Me.rbPublic.Location = New System.Drawing.Point(3, 3)
        Me.rbPublic.Name = "rbPublic"
        Me.rbPublic.Size = New System.Drawing.Size(88, 18)
        Me.rbPublic.TabIndex = 0
        Me.rbPublic.TabStop = True
        Me.rbPublic.Text = "Public"
        Me.rbPublic.UseVisualStyleBackColor = True
        '
        'webDetail
        '
        Me.webDetail.AllowWebBrowserDrop = False
        Me.webDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webDetail.Location = New System.Drawing.Point(0, 0)
        Me.webDetail.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webDetail.Name = "webDetail"
        Me.webDetail.ScriptErrorsSuppressed = True
        Me.webDetail.Size = New System.Drawing.Size(737, 186)
        Me.webDetail.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileSaveAs, Me.mnuFileSeparator1, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Image = CType(resources.GetObject("mnuFileOpen.Image"), System.Drawing.Image)
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.Size = New System.Drawing.Size(166, 22)
        Me.mnuFileOpen.Text = "&Open API"
        Me.mnuFileOpen.ToolTipText = "Opens an API database"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Enabled = False
        Me.mnuFileSaveAs.Image = CType(resources.GetObject("mnuFileSaveAs.Image"), System.Drawing.Image)
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSaveAs.Size = New System.Drawing.Size(166, 22)
        Me.mnuFileSaveAs.Text = "&Save As..."
        Me.mnuFileSaveAs.ToolTipText = "Saves the API database in various formats"
        '
        'mnuFileSeparator1
        '
        Me.mnuFileSeparator1.Name = "mnuFileSeparator1"
        Me.mnuFileSeparator1.Size = New System.Drawing.Size(163, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Image = CType(resources.GetObject("mnuFileExit.Image"), System.Drawing.Image)
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuFileExit.Size = New System.Drawing.Size(166, 22)
        Me.mnuFileExit.Text = "E&xit"
        Me.mnuFileExit.ToolTipText = "Exits APIinfo"
        '
        'mnsMain
        '
        Me.mnsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuHelp})
        Me.mnsMain.Location = New System.Drawing.Point(0, 0)
        Me.mnsMain.Name = "mnsMain"
        Me.mnsMain.Size = New System.Drawing.Size(737, 24)
        Me.mnsMain.TabIndex = 0
        Me.mnsMain.Text = "MenuStrip1"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditDelete, Me.mnuEditSeparator1})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(37, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Enabled = False
        Me.mnuEditCut.Image = CType(resources.GetObject("mnuEditCut.Image"), System.Drawing.Image)
        Me.mnuEditCut.Name = "mnuEditCut"
        Me.mnuEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuEditCut.Size = New System.Drawing.Size(141, 22)
        Me.mnuEditCut.Text = "&Cut"
        Me.mnuEditCut.ToolTipText = "Copies selected items into the clipboard and removes it from the list"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Enabled = False
        Me.mnuEditCopy.Image = CType(resources.GetObject("mnuEditCopy.Image"), System.Drawing.Image)
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuEditCopy.Size = New System.Drawing.Size(141, 22)
        Me.mnuEditCopy.Text = "C&opy"
        Me.mnuEditCopy.ToolTipText = "Copies selected items into the clipboard"
        '
        'mnuEditDelete
        '
        Me.mnuEditDelete.Enabled = False
        Me.mnuEditDelete.Image = CType(resources.GetObject("mnuEditDelete.Image"), System.Drawing.Image)
        Me.mnuEditDelete.Name = "mnuEditDelete"
        Me.mnuEditDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuEditDelete.Size = New System.Drawing.Size(141, 22)
        Me.mnuEditDelete.Text = "&Delete"
        Me.mnuEditDelete.ToolTipText = "Removes selected items from the list"
        '
        'mnuEditSeparator1
        '
        Me.mnuEditSeparator1.Name = "mnuEditSeparator1"
        Me.mnuEditSeparator1.Size = New System.Drawing.Size(138, 6)
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpHelp, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpHelp
        '
        Me.mnuHelpHelp.Image = CType(resources.GetObject("mnuHelpHelp.Image"), System.Drawing.Image)
        Me.mnuHelpHelp.Name = "mnuHelpHelp"
        Me.mnuHelpHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelpHelp.Size = New System.Drawing.Size(180, 22)
        Me.mnuHelpHelp.Tag = "apiinfo.chm"
        Me.mnuHelpHelp.Text = "&Help"
        Me.mnuHelpHelp.ToolTipText = "Opens the help file"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Image = CType(resources.GetObject("mnuHelpAbout.Image"), System.Drawing.Image)
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuHelpAbout.Size = New System.Drawing.Size(180, 22)
        Me.mnuHelpAbout.Text = "&About APIinfo"
        Me.mnuHelpAbout.ToolTipText = "Shows info about APIinfo"
        '
        'BgwEnterDataIntoDataTable
        '
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "txt"
        Me.SaveFileDialog1.Filter = "Text file|*.txt|Any file|*.*"
        Me.SaveFileDialog1.RestoreDirectory = True
        Me.SaveFileDialog1.SupportMultiDottedExtensions = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 545)
        Me.Controls.Add(Me.spcHorizontal)
        Me.Controls.Add(Me.mnsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.Text = "APIinfo"
        Me.spcHorizontal.Panel1.ResumeLayout(False)
        Me.spcHorizontal.Panel2.ResumeLayout(False)
        Me.spcHorizontal.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.spcVertical.Panel1.ResumeLayout(False)
        Me.spcVertical.Panel1.PerformLayout()
        Me.spcVertical.Panel2.ResumeLayout(False)
        Me.spcVertical.ResumeLayout(False)
        CType(Me.dgAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSelected, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuSelected.ResumeLayout(False)
        Me.pnlSort.ResumeLayout(False)
        Me.pnlSort.PerformLayout()
        Me.pnlSelect.ResumeLayout(False)
        Me.mnsMain.ResumeLayout(False)
        Me.mnsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtAll As System.Data.DataTable
    Friend WithEvents dtSelected As System.Data.DataTable
    Friend WithEvents spcHorizontal As System.Windows.Forms.SplitContainer
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblAPI As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsCmbAPI As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblSyntax As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsCmbSyntax As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents spcVertical As System.Windows.Forms.SplitContainer
    Friend WithEvents dgAll As System.Windows.Forms.DataGridView
    Friend WithEvents prgbExport As System.Windows.Forms.ProgressBar
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents cmbSelection As System.Windows.Forms.ComboBox
    Friend WithEvents rbInternal As System.Windows.Forms.RadioButton
    Friend WithEvents rbPrivate As System.Windows.Forms.RadioButton
    Friend WithEvents rbPublic As System.Windows.Forms.RadioButton
    Friend WithEvents webDetail As System.Windows.Forms.WebBrowser
    Friend WithEvents cntMenuSelected As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuSelectedCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuSelectedCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuSelectedSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cntMenuSelectedDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnsMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BgwEnterDataIntoDataTable As System.ComponentModel.BackgroundWorker
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pnlSort As System.Windows.Forms.Panel
    Friend WithEvents cmbSort As System.Windows.Forms.ComboBox
    Friend WithEvents lblSort As System.Windows.Forms.Label
    Friend WithEvents pnlSelect As System.Windows.Forms.Panel
    Friend WithEvents cmdSelSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdSelCut As System.Windows.Forms.Button
    Friend WithEvents cmdSelDelete As System.Windows.Forms.Button
    Friend WithEvents cmdSelCopy As System.Windows.Forms.Button
    Friend WithEvents dgSelected As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblResolve As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsCmbResolve As System.Windows.Forms.ToolStripComboBox

End Class
