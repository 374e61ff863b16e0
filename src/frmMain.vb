' Browses API definitions held in XML. The user picks an API file and one of its categories
' (constants, declarations, enumerations, structures), and a background worker fills a name table
' shown in dgAll. Entries copied into dgSelected can pull in the structures and enumerations their
' types refer to. The chosen entries can be previewed as an HTML file in the temp folder or copied
' to the clipboard as text, and a whole category can be exported to a file. The handlers share
' oAPI, oSyntax, oSettings, enSelectedAPIType and a few flags. frmMain_Load must build tables,
' views and combo texts before LoadSettings selects an API, because that selection starts the
' first load.
Imports System.Xml
Imports System.Text
Imports System.IO
Imports System.Security

Public Class frmMain
#Region " Constants "
    ''' <summary>
    ''' Category keys stored as the FileName of each clsFileNameInfo in cmbSelection.
    ''' cmbSelection_SelectedIndexChanged and Export both pick the XML file by matching these keys,
    ''' so a new category needs a case in both places.
    ''' </summary>
    Private Const sCMB_SELECTION_CONSTANTS As String = "CONSTANTS"
    Private Const sCMB_SELECTION_DECLARATIONS As String = "DECLARATIONS"
    Private Const sCMB_SELECTION_ENUMERATIONS As String = "ENUMERATIONS"
    Private Const sCMB_SELECTION_STRUCTURES As String = "STRUCTURES"

    ''' <summary>
    ''' Column names of dtAll. SetFilter writes "colAllName" literally into its RowFilter
    ''' expressions, so renaming this constant also means changing that text.
    ''' </summary>
    Private Const sCOLUMN_NAME_ALL_INDEX As String = "colAllIndex"
    Private Const sCOLUMN_NAME_ALL_NAME As String = "colAllName"

    ''' <summary>
    ''' Columns of dtSelected: the shown name, the type-prefixed key that keeps a name unique per
    ''' category, and the byte key that orders rows by category.
    ''' </summary>
    Private Const sCOLUMN_NAME_SELECTED_NAME As String = "colSelName"
    Private Const sCOLUMN_NAME_SELECTED_PRIMARY_KEY As String = "colSelPrimaryKey"
    Private Const sCOLUMN_NAME_SORT_CESD As String = "colSelSortConstEnumStructDec"
#End Region


#Region " Private Variables "
    ''' <summary>
    ''' Category currently loaded into dgAll. It is set before each load and is used both to build
    ''' previews of dgAll and as the type given to entries copied from dgAll.
    ''' </summary>
    Private enSelectedAPIType As clsAPI.APITypeConstants
    ''' <summary>
    ''' Set by Escape in frmMain_KeyUp and read by ExportAPI after each entry. Export clears it
    ''' before and after each export, so an earlier Escape cannot cancel the next one.
    ''' </summary>
    Private bCancelExport As Boolean
    ''' <summary>
    ''' True when dgSelected, or one of its access radio buttons, was used last. PrepareHtmlView
    ''' uses it to pick which grid the preview shows.
    ''' </summary>
    Private bdgSelectedActive As Boolean
    ''' <summary>
    ''' While True, PrepareHtmlView blanks the preview and returns. This keeps selection changes
    ''' raised while dgAll is unbound, or while rows are being deleted, from building documents out
    ''' of rows in flux.
    ''' </summary>
    Private bIgnoredgAllSelectionChange As Boolean
    ''' <summary>
    ''' The load asked for while BgwEnterDataIntoDataTable was busy; it runs when that one completes.
    ''' </summary>
    Private oBgwPending As clsBgwAPI

    ''' <summary>
    ''' Mirrors the Yes/No choice in tsCmbResolve. When it is False, GetDependencies returns at once
    ''' and copied entries bring in no dependencies.
    ''' </summary>
    Private bResolveDependencies As Boolean
    ''' <summary>
    ''' Uppercase type names found while resolving one copied entry, joined by sRESOLVE_SEPARATOR,
    ''' such as "RECT|POINT". It grows through the whole recursive resolution. The CopyEntry
    ''' overloads that take a row or a bare name clear it once their top-level copy is done.
    ''' </summary>
    Private sResolve As String = ""
    Private Const sRESOLVE_SEPARATOR As String = "|"

    ''' <summary>
    ''' Views bound to dgAll and dgSelected. dvAll's RowFilter carries the text filter and
    ''' dvSelected's Sort carries the cmbSort order. dvAll is replaced by a new view each time a
    ''' background load swaps in a new dtAll.
    ''' </summary>
    Private dvAll As New DataView
    Private dvSelected As New DataView

    ''' <summary>
    ''' oAPI is rebuilt by OpenAPI for the chosen API name. oSettings is created in LoadSettings and
    ''' saved whenever the API, syntax or resolve choice changes.
    ''' </summary>
    Private oAPI As clsAPI
    Private oSettings As clsSettings

    ''' <summary>
    ''' Display texts passed as Info with each category key into cmbSelection; Export also puts them
    ''' into the default file name.
    ''' </summary>
    Private sConstants As String = "Constants"
    Private sDeclarations As String = "Declarations"
    Private sEnumerations As String = "Enumerations"
    Private sStructures As String = "Structures"

#End Region


#Region " Private Variables for Dependencies "
    ''' <summary>
    ''' Type names that need no resolving. GetDependenciesAddType compares them with the trimmed,
    ''' uppercased type attribute, so "int", " Int " and "INT" are all skipped.
    ''' </summary>
    Private Const sAPI_TYPE_BYTE As String = "BYTE"
    Private Const sAPI_TYPE_CHAR As String = "CHAR"
    Private Const sAPI_TYPE_DECIMAL As String = "DECIMAL"
    Private Const sAPI_TYPE_INT As String = "INT"
    Private Const sAPI_TYPE_INT16 As String = "INT16"
    Private Const sAPI_TYPE_INT32 As String = "INT32"
    Private Const sAPI_TYPE_SINGLE As String = "SINGLE"
    Private Const sAPI_TYPE_DOUBLE As String = "DOUBLE"
    Private Const sAPI_TYPE_STRING As String = "STRING"
#End Region


#Region " Form Events "

    ''' <summary>
    ''' The call order matters. Texts come first so PrepareMenus copies translated captions, and
    ''' LoadTexts fills tsCmbResolve before LoadSettings reads its first entry. The tables and views
    ''' must exist before LoadSettings picks an API, because that choice starts a load.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bdgSelectedActive = False
        LoadTexts()

        PrepareMenus()
        CreateDataTables()
        PrepareDataViews(False)

        LoadAPI()
        LoadSyntax()
        LoadRbTexts()
        LoadSettings() 'loads/sets last known API-file and last known (minimum) syntax-file

        Me.ResizeDataGridNameColumn(Me.dgSelected, sCOLUMN_NAME_SELECTED_NAME)
        'this sends a LostFocus()-Event to the datagrid, to let them appear in the standard color
        Me.dgLostFocus(dgAll, New System.EventArgs)
        Me.dgLostFocus(dgSelected, New System.EventArgs)
        ' Selecting the first sort entry raises cmbSort_SelectedIndexChanged, so dvSelected starts
        ' sorted ascending by name.
        Me.cmbSort.SelectedIndex = 0
    End Sub

#End Region


#Region " Create DataTables / Views "
    Private Sub CreateDataTables()
        dtAll = Me.CreateDtAll()
        dtSelected = Me.CreateDtSelected()
    End Sub

    ''' <summary>
    ''' Builds an empty name table. The Index column numbers rows itself from 0 upward and is the
    ''' primary key, so rows need only a name and duplicate names are allowed. The background worker
    ''' also calls this to fill a table away from the UI thread.
    ''' </summary>
    Private Function CreateDtAll() As DataTable
        Dim colName As New DataColumn
        Dim colIndex As New DataColumn
        Dim dt As New DataTable

        colName.Caption = "Name"
        colName.ColumnName = sCOLUMN_NAME_ALL_NAME
        colName.DataType = GetType(System.String)

        colIndex.Caption = "Index"
        colIndex.ColumnName = sCOLUMN_NAME_ALL_INDEX
        colIndex.DataType = GetType(Long)
        colIndex.AllowDBNull = False
        colIndex.AutoIncrement = True
        colIndex.AutoIncrementSeed = 0
        colIndex.AutoIncrementStep = 1
        colIndex.Unique = True

        dt.Columns.Add(colName)
        dt.Columns.Add(colIndex)
        dt.PrimaryKey = New DataColumn() {colIndex}
        dt.TableName = "dtAll"
        Return dt
    End Function

    ''' <summary>
    ''' Builds the table behind dgSelected. Its key column holds "&lt;numeric type&gt;_&lt;name&gt;"
    ''' and is both Unique and the primary key. Rows.Find can therefore test for an entry, and
    ''' Rows.Add rejects a second row with the same key, which is why CopyEntry looks first.
    ''' </summary>
    Private Function CreateDtSelected() As DataTable
        Dim colName As New DataColumn
        Dim colPrimaryKey As New DataColumn
        Dim colSortIndex As New DataColumn
        Dim dt As New DataTable

        colName.Caption = "Name"
        colName.ColumnName = sCOLUMN_NAME_SELECTED_NAME
        colName.DataType = GetType(System.String)

        colPrimaryKey.AllowDBNull = False
        colPrimaryKey.Caption = "PrimaryKey"
        colPrimaryKey.ColumnName = sCOLUMN_NAME_SELECTED_PRIMARY_KEY
        colPrimaryKey.DataType = GetType(System.String)
        colPrimaryKey.Unique = True

        colSortIndex.AllowDBNull = False
        colSortIndex.Caption = "SortConstantsEnumerationsStructuresDeclarations"
        colSortIndex.ColumnName = sCOLUMN_NAME_SORT_CESD
        colSortIndex.DataType = GetType(System.Byte)


        dt.Columns.Add(colName)
        dt.Columns.Add(colPrimaryKey)
        dt.Columns.Add(colSortIndex)
        dt.TableName = "dtSelected"
        dt.PrimaryKey = New DataColumn() {colPrimaryKey}
        Return dt
    End Function

    ''' <summary>
    ''' Binds fresh views to the current tables and hides the helper columns. With bOnlyAll True
    ''' only dgAll is rebound; that is the case after a background load replaces dtAll, and
    ''' dvSelected keeps its sort.
    ''' </summary>
    Private Sub PrepareDataViews(ByVal bOnlyAll As Boolean)
        dvAll = New DataView(dtAll)
        Me.dgAll.DataSource = dvAll

        Me.dgAll.Columns(sCOLUMN_NAME_ALL_INDEX).Visible = False
        If bOnlyAll = False Then
            dvSelected = New DataView(dtSelected)
            Me.dgSelected.DataSource = dvSelected
            Me.dgSelected.Columns(sCOLUMN_NAME_SELECTED_PRIMARY_KEY).Visible = False
            Me.dgSelected.Columns(sCOLUMN_NAME_SORT_CESD).Visible = False
            ' The name is the only visible column, so it is stretched to the grid's width;
            ' ResizeDataGridNameColumn repeats this on resize.
            Me.dgSelected.Columns(sCOLUMN_NAME_SELECTED_NAME).Width = dgSelected.Width
        End If
    End Sub
#End Region


#Region " Prepare Menus "
    ''' <summary>
    ''' Gives the selected-list buttons and context menu the images, texts and tooltips of the Edit
    ''' menu. frmMain_Load calls it after LoadTexts, so the translated captions are the ones copied.
    ''' </summary>
    Private Sub PrepareMenus()
        Me.cmdSelCopy.Image = Me.mnuEditCopy.Image
        Me.cmdSelCut.Image = Me.mnuEditCut.Image
        Me.cmdSelDelete.Image = Me.mnuEditDelete.Image

        Me.ToolTip1.SetToolTip(Me.cmdSelCopy, Me.mnuEditCopy.ToolTipText)
        Me.ToolTip1.SetToolTip(Me.cmdSelCut, Me.mnuEditCut.ToolTipText)
        Me.ToolTip1.SetToolTip(Me.cmdSelDelete, Me.mnuEditDelete.ToolTipText)

        Me.cntMenuSelectedCopy.Image = Me.mnuEditCopy.Image
        Me.cntMenuSelectedCut.Image = Me.mnuEditCut.Image
        Me.cntMenuSelectedDelete.Image = Me.mnuEditDelete.Image

        Me.cntMenuSelectedCopy.Text = Me.mnuEditCopy.Text
        Me.cntMenuSelectedCut.Text = Me.mnuEditCut.Text
        Me.cntMenuSelectedDelete.Text = Me.mnuEditDelete.Text

        Me.cntMenuSelectedCopy.ToolTipText = Me.mnuEditCopy.ToolTipText
        Me.cntMenuSelectedCut.ToolTipText = Me.mnuEditCut.ToolTipText
        Me.cntMenuSelectedDelete.ToolTipText = Me.mnuEditDelete.ToolTipText
    End Sub
#End Region


#Region " Language "
    ''' <summary>
    ''' Applies the language file to the form and fills cmbSort and tsCmbResolve. Each text has an
    ''' English fallback, used when the language file is invalid or lacks the key, so the combos
    ''' still get usable entries.
    ''' </summary>
    Private Sub LoadTexts()
        Dim sSortASC As String = ""
        Dim sSortDESC As String = ""
        Dim sSortCESD As String = ""
        Dim sSortDSEC As String = ""

        Dim sResolveYes As String = ""
        Dim sResolveNo As String = ""

        Dim sAPI_label As String = ""
        Dim sSyntax_label As String = ""
        Dim sResolve_label As String = ""

        Dim sAPIToolTipText As String = ""
        Dim sSyntaxToolTipText As String = ""
        Dim sResolveToolTipText As String = ""

        Dim sDummyCaption As String = ""

        If clsLanguage.Language.ValidFile = True Then

            clsLanguage.Language.LoadTranslationIntoForm(Me, Me.ToolTip1)

            ' The translated label may change width, so the combo is moved 6 pixels to the right
            ' of it and given the rest of the panel.
            Me.cmbSort.Left = Me.lblSort.Left + Me.lblSort.Width + 6
            Me.cmbSort.Width = Me.pnlSort.Width - Me.cmbSort.Left

            clsLanguage.Language.LoadMenuItems(Me.Name, Me.mnsMain)
            sSortASC = clsLanguage.Language.GetText(Name, "cmbSort_ASC")
            sSortDESC = clsLanguage.Language.GetText(Name, "cmbSort_DESC")
            sSortCESD = clsLanguage.Language.GetText(Name, "cmbSort_CESD")
            sSortDSEC = clsLanguage.Language.GetText(Name, "cmbSort_DSEC")

            sResolveNo = clsLanguage.Language.GetText(Name, "tsCmbResolve_NO")

            ' GetTexts returns a caption and a tooltip. Labels keep only the caption and combos
            ' only the tooltip; the unwanted half goes into sDummyCaption.
            clsLanguage.Language.GetTexts(Name, Me.tslblAPI.Name, sAPI_label, sDummyCaption)
            clsLanguage.Language.GetTexts(Name, Me.tslblSyntax.Name, sSyntax_label, sDummyCaption)
            clsLanguage.Language.GetTexts(Name, Me.tslblResolve.Name, sResolve_label, sDummyCaption)

            clsLanguage.Language.GetTexts(Name, Me.tsCmbAPI.Name, sDummyCaption, sAPIToolTipText)
            clsLanguage.Language.GetTexts(Name, Me.tsCmbSyntax.Name, sDummyCaption, sSyntaxToolTipText)
            clsLanguage.Language.GetTexts(Name, Me.tsCmbResolve.Name, sDummyCaption, sResolveToolTipText)

        End If

        If Len(sSortASC) = 0 Then sSortASC = "Ascending"
        If Len(sSortDESC) = 0 Then sSortDESC = "Descending"
        If Len(sSortCESD) = 0 Then sSortCESD = "Constants, Enumerations, Structures, Declarations"
        If Len(sSortDSEC) = 0 Then sSortDSEC = "Declarations, Structures, Enumerations, Constants"

        If Len(sAPI_label) = 0 Then sAPI_label = "API:"
        If Len(sSyntax_label) = 0 Then sSyntax_label = "Syntax:"
        If Len(sResolve_label) = 0 Then sResolve_label = "Resolve Dependencies:"

        If Len(sResolveNo) = 0 Then sResolveNo = "No"
        ' Taken from GetResolveYesText so this entry matches the text that LoadSettings and
        ' ResolveDependenciesSelected compare with.
        sResolveYes = Me.GetResolveYesText()

        ' Each entry carries its clsSort value, which GetSortOrder reads back from the selected
        ' item, so the order here sets only the display order.
        Me.cmbSort.Items.Clear()
        Me.AddSortEntry(sSortASC, clsSort.SortConstants.Ascending)
        Me.AddSortEntry(sSortDESC, clsSort.SortConstants.Descending)
        Me.AddSortEntry(sSortCESD, clsSort.SortConstants.ConstsEnumsStructsDecs)
        Me.AddSortEntry(sSortDSEC, clsSort.SortConstants.DecsStructsEnumsConsts)

        Me.tslblAPI.Text = sAPI_label
        Me.tslblSyntax.Text = sSyntax_label
        Me.tslblResolve.Text = sResolve_label

        Me.tsCmbAPI.ToolTipText = sAPIToolTipText
        Me.tsCmbSyntax.ToolTipText = sSyntaxToolTipText
        Me.tsCmbResolve.ToolTipText = sResolveToolTipText

        ' Yes is added first; LoadSettings checks which text sits at index 0 to decide which index
        ' to select.
        Me.tsCmbResolve.Items.Clear()
        Me.tsCmbResolve.Items.Add(sResolveYes)
        Me.tsCmbResolve.Items.Add(sResolveNo)

    End Sub

    ''' <summary>
    ''' The Yes entry of tsCmbResolve, which its readers compare with: the language file's text,
    ''' else "Yes".
    ''' </summary>
    Private Function GetResolveYesText() As String
        Dim sResolveYes As String = clsLanguage.Language.GetText(Name, "tsCmbResolve_YES")
        If Len(sResolveYes) = 0 Then sResolveYes = "Yes"
        Return sResolveYes
    End Function

    ''' <summary>
    ''' Shows only the access-modifier radio buttons that the current syntax defines, and keeps the
    ''' check on a visible button. It runs at load and again whenever SyntaxSelected loads another
    ''' syntax.
    ''' </summary>
    Private Sub LoadRbTexts()
        'checks if the rb_Visible-Property is True and allows only one to be Checked = True
        Dim bPublic As Boolean
        Dim bPrivate As Boolean
        Dim bInternal As Boolean


        SetRbText(Me.rbInternal, oSyntax.Definitions.Internal)
        SetRbText(Me.rbPrivate, oSyntax.Definitions.Private)
        SetRbText(Me.rbPublic, oSyntax.Definitions.Public)

        ' Visible is read back only after SetRbText, which hides any button whose keyword is
        ' empty.
        bPublic = Me.rbPublic.Visible
        bPrivate = Me.rbPrivate.Visible
        bInternal = Me.rbInternal.Visible


        ' With exactly one visible button, that button is checked. With two visible, the check
        ' moves only if it sits on the hidden one; for example, if the syntax defines Public and
        ' Private only and rbInternal was checked, rbPublic becomes checked. With all three
        ' visible, the current check is left alone.
        If bPublic = False And bPrivate = False And bInternal = False Then
            'nothing to do here...
        ElseIf bPublic = False And bPrivate = False And bInternal = True Then
            Me.rbInternal.Checked = True
        ElseIf bPublic = False And bPrivate = True And bInternal = False Then
            Me.rbPrivate.Checked = True
        ElseIf bPublic = False And bPrivate = True And bInternal = True Then
            'may have been out of sync, Checking rbPrivate instead of rbPublic
            If Me.rbPublic.Checked = True Then Me.rbPrivate.Checked = True
        ElseIf bPublic = True And bPrivate = False And bInternal = False Then
            Me.rbPublic.Checked = True
        ElseIf bPublic = True And bPrivate = False And bInternal = True Then
            'may have been out of sync, Checking rbPublic instead of rbPrivate
            If Me.rbPrivate.Checked = True Then Me.rbPublic.Checked = True
        ElseIf bPublic = True And bPrivate = True And bInternal = False Then
            'may have been out of sync, Checking rbPublic instead of rbInternal
            If Me.rbInternal.Checked = True Then Me.rbPublic.Checked = True
        Else
            'error OR all RadioButtons are not needed
        End If

    End Sub

    ''' <summary>
    ''' Shows rb with the keyword's first letter uppercased, so "private" becomes "Private", or
    ''' hides it when the keyword is empty. A one-character keyword is shown as given.
    ''' </summary>
    Private Sub SetRbText(ByRef rb As RadioButton, ByVal sText As String)
        Dim iLen As Integer
        Dim sUp As String

        iLen = Len(sText)
        If iLen > 0 Then
            sUp = Strings.Left(sText, 1).ToUpper

            If iLen > 1 Then
                sText = sUp & sText.Substring(1)
            End If
            rb.Text = sText
            rb.Visible = True
        Else
            rb.Text = ""
            rb.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Wraps the text and its sort value in a clsSort item so cmbSort can display one and
    ''' GetSortOrder read the other.
    ''' </summary>
    Private Sub AddSortEntry(ByVal s_Text As String, ByVal en_Sort As clsSort.SortConstants)
        Dim si As clsSort

        si = New clsSort(s_Text, en_Sort)
        Me.cmbSort.Items.Add(si)
    End Sub

#End Region


#Region " Load Settings "
    ''' <summary>
    ''' Restores the last API, syntax and resolve choice from clsSettings. Stored names are compared
    ''' case-insensitively, syntaxes by FileName and APIs by their text. Index 0 is used when
    ''' nothing is stored or nothing matches. Each SelectedIndex set here raises that combo's
    ''' handler, which loads the API or syntax and saves the settings again.
    ''' </summary>
    Private Sub LoadSettings()
        Dim s As clsFileNameInfo
        Dim iIndexSyntax As Integer
        Dim iIndexAPI As Integer
        Dim sSyntax As String
        Dim sAPI As String

        Dim sResolveYes As String = ""

        sResolveYes = Me.GetResolveYesText()

        oSettings = New clsSettings
        iIndexSyntax = 0
        iIndexAPI = 0

        'lets see if we already have some settings
        If oSettings.ValidFile = True Then

            sSyntax = oSettings.Syntax.ToUpper
            sAPI = oSettings.APIName.ToUpper

            If Len(sSyntax) > 0 Then
                For i As Integer = 0 To Me.tsCmbSyntax.Items.Count - 1
                    s = CType(Me.tsCmbSyntax.Items(i), clsFileNameInfo)
                    If s.FileName.ToUpper = sSyntax Then
                        iIndexSyntax = i
                        Exit For
                    End If
                Next
            End If

            If Len(sAPI) > 0 Then
                For i As Integer = 0 To Me.tsCmbAPI.Items.Count - 1
                    If Me.tsCmbAPI.Items(i).ToString.ToUpper = sAPI Then
                        iIndexAPI = i
                        Exit For
                    End If
                Next
            End If

        End If

        ' The Count checks avoid setting an index on an empty combo, which would throw.
        If Me.tsCmbAPI.Items.Count > 0 Then Me.tsCmbAPI.SelectedIndex = iIndexAPI
        If Me.tsCmbSyntax.Items.Count > 0 Then Me.tsCmbSyntax.SelectedIndex = iIndexSyntax

        ' iIndexAPI and iIndexSyntax are reused here as the positions of Yes and No in
        ' tsCmbResolve. LoadTexts puts Yes first, so Yes is 0 and No is 1, and a stored True
        ' selects index 0.
        If Me.tsCmbResolve.Items(0).ToString = sResolveYes Then
            iIndexAPI = 0
            iIndexSyntax = 1
        Else
            iIndexAPI = 1
            iIndexSyntax = 0
        End If

        If oSettings.ResolveDependencies = True Then
            Me.tsCmbResolve.SelectedIndex = iIndexAPI
        Else
            Me.tsCmbResolve.SelectedIndex = iIndexSyntax
        End If
    End Sub
#End Region


#Region " OpenAPI "
    ''' <summary>
    ''' Rebuilds cmbSelection for the API named in tsCmbAPI, listing only categories whose XML file
    ''' oAPI reports valid, in the order declarations, constants, enumerations, structures. The
    ''' previous category is kept if the new API has it; otherwise the first one is taken.
    ''' </summary>
    Private Sub OpenAPI()
        Dim s As clsFileNameInfo
        Dim Value As String
        Dim sSelectionOld As String

        ' Read before Items.Clear drops the current selection.
        sSelectionOld = Me.cmbSelection.Text
        Me.cmbSelection.Items.Clear()

        oAPI = New clsAPI(Me.tsCmbAPI.Text)

        If oAPI.Declarations.ValidFile = True Then
            s = New clsFileNameInfo(sCMB_SELECTION_DECLARATIONS, Me.sDeclarations)
            Me.cmbSelection.Items.Add(s)
        End If

        If oAPI.Constants.ValidFile = True Then
            s = New clsFileNameInfo(sCMB_SELECTION_CONSTANTS, Me.sConstants)
            Me.cmbSelection.Items.Add(s)
        End If

        If oAPI.Enumerations.ValidFile = True Then
            s = New clsFileNameInfo(sCMB_SELECTION_ENUMERATIONS, Me.sEnumerations)
            Me.cmbSelection.Items.Add(s)
        End If

        If oAPI.Structures.ValidFile = True Then
            s = New clsFileNameInfo(sCMB_SELECTION_STRUCTURES, Me.sStructures)
            Me.cmbSelection.Items.Add(s)
        End If

        ' Items are compared by ToString, the same text the combo shows. Setting SelectedIndex
        ' raises cmbSelection_SelectedIndexChanged, which starts the load.
        If Len(sSelectionOld) > 0 Then
            For i As Integer = 0 To Me.cmbSelection.Items.Count - 1
                Value = Me.cmbSelection.Items(i).ToString
                If Value = sSelectionOld Then
                    Me.cmbSelection.SelectedIndex = i
                    Exit For
                End If
            Next
        End If


        ' Reached with SelectedIndex -1 when the old category is absent or none was selected. An
        ' API with no valid file leaves the combo empty, and nothing is loaded.
        If Me.cmbSelection.Items.Count > 0 _
        AndAlso Me.cmbSelection.SelectedIndex < 0 Then
            Me.cmbSelection.SelectedIndex = 0
        End If
        Me.EnableDisableOnLoadedAPI()
    End Sub

    ''' <summary>
    ''' Saving and editing need at least one category. The selected-list panel depends only on rows
    ''' being selected in dgSelected.
    ''' </summary>
    Private Sub EnableDisableOnLoadedAPI()
        Dim bEnable As Boolean
        bEnable = Me.cmbSelection.Items.Count > 0
        Me.mnuFileSaveAs.Enabled = bEnable
        Me.mnuEditCopy.Enabled = bEnable
        Me.mnuEditCut.Enabled = bEnable
        Me.mnuEditDelete.Enabled = bEnable
        Me.pnlSelect.Enabled = (Me.dgSelected.SelectedRows.Count > 0)
    End Sub

    ''' <summary>
    ''' Each API name from clsHelpRoutines.LoadAPIs becomes a tsCmbAPI entry and also a File &gt;
    ''' Open item whose Name is that API name; mnuFileOpenAPI_Click matches the Name back to the
    ''' combo.
    ''' </summary>
    Private Sub LoadAPI()
        Dim al As List(Of String)
        Dim s As String
        Dim mnu As ToolStripMenuItem

        al = clsHelpRoutines.LoadAPIs()
        Me.tsCmbAPI.Items.Clear()

        For Each s In al
            Me.tsCmbAPI.Items.Add(s)

            mnu = New System.Windows.Forms.ToolStripMenuItem(s, Nothing, New EventHandler(AddressOf mnuFileOpenAPI_Click), s)
            Me.mnuFileOpen.DropDownItems.Add(mnu)

        Next
    End Sub

    ''' <summary>
    ''' Fills tsCmbSyntax with clsFileNameInfo items; SyntaxSelected and LoadSettings use their
    ''' FileName.
    ''' </summary>
    Private Sub LoadSyntax()
        Dim al As List(Of clsFileNameInfo)
        Dim s As clsFileNameInfo
        al = clsHelpRoutines.LoadSyntaxes()

        Me.tsCmbSyntax.Items.Clear()

        For Each s In al
            Me.tsCmbSyntax.Items.Add(s)
        Next
    End Sub

    'the "mnuFileOpen"-MenuItems get added dynamically while the list of APIs get collected.
    'Their names are provided as Name-Property. 
    'By giving them a uniform EventHandler, all MenuItems can be handled within this Sub
    Private Sub mnuFileOpenAPI_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sTag As String

        ' Selecting the matching combo entry raises tsCmbAPI_SelectedIndexChanged, so the menu and
        ' the combo share one load path. A name not found in the combo changes nothing.
        sTag = DirectCast(sender, ToolStripMenuItem).Name

        For i As Integer = 0 To Me.tsCmbAPI.Items.Count - 1
            If sTag = Me.tsCmbAPI.Items(i).ToString Then
                Me.tsCmbAPI.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

#End Region


#Region " Toolbar/MenuStrip Events "
    Private Sub mnuFileSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                                 Handles mnuFileSaveAs.Click
        Me.Export()
    End Sub

    ''' <summary>
    ''' End stops the process at once, without the form's closing events.
    ''' </summary>
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        End
    End Sub

    Private Sub mnuHelpHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpHelp.Click
        Me.StartHelpFile()
    End Sub

    Private Sub StartHelpFile()
        Dim sHelpPath As String
        Dim fi As FileInfo

        ' The help file is opened through the shell only when it exists under the path
        ' clsXml.GetPath returns; otherwise nothing happens. On Unix the shell's part is
        ' xdg-open, which Mono's shell start never hands a document to.
        sHelpPath = clsXml.GetPath()

        sHelpPath = Path.Combine(sHelpPath, "apiinfo.chm")

        fi = New FileInfo(sHelpPath)

        If fi.Exists = True Then
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' The path is wrapped in quotes so xdg-open receives it as one argument even when
                ' it holds spaces.
                System.Diagnostics.Process.Start("xdg-open", """" & sHelpPath & """")
            Else
                System.Diagnostics.Process.Start(sHelpPath)
            End If
        End If

    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim f As frmAbout
        f = New frmAbout
        f.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Export keeps the UI thread busy, but Percentage calls Application.DoEvents after each entry,
    ''' which lets this key event run mid-export.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        'will be processed only during conversion
        If e.KeyCode = Keys.Escape Then
            bCancelExport = True
        End If
    End Sub

#End Region


#Region " Control Events "
    ''' <summary>
    ''' Records that dgAll is the active list for PrepareHtmlView and shows its selection in the
    ''' highlight colors.
    ''' </summary>
    Private Sub dgAll_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgAll.GotFocus
        Me.bdgSelectedActive = False
        Me.dgGotFocus(sender)
    End Sub

    ''' <summary>
    ''' Double-clicking a row copies that one entry into dgSelected, including its dependencies when
    ''' resolving is on.
    ''' </summary>
    Private Sub dgAll_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgAll.CellDoubleClick
        Dim dgRow As DataGridViewRow = Me.dgAll.Rows(e.RowIndex)
        Me.CopyEntry(dgRow)
    End Sub

    Private Sub dgAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgAll.KeyDown
        ' Space copies all selected entries into dgSelected; its key press does not reach
        ' dgAll_KeyPress, so the filter stays as it is.
        If e.KeyCode = Keys.Space Then
            Me.CopySelectedEntries()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Typing in dgAll is sent into txtFilter, whose TextChanged handler refilters the list, so the
    ''' user can filter without leaving the grid. Example: typing "G" then "e" gives the filter
    ''' "Ge".
    ''' </summary>
    Private Sub dgAll_KeyPress(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgAll.KeyPress
        Dim sKey As String
        Dim sFilterText As String

        sKey = e.KeyChar.ToString
        ' Chr(Keys.Back) is the backspace character, code 8. It is ignored, so the filter can only
        ' be shortened in txtFilter itself.
        Select Case sKey
            Case Chr(Keys.Back) '"\b" BackSpace
                'BackSpace: do nothing
            Case Else
                sFilterText = Me.txtFilter.Text
                sFilterText &= e.KeyChar.ToString
                Me.txtFilter.Text = sFilterText
        End Select
    End Sub

    Private Sub dgAll_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgAll.SelectionChanged
        Me.PrepareHtmlView()
    End Sub

    ''' <summary>
    ''' Records that dgSelected is the active list for PrepareHtmlView and shows its selection in
    ''' the highlight colors.
    ''' </summary>
    Private Sub dgSelected_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgSelected.GotFocus
        Me.bdgSelectedActive = True
        Me.dgGotFocus(sender)
    End Sub

    ''' <summary>
    ''' pnlSelect holds the buttons that act on selected rows, so it is enabled only while at least
    ''' one row is selected.
    ''' </summary>
    Private Sub dgSelected_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgSelected.SelectionChanged
        Me.pnlSelect.Enabled = (Me.dgSelected.SelectedRows.Count > 0)
        Me.PrepareHtmlView()
    End Sub

    Private Sub tsCmbAPI_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCmbAPI.SelectedIndexChanged
        Me.APISelected()
    End Sub

    ''' <summary>
    ''' Saves the API name at once. It then clears the category list and the current name table
    ''' before OpenAPI rebuilds them, so no rows of the previous API stay visible.
    ''' </summary>
    Private Sub APISelected()
        Me.oSettings.APIName = Me.tsCmbAPI.Text
        Me.oSettings.Save()
        Me.cmbSelection.Items.Clear()
        Me.dtAll.Clear()
        Me.OpenAPI()
    End Sub

    ''' <summary>
    ''' Starts loading the chosen category. dgAll is unbound and emptied first, and
    ''' bIgnoredgAllSelectionChange keeps the selection changes this causes from rebuilding the
    ''' preview. The load runs on BgwEnterDataIntoDataTable, so this handler returns before any rows
    ''' arrive; RunWorkerCompleted binds the new table.
    ''' </summary>
    Private Sub cmbSelection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelection.SelectedIndexChanged
        Dim s As clsFileNameInfo
        Dim value As String

        Me.cmbSelection.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        Me.bIgnoredgAllSelectionChange = True

        s = CType(Me.cmbSelection.SelectedItem, clsFileNameInfo)
        Me.dgAll.DataSource = Nothing
        Me.dgAll.Rows.Clear()
        value = s.FileName

        ' The element tag passed with each root node is what the worker selects, one row per
        ' matching element.
        Select Case value
            Case sCMB_SELECTION_CONSTANTS
                Me.enSelectedAPIType = clsAPI.APITypeConstants.Constant
                Me.EnterDataIntoDataTable(Me.oAPI.Constants.RootNode, "const")
            Case sCMB_SELECTION_DECLARATIONS
                Me.enSelectedAPIType = clsAPI.APITypeConstants.Declaration
                Me.EnterDataIntoDataTable(Me.oAPI.Declarations.RootNode, "dec")
            Case sCMB_SELECTION_ENUMERATIONS
                Me.enSelectedAPIType = clsAPI.APITypeConstants.Enumeration
                Me.EnterDataIntoDataTable(Me.oAPI.Enumerations.RootNode, "enum")
            Case sCMB_SELECTION_STRUCTURES
                Me.enSelectedAPIType = clsAPI.APITypeConstants.Structure
                Me.EnterDataIntoDataTable(Me.oAPI.Structures.RootNode, "struct")
        End Select

        ' dgAll is unbound at this point, so this filter only reaches the old view.
        ' RunWorkerCompleted applies the filter again to the new view.
        Me.SetFilter()

        Me.bIgnoredgAllSelectionChange = False
        Me.Cursor = Cursors.Default

        Me.cmbSelection.Enabled = True
    End Sub

    Private Sub dgGotFocus(ByVal sender As Object)
        Me.SetDgSelectionColor(sender, SystemColors.Highlight, SystemColors.HighlightText)
    End Sub
    ''' <summary>
    ''' Handles both grids. frmMain_Load also calls it directly so both grids start with the
    ''' unfocused colors.
    ''' </summary>
    Private Sub dgLostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles dgAll.LostFocus, dgSelected.LostFocus

        Me.SetDgSelectionColor(sender, SystemColors.ControlLight, SystemColors.ControlText)
    End Sub

    ''' <summary>
    ''' Sets the selection colors for both the normal and the alternating row styles. TryCast lets
    ''' any sender through; a sender that is not a grid changes nothing.
    ''' </summary>
    Private Sub SetDgSelectionColor(ByVal sender As System.Object, ByVal clrBack As Color, ByVal clrFore As Color)
        Dim dg As DataGridView

        dg = TryCast(sender, DataGridView)
        If dg Is Nothing Then Exit Sub

        dg.DefaultCellStyle.SelectionBackColor = clrBack
        dg.DefaultCellStyle.SelectionForeColor = clrFore
        dg.AlternatingRowsDefaultCellStyle.SelectionBackColor = clrBack
        dg.AlternatingRowsDefaultCellStyle.SelectionForeColor = clrFore
    End Sub

    Private Sub tsCmbSyntax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCmbSyntax.SelectedIndexChanged
        Me.SyntaxSelected()
    End Sub

    ''' <summary>
    ''' Loads the chosen syntax and stores its file name, or an empty name when nothing is selected.
    ''' It then refreshes the radio buttons and rebuilds the preview. When nothing is selected,
    ''' oSyntax keeps the syntax loaded before.
    ''' </summary>
    Private Sub SyntaxSelected()
        Dim fi As clsFileNameInfo

        fi = CType(Me.tsCmbSyntax.SelectedItem, clsFileNameInfo)

        If fi IsNot Nothing Then
            Me.oSettings.Syntax = fi.FileName
            oSyntax = New clsSyntax(fi.FileName)
        Else
            Me.oSettings.Syntax = ""
        End If
        'this is non-dependent on a selected entry in the datagrid, so we load it here
        Me.LoadRbTexts()
        Me.oSettings.Save()

        Me.PrepareHtmlView()
    End Sub

    ''' <summary>
    ''' The filter is reapplied on each change of the text, including characters forwarded from
    ''' dgAll_KeyPress.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        Me.SetFilter()
    End Sub

    ''' <summary>
    ''' Turns txtFilter into a DataView RowFilter on the name column, with quotes doubled so they
    ''' stay inside the string literal. Text containing "*" is used as the pattern as typed, text
    ''' containing "?" is searched anywhere in the name, and other text must start the name.
    ''' Examples: "Get" gives colAllName like'Get*', "*Window" gives colAllName like '*Window', and
    ''' "a'b" is written as 'a''b*'.
    ''' </summary>
    Private Sub SetFilter()
        Dim sFilter As String
        Dim fi As clsFileNameInfo

        sFilter = Me.txtFilter.Text
        sFilter = sFilter.Replace("'", "''")
        fi = CType(Me.cmbSelection.SelectedItem, clsFileNameInfo)

        If Len(sFilter) = 0 Then
            sFilter = ""
        ElseIf InStr(sFilter, "*") > 0 Then
            sFilter = "colAllName like '" & sFilter & "'"
        ElseIf InStr(sFilter, "?") > 0 Then
            sFilter = "colAllName like '*" & sFilter & "*'"
        Else
            sFilter = "colAllName like'" & sFilter & "*'"
        End If

        ' An empty string removes the filter and shows all rows.
        Me.dvAll.RowFilter = sFilter
    End Sub


    Private Sub tsCmbResolve_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCmbResolve.SelectedIndexChanged
        Me.ResolveDependenciesSelected()

    End Sub

    Private Sub ResolveDependenciesSelected()
        Dim sResolveYes As String = ""

        sResolveYes = Me.GetResolveYesText()

        ' The choice is stored by comparing the displayed text with the Yes text the combo shows.
        Me.bResolveDependencies = (Me.tsCmbResolve.Text = sResolveYes)
        Me.oSettings.ResolveDependencies = Me.bResolveDependencies
        Me.oSettings.Save()
    End Sub
#End Region


#Region " LoadIntoList - method 1 "
    ''' <summary>
    ''' Synchronous loaders for each category that add rows straight into dtAll on the UI thread,
    ''' using the same tags as the background load.
    ''' </summary>
    Private Sub LoadConstantsIntoList()
        LoadIntoList(Me.oAPI.Constants.RootNode, "const")
    End Sub

    Private Sub LoadDeclarationsIntoList()
        LoadIntoList(Me.oAPI.Declarations.RootNode, "dec")
    End Sub

    Private Sub LoadEnumerationsIntoList()
        LoadIntoList(Me.oAPI.Enumerations.RootNode, "enum")
    End Sub

    Private Sub LoadStructuresIntoList()
        LoadIntoList(Me.oAPI.Structures.RootNode, "struct")
    End Sub

    ''' <summary>
    ''' Adds one dtAll row for each child element named TagName that has a non-empty name attribute;
    ''' the Index column numbers the rows itself. DoEvents lets the wait cursor show before the loop
    ''' and the window repaint after it.
    ''' </summary>
    Private Sub LoadIntoList(ByVal Node As XmlNode, ByVal TagName As String)
        Dim nodes As XmlNodeList
        Dim rw As DataRow
        Dim sName As String

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        nodes = Node.SelectNodes(TagName)

        For Each n As XmlNode In nodes
            sName = clsXml.GetAttributeValue(n, "name", "")
            If Len(sName) > 0 Then
                rw = Me.dtAll.NewRow
                rw(sCOLUMN_NAME_ALL_NAME) = sName
                Me.dtAll.Rows.Add(rw)
            End If
        Next
        Application.DoEvents()
        Me.Cursor = Cursors.Default

    End Sub
#End Region


#Region " Copy, Cut, Delete selected entries to dgSelected "
    ''' <summary>
    ''' Copies every row selected in dgAll. Each goes through CopyEntry, so entries already in
    ''' dgSelected are skipped and sResolve is reset after each one.
    ''' </summary>
    Private Sub CopySelectedEntries()
        For Each Row As DataGridViewRow In dgAll.SelectedRows
            CopyEntry(Row)
        Next
    End Sub

    ''' <summary>
    ''' Copies one dgAll row under the current category. sResolve is cleared afterwards so the next
    ''' top-level copy lists its own types from scratch, rather than finding names a previous copy
    ''' already listed.
    ''' </summary>
    Private Sub CopyEntry(ByVal oEntry As DataGridViewRow)
        Dim sValue As String

        sValue = oEntry.Cells(sCOLUMN_NAME_ALL_NAME).Value.ToString
        Me.CopyEntry(sValue, enSelectedAPIType)
        sResolve = ""
    End Sub

    ''' <summary>
    ''' Same as the row overload, but for a bare name under the current category.
    ''' </summary>
    Private Sub CopyEntry(ByVal sName As String)
        CopyEntry(sName, enSelectedAPIType)
        sResolve = ""
    End Sub

    ''' <summary>
    ''' The checked entry point for adding a row. A name already in dtSelected under this type is
    ''' left alone. This avoids the duplicate-key error on Rows.Add and ends the recursion through
    ''' ResolveDependencies when types refer to each other.
    ''' </summary>
    Private Sub CopyEntry(ByVal sName As String, _
                          ByVal en_SelectedAPIType As clsAPI.APITypeConstants)
        Dim bFound As Boolean

        bFound = Me.FindObjectInSelected(sName, en_SelectedAPIType)
        If bFound = False Then Me.EnterDataIntodgSelected(sName, en_SelectedAPIType)
    End Sub

    ''' <summary>
    ''' Adds the row and, unless its type is UNKNOWN, pulls in the types it uses. The sort key is 1
    ''' for constants, 2 for enumerations, 3 for structures, 4 for declarations and 0 for unknown
    ''' entries. Ascending order therefore gives the constants-enumerations-structures-declarations
    ''' order that cmbSort offers, and descending gives the reverse, with unknown entries first or
    ''' last.
    ''' </summary>
    Private Sub EnterDataIntodgSelected(ByVal sName As String, _
                                        ByVal en_SelectedAPIType As clsAPI.APITypeConstants)
        Dim bSortKey As Byte
        Dim rw As DataRow

        Select Case en_SelectedAPIType
            Case clsAPI.APITypeConstants.Constant
                bSortKey = 1
            Case clsAPI.APITypeConstants.Declaration
                bSortKey = 4
            Case clsAPI.APITypeConstants.Enumeration
                bSortKey = 2
            Case clsAPI.APITypeConstants.Structure
                bSortKey = 3
            Case clsAPI.APITypeConstants.UNKNOWN
                bSortKey = 0
        End Select

        rw = dtSelected.NewRow
        rw(sCOLUMN_NAME_SELECTED_NAME) = sName
        ' Example: RECT as a structure and RECT as a constant get different keys, so both can be
        ' listed.
        rw(sCOLUMN_NAME_SELECTED_PRIMARY_KEY) = GetPrimaryKey(sName, en_SelectedAPIType)
        rw(sCOLUMN_NAME_SORT_CESD) = bSortKey
        dtSelected.Rows.Add(rw)

        'check if en_SelectedAPIType is not a "clsAPI.APITypeConstans.UNKNOWN"
        'this will prevent an endless recursion which leaed to a stackoverflow exception
        If en_SelectedAPIType <> clsAPI.APITypeConstants.UNKNOWN Then
            Me.ResolveDependencies(sName, en_SelectedAPIType)
        End If
    End Sub

    ''' <summary>
    ''' Key under the current category.
    ''' </summary>
    Private Function GetPrimaryKey(ByVal sName As String) As String
        Return Me.GetPrimaryKey(sName, Me.enSelectedAPIType)
    End Function
    ''' <summary>
    ''' The key is "&lt;numeric type&gt;_&lt;name&gt;". GetDataFromRow reads the type back from the
    ''' text before the first underscore, so names that contain underscores still parse.
    ''' </summary>
    Private Function GetPrimaryKey(ByVal sName As String, ByVal en_SelectedAPIType As clsAPI.APITypeConstants) As String
        Return CByte(en_SelectedAPIType).ToString & "_" & sName
    End Function

    ''' <summary>
    ''' Looks the key up with Rows.Find on dtSelected's primary key.
    ''' </summary>
    Private Function FindObjectInSelected(ByVal sName As String, _
                                          ByVal en_SelectedAPIType As clsAPI.APITypeConstants) As Boolean
        Dim rw As DataRow

        rw = dtSelected.Rows.Find(Me.GetPrimaryKey(sName, en_SelectedAPIType))
        Return (rw IsNot Nothing)

    End Function

#End Region


#Region " Background_Work_alter - works 1 "
    ''' <summary>
    ''' Packs the root node and element tag into a clsBgwAPI for the worker. It also locks the API
    ''' choice so the user cannot switch APIs while the worker reads the current one's XML.
    ''' </summary>
    Private Sub EnterDataIntoDataTable(ByVal oXmlRootNode As XmlNode, ByVal sTag As String)
        Dim oBgwAPI As New clsBgwAPI
        oBgwAPI.oXmlRootNode = oXmlRootNode
        oBgwAPI.sTAG = sTag
        ' The API combo and the Open menu stay disabled until RunWorkerCompleted. A category
        ' chosen while the worker is busy is loaded when it completes, since RunWorkerAsync throws
        ' on a busy worker.
        Me.EnableDisableOpenAPI(False)

        Me.Cursor = Cursors.WaitCursor
        ' Only one request waits. A second category picked while the worker is busy overwrites
        ' oBgwPending, so only the latest one is loaded.
        If Me.BgwEnterDataIntoDataTable.IsBusy Then
            Me.oBgwPending = oBgwAPI
        Else
            Me.BgwEnterDataIntoDataTable.RunWorkerAsync(oBgwAPI)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and touches neither the controls nor dtAll. It fills a new table
    ''' from CreateDtAll with one row per tagged element that has a name, and hands the table back
    ''' through e.Result for RunWorkerCompleted to bind on the UI thread.
    ''' </summary>
    Private Sub BgwEnterDataIntoDataTable_DoWork(ByVal sender As Object, _
                                                 ByVal e As System.ComponentModel.DoWorkEventArgs) _
                                                 Handles BgwEnterDataIntoDataTable.DoWork
        Dim nodesTag As XmlNodeList
        Dim rw As DataRow
        Dim dt As DataTable
        Dim oTag As clsBgwAPI
        Dim sName As String

        dt = Me.CreateDtAll()

        oTag = DirectCast(e.Argument, clsBgwAPI)
        nodesTag = oTag.oXmlRootNode.SelectNodes(oTag.sTAG)

        For Each nTag As XmlNode In nodesTag
            sName = clsXml.GetAttributeValue(nTag, "name", "")
            If Len(sName) > 0 Then
                rw = dt.NewRow
                rw(sCOLUMN_NAME_ALL_NAME) = sName
                dt.Rows.Add(rw)
            End If
        Next

        oTag.DataTable = dt
        e.Result = oTag

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. If a newer request is pending, this result is dropped and the pending
    ''' load is started while the API controls stay disabled. Otherwise the new table replaces
    ''' dtAll, dgAll is rebound, the filter is reapplied and the controls are enabled again.
    ''' </summary>
    Private Sub BgwEnterDataIntoDataTable_RunWorkerCompleted(ByVal sender As Object, _
                                                             ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                                             Handles BgwEnterDataIntoDataTable.RunWorkerCompleted
        Dim oTag As clsBgwAPI

        oTag = DirectCast(e.Result, clsBgwAPI)
        ' A load asked for while this one ran replaces its table.
        If Me.oBgwPending IsNot Nothing Then
            Me.BgwEnterDataIntoDataTable.RunWorkerAsync(Me.oBgwPending)
            Me.oBgwPending = Nothing
            Exit Sub
        End If
        Me.dtAll = oTag.DataTable
        ' Only dgAll is rebound, so dgSelected keeps its view and sort.
        Me.PrepareDataViews(True)
        ' The new view starts unfiltered, so the current txtFilter text is applied to it.
        Me.SetFilter()

        Me.EnableDisableOpenAPI(True)

        ' The rebound grid's name column is stretched to the grid's width again.
        ResizeDataGridNameColumn(Me.dgAll, sCOLUMN_NAME_ALL_NAME)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Locks or frees the two ways of choosing another API: the combo and the File &gt; Open menu.
    ''' </summary>
    Private Sub EnableDisableOpenAPI(ByVal bEnable As Boolean)
        Me.mnuFileOpen.Enabled = bEnable
        Me.tsCmbAPI.Enabled = bEnable
    End Sub


#End Region


#Region " Resolve Dependencies "
    ''' <summary>
    ''' Adds to dgSelected every structure or enumeration named in sResolve, after GetDependencies
    ''' has listed the types that sName uses. A name found in neither file becomes an UNKNOWN entry
    ''' made from the TYPE_UNKNOWN text, with %TYPE% replaced by sName, the entry that needed it.
    ''' Several unfound types of one entry therefore give a single row.
    ''' </summary>
    Private Sub ResolveDependencies(ByVal sName As String, _
                                    ByVal en_SelectedApiType As clsAPI.APITypeConstants)
        Dim symname As String
        Dim enType As clsAPI.APITypeConstants
        Dim nn As XmlNode

        ' False means resolving is off or no new type was listed, so there is nothing to copy.
        If Me.GetDependencies(sName, en_SelectedApiType) = False Then Exit Sub

        ' The whole list is walked, not only the new names; names already in dgSelected are
        ' skipped by CopyEntry.
        Dim ar() As String = Strings.Split(Me.sResolve, sRESOLVE_SEPARATOR)

        For Each s As String In ar
            'look first for a structure, second for an enumeration
            nn = clsXml.GetNodeByTag(Me.oAPI.Structures.RootNode, "struct", s)
            ' Structures are tried before enumerations, so a name defined in both is taken as a
            ' structure.
            enType = clsAPI.APITypeConstants.Structure
            If nn Is Nothing Then
                nn = clsXml.GetNodeByTag(Me.oAPI.Enumerations.RootNode, "enum", s)
                enType = clsAPI.APITypeConstants.Enumeration
            End If

            If nn IsNot Nothing Then
                symname = s
            Else
                symname = clsLanguage.Language.GetText(Name, "TYPE_UNKNOWN")
                symname = symname.Replace("%TYPE%", sName)
                enType = clsAPI.APITypeConstants.UNKNOWN
            End If

            ' CopyEntry resolves the found entry's own types in turn, so dependencies are followed
            ' to any depth. An UNKNOWN entry ends that path.
            Me.CopyEntry(symname, enType)
        Next

    End Sub

    ''' <summary>
    ''' Lists into sResolve the non-built-in types the entry uses, and returns True when at least
    ''' one name was new. Constants and enumerations give their type attribute, declarations give
    ''' their return type and each par element's type, and structures give each var element's type.
    ''' </summary>
    Private Function GetDependencies(ByVal sName As String, _
                                     ByVal en_SelectedApiType As clsAPI.APITypeConstants) As Boolean
        Dim sType As String
        Dim nDerived As XmlNode
        Dim n As XmlNode
        Dim bAdded As Boolean = False

        'don't resolve dependencies if user did not want this
        If Me.bResolveDependencies = False Then Return False

        sType = ""
        nDerived = Nothing

        nDerived = Me.GetDependenciesXmlNode(sName, en_SelectedApiType)

        Select Case en_SelectedApiType
            Case clsAPI.APITypeConstants.Constant, clsAPI.APITypeConstants.Enumeration
                sType = clsXml.GetAttributeValue(nDerived, "type", "")
                bAdded = Me.GetDependenciesAddType(sType)

            Case clsAPI.APITypeConstants.Declaration
                'add the return
                sType = clsXml.GetAttributeValue(nDerived, "type", "")
                bAdded = Me.GetDependenciesAddType(sType)

                'add the parameters
                For Each n In nDerived.SelectNodes("par")
                    sType = clsXml.GetAttributeValue(n, "type", "")
                    ' Or is used, not OrElse, so GetDependenciesAddType still runs for every later
                    ' parameter after one has returned True. OrElse would stop listing the rest.
                    bAdded = bAdded Or Me.GetDependenciesAddType(sType)
                Next

            Case clsAPI.APITypeConstants.Structure
                bAdded = False
                'add the variables
                For Each n In nDerived.SelectNodes("var")
                    sType = clsXml.GetAttributeValue(n, "type", "")
                    bAdded = bAdded Or Me.GetDependenciesAddType(sType)
                Next

        End Select

        'GetDependencies will return True if sResolve is changed
        Return bAdded

    End Function

    ''' <summary>
    ''' Finds the XML element for sName in the file of its category; a type matching none of the
    ''' four cases returns Nothing.
    ''' </summary>
    Private Function GetDependenciesXmlNode(ByVal sName As String, _
                        ByVal en_SelectedApiType As clsAPI.APITypeConstants) As XmlNode
        Dim nDerived As XmlNode

        nDerived = Nothing

        Select Case en_SelectedApiType
            Case clsAPI.APITypeConstants.Constant
                nDerived = clsXml.GetNodeByTag(Me.oAPI.Constants.RootNode, "const", sName)

            Case clsAPI.APITypeConstants.Declaration
                nDerived = clsXml.GetNodeByTag(Me.oAPI.Declarations.RootNode, "dec", sName)

            Case clsAPI.APITypeConstants.Enumeration
                nDerived = clsXml.GetNodeByTag(Me.oAPI.Enumerations.RootNode, "enum", sName)

            Case clsAPI.APITypeConstants.Structure
                nDerived = clsXml.GetNodeByTag(Me.oAPI.Structures.RootNode, "struct", sName)

        End Select
        Return nDerived
    End Function

    ''' <summary>
    ''' Adds one type name to sResolve unless it is empty, built in or already listed, and returns
    ''' True only when it was added. Names are stored trimmed and uppercased, so " rect " and "RECT"
    ''' count as the same name.
    ''' </summary>
    Private Function GetDependenciesAddType(ByVal sType As String) As Boolean
        Dim s As String
        Dim sUp As String
        Dim bAdded As Boolean = False

        sUp = sType.Trim.ToUpperInvariant
        Select Case sUp
            Case ""
                'no type - nothing to add

            Case sAPI_TYPE_BYTE, _
                 sAPI_TYPE_CHAR, _
                 sAPI_TYPE_DECIMAL, _
                 sAPI_TYPE_DOUBLE, _
                 sAPI_TYPE_INT, _
                 sAPI_TYPE_INT16, _
                 sAPI_TYPE_INT32, _
                 sAPI_TYPE_SINGLE, _
                 sAPI_TYPE_STRING
                'do nothing - we have the type

            Case Else
                ' Appended only when the list is not empty, so the list never starts with a
                ' separator: "" becomes "RECT", then "RECT|POINT".
                s = sRESOLVE_SEPARATOR & sUp

                ' The list is wrapped in separators so its first and last entries match the same
                ' way as middle ones, and the name is searched with a separator on each side, so a
                ' name that ends another (RECT in SMALL_RECT) is not taken for it. Example: sResolve
                ' "RECT|POINT" is searched as "|RECT|POINT|" for "|POINT|", found at position 6,
                ' so POINT is not appended again.
                If InStr(sRESOLVE_SEPARATOR & Me.sResolve & sRESOLVE_SEPARATOR, s & sRESOLVE_SEPARATOR) > 0 Then
                    'already added - do nothing
                Else
                    Try
                        If Len(Me.sResolve) = 0 Then
                            Me.sResolve = sUp
                        Else
                            Me.sResolve &= s
                        End If
                        bAdded = True
                    Catch ex As Exception

                    End Try

                End If
        End Select

        Return bAdded
    End Function

#End Region


#Region " Prepare Html "
    ''' <summary>
    ''' The radio buttons affect only the preview of dgSelected, so clicking one switches the
    ''' preview to that list.
    ''' </summary>
    Private Sub rbPublicPrivate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPublic.Click, rbPrivate.Click, rbInternal.Click
        Me.bdgSelectedActive = True
        Me.PrepareHtmlView()
    End Sub

    ''' <summary>
    ''' Rebuilds the preview in webDetail. The browser is blanked first, so the old preview does not
    ''' stay on screen while updates are suppressed or when no document comes back. The dgAll
    ''' preview ignores the access radio buttons; the dgSelected preview applies them.
    ''' </summary>
    Private Sub PrepareHtmlView()
        Dim sPath As String

        Me.webDetail.Navigate("")

        If Me.bIgnoredgAllSelectionChange = True Then Exit Sub

        If bdgSelectedActive = True Then
            sPath = GetHtmlDocumentSelected()
        Else
            sPath = GetHtmlDocument(True)
        End If

        If Len(sPath) > 0 Then
            Me.webDetail.Navigate(sPath)
        End If
    End Sub

    ''' <summary>
    ''' Writes the rows selected in dgAll, as the current category, to a temp HTML file and returns
    ''' its path. If the category matches none of the four, no file is opened and "" is returned.
    ''' Both previews write the same file, so each call replaces the last.
    ''' </summary>
    Private Function GetHtmlDocument(ByVal bIgnorePublicPrivate As Boolean) As String
        Dim sHtmlFilePath As String
        Dim oHtmlWriter As StreamWriter

        sHtmlFilePath = System.IO.Path.GetTempPath()
        sHtmlFilePath = Path.Combine(sHtmlFilePath, "apiinfo_webdetail.htm")

        oHtmlWriter = Nothing
        Select Case Me.enSelectedAPIType
            Case clsAPI.APITypeConstants.Constant
                Me.OpenHtmlDocument(sHtmlFilePath, "Constants", oHtmlWriter)
                Me.WriteConstantStrings(oHtmlWriter, bIgnorePublicPrivate)

            Case clsAPI.APITypeConstants.Declaration
                Me.OpenHtmlDocument(sHtmlFilePath, "Declarations", oHtmlWriter)
                Me.WriteDeclarationStrings(oHtmlWriter, bIgnorePublicPrivate)

            Case clsAPI.APITypeConstants.Enumeration
                Me.OpenHtmlDocument(sHtmlFilePath, "Enumerations", oHtmlWriter)
                Me.WriteEnumerationStrings(oHtmlWriter, bIgnorePublicPrivate)

            Case clsAPI.APITypeConstants.Structure
                Me.OpenHtmlDocument(sHtmlFilePath, "Structures", oHtmlWriter)
                Me.WriteStructureStrings(oHtmlWriter, bIgnorePublicPrivate)

        End Select

        If oHtmlWriter IsNot Nothing Then
            Me.CloseHtmlDocument(oHtmlWriter)
        Else
            sHtmlFilePath = ""
        End If

        Return sHtmlFilePath
    End Function

    ''' <summary>
    ''' Writes the rows selected in dgSelected to the temp HTML file, each in its own category taken
    ''' from the row's key, with unknown entries in red. A failure on any row, or on closing,
    ''' returns "" so nothing is shown, though the other rows are still written. With no rows
    ''' selected, the document is empty.
    ''' </summary>
    Private Function GetHtmlDocumentSelected() As String
        Dim sName As String
        Dim sHtmlFilePath As String
        Dim sPrimaryKey As String = ""
        Dim enApiType As clsAPI.APITypeConstants
        Dim oHtmlWriter As StreamWriter

        sName = ""
        sHtmlFilePath = System.IO.Path.GetTempPath()
        sHtmlFilePath = Path.Combine(sHtmlFilePath, "apiinfo_webdetail.htm")

        oHtmlWriter = Nothing
        Me.OpenHtmlDocument(sHtmlFilePath, "Selected Entries", oHtmlWriter)
        For Each elr As DataGridViewRow In Me.dgSelected.SelectedRows
            Me.GetDataFromRow(elr, sName, sPrimaryKey, enApiType)
            Try
                Select Case enApiType
                    Case clsAPI.APITypeConstants.Constant
                        Me.WriteConstantString(oHtmlWriter, False, sName)
                    Case clsAPI.APITypeConstants.Declaration
                        Me.WriteDeclarationString(oHtmlWriter, False, sName)
                    Case clsAPI.APITypeConstants.Enumeration
                        Me.WriteEnumerationString(oHtmlWriter, False, sName)
                    Case clsAPI.APITypeConstants.Structure
                        Me.WriteStructureString(oHtmlWriter, False, sName)
                    Case clsAPI.APITypeConstants.UNKNOWN
                        Me.WriteUnknownString(oHtmlWriter, sName)
                End Select
            Catch ex As Exception
                sHtmlFilePath = ""
            End Try

        Next
        Try
            Me.CloseHtmlDocument(oHtmlWriter)
        Catch ex As Exception
            sHtmlFilePath = ""
        End Try

        Return sHtmlFilePath
    End Function

    ''' <summary>
    ''' Reads a dgSelected row's name and recovers its type from the key prefix, splitting
    ''' "&lt;type&gt;_&lt;name&gt;" at the first underscore; a key without a prefix gives Constant.
    ''' sKey is ByVal, so the caller's variable stays unchanged; only sName and enApiType come back.
    ''' </summary>
    Private Sub GetDataFromRow(ByVal dgRow As DataGridViewRow, ByRef sName As String, ByVal sKey As String, ByRef enApiType As clsAPI.APITypeConstants)
        Dim iValue As Integer
        Dim ipos As Integer

        sName = dgRow.Cells(sCOLUMN_NAME_SELECTED_NAME).Value.ToString
        sKey = dgRow.Cells(sCOLUMN_NAME_SELECTED_PRIMARY_KEY).Value.ToString

        ipos = InStr(sKey, "_")
        ' ipos > 1 requires at least one character before the underscore; a key that starts with
        ' "_" falls to the Constant default.
        If ipos > 1 Then
            iValue = CInt(Strings.Left(sKey, ipos - 1))
            enApiType = CType(iValue, clsAPI.APITypeConstants)
        Else
            enApiType = clsAPI.APITypeConstants.Constant
        End If
    End Sub

    ''' <summary>
    ''' Previews the dgAll selection as constants. The Declaration, Enumeration and Structure
    ''' versions below differ only in category, XML element and converter.
    ''' </summary>
    Private Sub WriteConstantStrings(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean)
        Dim sName As String
        For Each dgRow As DataGridViewRow In Me.dgAll.SelectedRows
            sName = dgRow.Cells(sCOLUMN_NAME_ALL_NAME).Value.ToString
            Me.WriteConstantString(oHtmlWriter, bIgnorePublicPrivate, sName)
        Next
    End Sub
    ''' <summary>
    ''' Finds the constant by its name attribute with XPath and converts it to HTML. It then sets
    ''' the access keyword from the radio buttons, or clears all three when bIgnorePublicPrivate is
    ''' True. Each entry ends with a &lt;br&gt;.
    ''' </summary>
    Private Sub WriteConstantString(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean, ByVal sName As String)
        Dim nXml As XmlNode
        Dim sHtml As String

        ' The name is placed inside single quotes in the XPath predicate.
        nXml = Me.oAPI.Constants.RootNode.SelectSingleNode("const [@name='" & sName & "']")
        sHtml = Me.oAPI.Constants.Convert2HTML(nXml, True)

        If bIgnorePublicPrivate = True Then
            sHtml = clsAPI.SetPublicPrivate(sHtml, False, False, False)
        Else
            sHtml = clsAPI.SetPublicPrivate(sHtml, Me.rbPublic.Checked, _
                                                   Me.rbPrivate.Checked, _
                                                   Me.rbInternal.Checked)
        End If
        oHtmlWriter.Write(sHtml)
        oHtmlWriter.WriteLine("<br>")
    End Sub

    Private Sub WriteDeclarationStrings(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean)
        Dim sName As String
        For Each dgRow As DataGridViewRow In Me.dgAll.SelectedRows
            sName = dgRow.Cells(sCOLUMN_NAME_ALL_NAME).Value.ToString
            Me.WriteDeclarationString(oHtmlWriter, bIgnorePublicPrivate, sName)
        Next
    End Sub
    Private Sub WriteDeclarationString(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean, ByVal sName As String)
        Dim nXml As XmlNode
        Dim sHtml As String

        nXml = Me.oAPI.Declarations.RootNode.SelectSingleNode("dec [@name='" & sName & "']")
        sHtml = Me.oAPI.Declarations.Convert2HTML(nXml, True)

        If bIgnorePublicPrivate = True Then
            sHtml = clsAPI.SetPublicPrivate(sHtml, False, False, False)
        Else
            sHtml = clsAPI.SetPublicPrivate(sHtml, Me.rbPublic.Checked, _
                                                   Me.rbPrivate.Checked, _
                                                   Me.rbInternal.Checked)
        End If
        oHtmlWriter.Write(sHtml)
        oHtmlWriter.WriteLine("<br>")
    End Sub

    Private Sub WriteEnumerationStrings(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean)
        Dim sName As String
        For Each dgRow As DataGridViewRow In Me.dgAll.SelectedRows
            sName = dgRow.Cells(sCOLUMN_NAME_ALL_NAME).Value.ToString
            Me.WriteEnumerationString(oHtmlWriter, bIgnorePublicPrivate, sName)
        Next
    End Sub
    Private Sub WriteEnumerationString(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean, ByVal sName As String)
        Dim nXml As XmlNode
        Dim sHtml As String

        nXml = Me.oAPI.Enumerations.RootNode.SelectSingleNode("enum [@name='" & sName & "']")
        sHtml = Me.oAPI.Enumerations.Convert2HTML(nXml, True)

        If bIgnorePublicPrivate = True Then
            sHtml = clsAPI.SetPublicPrivate(sHtml, False, False, False)
        Else
            sHtml = clsAPI.SetPublicPrivate(sHtml, Me.rbPublic.Checked, _
                                                   Me.rbPrivate.Checked, _
                                                   Me.rbInternal.Checked)
        End If
        oHtmlWriter.Write(sHtml)
        oHtmlWriter.WriteLine("<br>")
    End Sub

    Private Sub WriteStructureStrings(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean)
        Dim sName As String
        For Each dgRow As DataGridViewRow In Me.dgAll.SelectedRows
            sName = dgRow.Cells(sCOLUMN_NAME_ALL_NAME).Value.ToString
            Me.WriteStructureString(oHtmlWriter, bIgnorePublicPrivate, sName)
        Next
    End Sub
    Private Sub WriteStructureString(ByRef oHtmlWriter As StreamWriter, ByVal bIgnorePublicPrivate As Boolean, ByVal sName As String)
        Dim nXml As XmlNode
        Dim sHtml As String

        nXml = Me.oAPI.Structures.RootNode.SelectSingleNode("struct [@name='" & sName & "']")
        sHtml = Me.oAPI.Structures.Convert2HTML(nXml, True)

        If bIgnorePublicPrivate = True Then
            sHtml = clsAPI.SetPublicPrivate(sHtml, False, False, False)
        Else
            sHtml = clsAPI.SetPublicPrivate(sHtml, Me.rbPublic.Checked, _
                                                   Me.rbPrivate.Checked, _
                                                   Me.rbInternal.Checked)
        End If
        oHtmlWriter.Write(sHtml)
        oHtmlWriter.WriteLine("<br>")
    End Sub

    ''' <summary>
    ''' Writes an UNKNOWN entry as a comment of the current syntax, in red. The syntax holds the
    ''' comment markers as HTML, so they are turned into plain text and the whole line is escaped
    ''' once; characters such as &lt; then show literally instead of acting as markup.
    ''' </summary>
    Private Sub WriteUnknownString(ByRef oHtmlWriter As StreamWriter, ByVal sName As String)
        Dim sBeginComment As String
        Dim sEndComment As String
        Dim sHtml As String

        sBeginComment = oSyntax.Definitions.Comment_Start
        sEndComment = oSyntax.Definitions.Comment_End
        sBeginComment = clsHelpRoutines.Html2Text(sBeginComment)
        sEndComment = clsHelpRoutines.Html2Text(sEndComment)

        sHtml = sBeginComment & sName & sEndComment
        sHtml = SecurityElement.Escape(sHtml)
        ' SecurityElement.Escape writes apostrophes as &apos;, which HTML 4 does not define, so
        ' they are turned back into plain apostrophes for the browser control.
        sHtml = sHtml.Replace("&apos;", "'")
        oHtmlWriter.WriteLine("<FONT color='red'>" & sHtml & "</FONT>")

    End Sub

    ''' <summary>
    ''' Creates or overwrites the file and writes the page head; the monospace span keeps columns of
    ''' code aligned. ByRef hands the new writer back to the caller, which must finish with
    ''' CloseHtmlDocument.
    ''' </summary>
    Private Sub OpenHtmlDocument(ByVal sFileName As String, ByVal Title As String, ByRef oHtmlWriter As StreamWriter)

        oHtmlWriter = New StreamWriter(sFileName)
        oHtmlWriter.WriteLine("<html>")
        oHtmlWriter.WriteLine("<head>")
        oHtmlWriter.WriteLine("<title>" & Title & "</title>")
        oHtmlWriter.WriteLine("</head>")
        oHtmlWriter.WriteLine("<body>")
        oHtmlWriter.WriteLine("<span style=""font-family:'Courier New', Courier, monospace, sans-serif;"">")

    End Sub

    ''' <summary>
    ''' Closes the span and the page, then closes the writer so the file is complete before
    ''' webDetail navigates to it.
    ''' </summary>
    Private Sub CloseHtmlDocument(ByRef oHtmlWriter As StreamWriter)
        oHtmlWriter.WriteLine("</span>")
        oHtmlWriter.WriteLine("</body>")
        oHtmlWriter.WriteLine("</html>")

        oHtmlWriter.Close()
        oHtmlWriter.Dispose()
    End Sub

#End Region


#Region " Export "
    ''' <summary>
    ''' Exports every entry of the current category, not just the selected ones, to a text file in
    ''' UTF-16 (Encoding.Unicode). The default name is "&lt;API&gt;_&lt;category text&gt;.txt". A
    ''' cancelled dialog returns before anything changes. During the export, the progress bar is
    ''' shown in place of txtFilter.
    ''' </summary>
    Private Sub Export()
        Dim oSw As StreamWriter
        Dim si As clsFileNameInfo
        Dim sTitle As String = ""

        With Me.SaveFileDialog1
            si = CType(cmbSelection.SelectedItem, clsFileNameInfo)
            .FileName = Me.tsCmbAPI.Text & "_" & si.Info & ".txt"

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            bCancelExport = False

            Me.PrepareProgBarTxtFilter(True)
            ' ExportAPI sets Maximum again from the number of nodes it walks.
            Me.prgbExport.Maximum = Me.dtAll.Rows.Count
            oSw = New StreamWriter(.FileName, False, System.Text.Encoding.Unicode)

            Select Case si.FileName
                Case sCMB_SELECTION_CONSTANTS
                    ExportConstants(oSw)
                Case sCMB_SELECTION_DECLARATIONS
                    ExportDeclarations(oSw)
                Case sCMB_SELECTION_ENUMERATIONS
                    ExportEnumerations(oSw)
                Case sCMB_SELECTION_STRUCTURES
                    ExportStructures(oSw)
            End Select

            bCancelExport = False
            oSw.Close()
            sTitle = clsLanguage.Language.GetText(Name, "EXPORT_COMPLETE")
            MsgBox(sTitle, MsgBoxStyle.Information, Application.ProductName)
            Me.PrepareProgBarTxtFilter(False)

        End With
    End Sub

    ''' <summary>
    ''' Shows the progress bar and hides txtFilter during an export, and the reverse afterwards.
    ''' DoEvents repaints the change before the export loop takes over the UI thread.
    ''' </summary>
    Private Sub PrepareProgBarTxtFilter(ByVal bExport As Boolean)
        prgbExport.Visible = bExport
        Me.txtFilter.Visible = Not bExport
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes each node as text through oConv with every access keyword cleared, followed by a
    ''' blank line. Progress is updated before each entry, and Escape is checked after the entry is
    ''' written, so the file keeps every entry finished before the stop.
    ''' </summary>
    Private Sub ExportAPI(ByRef oSw As StreamWriter, ByRef oXmlNodes As XmlNodeList, ByVal sAttributeName As String, ByVal oConv As CodeConverter)
        Dim bFirst As Boolean = True
        Dim iEntry As Integer = 0
        Dim s As String
        Dim sName As String

        Me.prgbExport.Value = 0
        Me.prgbExport.Maximum = oXmlNodes.Count

        For Each n As XmlNode In oXmlNodes
            sName = clsXml.GetAttributeValue(n, sAttributeName, "")
            Me.Percentage(iEntry, sName)
            s = oConv.Convert2Text(n, bFirst)
            s = clsAPI.SetPublicPrivate(s, False, False, False)
            oSw.WriteLine(s)
            oSw.WriteLine("")
            If bCancelExport = True Then
                Exit Sub
            End If
            iEntry += 1
        Next
    End Sub
    ''' <summary>
    ''' Each export wrapper selects its category's elements and passes that category's converter to
    ''' ExportAPI.
    ''' </summary>
    Private Sub ExportConstants(ByRef oSw As StreamWriter)
        Dim oXmlNodes As XmlNodeList

        oXmlNodes = oAPI.Constants.RootNode.SelectNodes("const")
        ExportAPI(oSw, oXmlNodes, "name", oAPI.Constants)

    End Sub

    Private Sub ExportDeclarations(ByRef oSw As StreamWriter)
        Dim oXmlNodes As XmlNodeList

        oXmlNodes = oAPI.Declarations.RootNode.SelectNodes("dec")
        ExportAPI(oSw, oXmlNodes, "name", oAPI.Declarations)
    End Sub

    Private Sub ExportEnumerations(ByRef oSw As StreamWriter)
        Dim oXmlNodes As XmlNodeList

        oXmlNodes = oAPI.Enumerations.RootNode.SelectNodes("enum")
        ExportAPI(oSw, oXmlNodes, "name", oAPI.Enumerations)

    End Sub

    Private Sub ExportStructures(ByRef oSw As StreamWriter)
        Dim oXmlNodes As XmlNodeList

        oXmlNodes = oAPI.Structures.RootNode.SelectNodes("struct")
        ExportAPI(oSw, oXmlNodes, "name", oAPI.Structures)
    End Sub

    ''' <summary>
    ''' Moves the progress bar and draws the entry name on top of it. Refresh paints the bar first
    ''' so the text is not painted over, and drawing errors are ignored. DoEvents lets paint and key
    ''' events, Escape among them, run between entries.
    ''' </summary>
    Private Sub Percentage(ByVal iEntry As Integer, ByVal sEntry As String)
        'used during export!
        Dim OurGraphics As System.Drawing.Graphics


        Try
            Me.prgbExport.Value = iEntry
            Me.prgbExport.Refresh()

            OurGraphics = Me.prgbExport.CreateGraphics
            OurGraphics.DrawString(sEntry, Me.txtFilter.Font, System.Drawing.Brushes.Black, 3, 3)
            OurGraphics.Dispose()
        Catch
        End Try
        Application.DoEvents()
    End Sub

#End Region


#Region " Clipboard Copy/Cut/Delete "
    ''' <summary>
    ''' The menu item, the button and the context menu share one handler each for copy, cut and
    ''' delete.
    ''' </summary>
    Private Sub mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click, cmdSelCopy.Click, cntMenuSelectedCopy.Click
        dgSelectedCopy()

    End Sub
    Private Sub mnuEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCut.Click, cmdSelCut.Click, cntMenuSelectedCut.Click
        dgSelectedCut()
    End Sub

    Private Sub mnuEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditDelete.Click, cmdSelDelete.Click, cntMenuSelectedDelete.Click
        dgSelectedDelete()
    End Sub

    ''' <summary>
    ''' Puts the text form of every selected dgSelected row on the clipboard, one entry per line, in
    ''' the current syntax with the chosen access keyword. UNKNOWN entries, and entries whose
    ''' conversion fails, are left out.
    ''' </summary>
    Private Sub dgSelectedCopy()
        Dim sText As String
        Dim sName As String
        Dim sPrimaryKey As String = ""
        Dim enApiType As clsAPI.APITypeConstants

        sText = ""
        sName = ""

        'collects all Strings, puts "Environment.Newline" at the end of each String,
        'except for the last
        For Each elr As DataGridViewRow In Me.dgSelected.SelectedRows
            Me.GetDataFromRow(elr, sName, sPrimaryKey, enApiType)
            Try
                Select Case enApiType
                    Case clsAPI.APITypeConstants.Constant
                        sName = oAPI.Constants.Convert2Text(sName, True)
                    Case clsAPI.APITypeConstants.Declaration
                        sName = oAPI.Declarations.Convert2Text(sName, True)
                    Case clsAPI.APITypeConstants.Enumeration
                        sName = oAPI.Enumerations.Convert2Text(sName, True)
                    Case clsAPI.APITypeConstants.Structure
                        sName = oAPI.Structures.Convert2Text(sName, True)
                    Case Else
                        sName = ""
                End Select

                If Len(sName) > 0 Then
                    sName = clsAPI.SetPublicPrivate(sName, Me.rbPublic.Checked, _
                                        Me.rbPrivate.Checked, _
                                        Me.rbInternal.Checked)
                    If Len(sText) > 0 Then
                        sText &= vbNewLine & sName
                    Else
                        sText &= sName
                    End If
                End If
            Catch ex As Exception

            End Try
        Next

        ' An empty result leaves the clipboard as it was.
        If Len(sText) = 0 Then Exit Sub

        ' The syntax's Charset picks the clipboard format: "ANSI", in any case, stores plain text,
        ' and anything else stores Unicode text.
        If oSyntax.Charset.ToUpper = "ANSI" Then
            Clipboard.SetText(sText, TextDataFormat.Text)
        Else
            Clipboard.SetText(sText, TextDataFormat.UnicodeText)
        End If

    End Sub

    ''' <summary>
    ''' Copy must run first, while the rows are still selected.
    ''' </summary>
    Private Sub dgSelectedCut()
        dgSelectedCopy()
        dgSelectedDelete()
    End Sub

    Private Sub dgSelectedDelete()
        ' The rows are taken before any goes and are deleted from the table, which the grid
        ' follows: Mono's grid neither deletes a bound row through Rows.Remove nor keeps
        ' SelectedRows in step while rows go, so the preview waits until they are gone.
        Dim oRows As List(Of DataRow) = Me.dgSelected.SelectedRows.Cast(Of DataGridViewRow) _
                                        .Select(Function(r) CType(r.DataBoundItem, DataRowView).Row).ToList()
        ' Suppresses the preview while selection changes fire during the deletion; the single
        ' PrepareHtmlView afterwards builds the preview once for whatever is left selected.
        Me.bIgnoredgAllSelectionChange = True
        For Each oRow As DataRow In oRows
            ' Rows added without AcceptChanges are removed outright by Delete, so the same entry
            ' can be copied in again without a key clash.
            oRow.Delete()
        Next
        Me.bIgnoredgAllSelectionChange = False
        Me.PrepareHtmlView()
    End Sub

    ''' <summary>
    ''' Selecting every row also marks dgSelected as the active list, so the preview shows the
    ''' selected entries.
    ''' </summary>
    Private Sub cmdSelSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelSelectAll.Click
        Me.bdgSelectedActive = True
        For Each r As DataGridViewRow In Me.dgSelected.Rows
            r.Selected = True
        Next
    End Sub

#End Region


#Region " Sort in dgSelected "
    Private Sub cmbSort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSort.SelectedIndexChanged
        Me.ReSort()
    End Sub

    ''' <summary>
    ''' Sets dvSelected's sort from cmbSort; the two category orders sort on the hidden byte key.
    ''' Rows added later take their place under the same sort.
    ''' </summary>
    Private Sub ReSort()
        Select Case Me.GetSortOrder()
            Case clsSort.SortConstants.Ascending
                Me.dvSelected.Sort = sCOLUMN_NAME_SELECTED_NAME & " ASC"
            Case clsSort.SortConstants.Descending
                Me.dvSelected.Sort = sCOLUMN_NAME_SELECTED_NAME & " DESC"
            Case clsSort.SortConstants.ConstsEnumsStructsDecs
                Me.dvSelected.Sort = sCOLUMN_NAME_SORT_CESD & " ASC"
            Case clsSort.SortConstants.DecsStructsEnumsConsts
                Me.dvSelected.Sort = sCOLUMN_NAME_SORT_CESD & " DESC"
        End Select
    End Sub

    ''' <summary>
    ''' The selected item is the clsSort created by AddSortEntry, whose Sort value picks the order.
    ''' </summary>
    Private Function GetSortOrder() As clsSort.SortConstants
        Dim si As clsSort
        Dim result As clsSort.SortConstants
        si = DirectCast(Me.cmbSort.SelectedItem, clsSort)
        result = si.Sort
        Return result
    End Function


#End Region


#Region " Moving Button image "
    Private Sub cmdSel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelCopy.MouseEnter, cmdSelCut.MouseEnter, cmdSelDelete.MouseEnter, cmdSelSelectAll.MouseEnter
        SetCmdSelBorderSize(sender, 1)
    End Sub

    Private Sub cmdSel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelCopy.MouseLeave, cmdSelCut.MouseLeave, cmdSelDelete.MouseLeave, cmdSelSelectAll.MouseLeave
        SetCmdSelBorderSize(sender, 0)
    End Sub

    ''' <summary>
    ''' Flat buttons show a 1-pixel border while the pointer is over them and no border otherwise.
    ''' </summary>
    Private Sub SetCmdSelBorderSize(ByVal sender As System.Object, ByVal iBorderSize As Integer)
        Dim cmd As Button

        cmd = DirectCast(sender, Button)
        cmd.FlatAppearance.BorderSize = iBorderSize
    End Sub
#End Region


#Region " ResizeDataGridColumnName " 'needed as long as the DataGrid miss a Column-AutoExpand/Autosize Property
    Private Sub dgSelected_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSelected.Resize
        Me.ResizeDataGridNameColumn(Me.dgSelected, sCOLUMN_NAME_SELECTED_NAME)
    End Sub

    Private Sub dgAll_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgAll.Resize
        Me.ResizeDataGridNameColumn(Me.dgAll, sCOLUMN_NAME_ALL_NAME)
    End Sub

    ''' <summary>
    ''' Stretches the one visible column to the grid's width. A grid without that column, such as
    ''' dgAll while it is unbound during a load, is left unchanged.
    ''' </summary>
    Private Sub ResizeDataGridNameColumn(ByRef dg As DataGridView, ByVal sColumnName As String)
        Dim c As DataGridViewColumn
        c = dg.Columns(sColumnName)
        If c IsNot Nothing Then c.Width = dg.Width
    End Sub
#End Region


End Class
