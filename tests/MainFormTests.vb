Imports System.IO

''' <summary>
''' The jobs of the main window, each run through the window as the program builds it.
''' </summary>
Public Class MainFormTests
    ''' <summary>
    ''' StartMain deletes the settings, so this is a first start: only the Win32 API folder is
    ''' listed, the first category (Declarations) is shown, and its eleven rows begin with
    ''' CopyMemory.
    ''' </summary>
    <Fact>
    Public Sub StartShowsApiSyntaxesCategoriesAndEntries()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    Assert.Equal(New String() {"Win32"}, f.tsCmbAPI.Items.Cast(Of Object).Select(Function(o) o.ToString))
                    ' Sorted before comparing because the test does not fix the order of the
                    ' syntax combo.
                    Assert.Equal(New String() {"C#", "VB.NET"}, f.tsCmbSyntax.Items.Cast(Of Object).Select(Function(o) o.ToString).OrderBy(Function(s) s))
                    Assert.Equal(New String() {"Declarations", "Constants", "Enumerations", "Structures"}, f.cmbSelection.Items.Cast(Of Object).Select(Function(o) o.ToString))
                    Assert.Equal(11, f.dgAll.Rows.Count)
                    Assert.Equal("CopyMemory", Names(f.dgAll)(0))
                End Sub)
    End Sub

    ''' <summary>
    ''' A second API folder holding only a copy of constants.xml is made before the window starts,
    ''' so the Open menu has an item keyed "Partial". Win32 offers four categories, and after
    ''' opening Partial only Constants remains.
    ''' </summary>
    <Fact>
    Public Sub OpenApiOffersTheCategoriesOfItsValidFiles()
        Dim sPartial As String = Path.Combine(clsXml.GetPath("API"), "Partial")
        Directory.CreateDirectory(sPartial)
        File.Copy(Path.Combine(clsXml.GetPath("API"), "Win32", "constants.xml"), Path.Combine(sPartial, "constants.xml"))
        Try
            RunOnUi(Sub()
                        Dim f As frmMain = StartMain()
                        SelectItem(f.tsCmbAPI, "Win32")
                        Assert.Equal(4, f.cmbSelection.Items.Count)

                        f.mnuFileOpen.DropDownItems("Partial").PerformClick()
                        ' The API combo is disabled while a load runs, and its re-enabling marks
                        ' the end, as SelectCategory also relies on.
                        WaitFor(Function() f.tsCmbAPI.Enabled)
                        Assert.Equal("Partial", f.tsCmbAPI.Text)
                        Assert.Equal(New String() {"Constants"}, f.cmbSelection.Items.Cast(Of Object).Select(Function(o) o.ToString))
                        Assert.Contains("MAX_PATH", Names(f.dgAll))
                    End Sub)
        Finally
            ' Removed so that other tests see Win32 as the only API, as
            ' StartShowsApiSyntaxesCategoriesAndEntries asserts.
            Directory.Delete(sPartial, True)
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingACategoryListsItsEntries()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    ' Chosen while the Constants still load, Structures are listed when that load ends.
                    f.cmbSelection.SelectedIndex = f.cmbSelection.FindStringExact("Constants")
                    ' SelectCategory waits for the loads to end; the grid must then hold the seven
                    ' structures, not the constants chosen first.
                    SelectCategory(f, "Structures")
                    Assert.Equal(New String() {"FILETIME", "LOGPALETTE", "PALETTEENTRY", "POINT", "RECT", "SYSTEMTIME", "WIN32_FIND_DATA"}, Names(f.dgAll))
                End Sub)
    End Sub

    ''' <summary>
    ''' Plain text matches at the start of a name, so "Get" leaves the three Get names and not
    ''' SetWindowPlacement. "*Window*" matches anywhere. "Tick?" and a text with a quote both match
    ''' nothing, without failing.
    ''' </summary>
    <Fact>
    Public Sub FilterTakesPrefixPatternQuestionMarkTypingAndQuotes()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    f.txtFilter.Text = "Get"
                    Assert.Equal(New String() {"GetSystemTime", "GetTickCount", "GetWindowRect"}, Names(f.dgAll))
                    f.txtFilter.Text = "*Window*"
                    Assert.Equal(New String() {"GetWindowRect", "SetWindowPlacement"}, Names(f.dgAll))
                    f.txtFilter.Text = "Tick?"
                    Assert.Empty(Names(f.dgAll))
                    f.txtFilter.Text = "Get'"
                    Assert.Empty(Names(f.dgAll))

                    ' Emptied first so that the keys typed into the grid start from a blank
                    ' filter.
                    f.txtFilter.Text = ""
                    ' Characters handed to the grid's KeyPress handler go into the filter box; the
                    ' sequence S, l, backspace ends with the box reading "Sl" and Sleep as the
                    ' only match.
                    For Each cKey As Char In "Sl" & ChrW(Keys.Back)
                        CallHandler(f, "dgAll_KeyPress", f.dgAll, New KeyPressEventArgs(cKey))
                    Next
                    Assert.Equal("Sl", f.txtFilter.Text)
                    Assert.Equal(New String() {"Sleep"}, Names(f.dgAll))
                End Sub)
    End Sub

    ''' <summary>
    ''' Selecting rows in dgAll writes the preview file: lines end in "&lt;br&gt;", a parameter
    ''' after the first starts a new line, and the visibility word is left out entirely.
    ''' </summary>
    <Fact>
    Public Sub PreviewWritesSelectedEntriesWithoutVisibility()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    SelectItem(f.tsCmbSyntax, "VB.NET")
                    SelectNames(f.dgAll, "GetWindowRect", "Sleep")
                    Dim sHtml As String = Preview()
                    Assert.Contains("Declare Function GetWindowRect Lib ""user32"" (ByVal hWnd As Integer, <br>", sHtml)
                    Assert.Contains("ByRef lpRect As RECT) As Integer<br>", sHtml)
                    Assert.Contains("Declare Sub Sleep Lib ""kernel32"" (ByVal dwMilliseconds As Integer)<br>", sHtml)
                    Assert.DoesNotContain("Public", sHtml)
                End Sub)
    End Sub

    ''' <summary>
    ''' A third syntax file is made from VBNET.xml with its name changed and its Internal definition
    ''' removed. The radio buttons take their texts from the syntax in use, and the preview is
    ''' rewritten in the new syntax.
    ''' </summary>
    <Fact>
    Public Sub ChoosingASyntaxChangesPreviewAndVisibilityButtons()
        Dim sNoInternal As String = Path.Combine(clsXml.GetPath("Syntax"), "NoInternal.xml")
        File.WriteAllText(sNoInternal, File.ReadAllText(Path.Combine(clsXml.GetPath("Syntax"), "VBNET.xml")) _
                          .Replace("proglang=""VB.NET""", "proglang=""No Internal""") _
                          .Replace("<def name=""Internal"">Friend</def>", ""))
        Try
            RunOnUi(Sub()
                        Dim f As frmMain = StartMain()
                        SelectNames(f.dgAll, "GetWindowRect")
                        SelectItem(f.tsCmbSyntax, "C#")
                        Assert.Contains("static extern int GetWindowRect(int hWnd, <br>", Preview())
                        Assert.Equal(New String() {"Public", "Private", "Internal"}, {f.rbPublic.Text, f.rbPrivate.Text, f.rbInternal.Text})

                        SelectItem(f.tsCmbSyntax, "VB.NET")
                        Assert.Contains("Declare Function GetWindowRect", Preview())
                        Assert.Equal("Friend", f.rbInternal.Text)

                        ' Internal is checked before switching, so the switch must both hide
                        ' rbInternal and move the choice to rbPublic.
                        f.rbInternal.Checked = True
                        SelectItem(f.tsCmbSyntax, "No Internal")
                        Assert.False(f.rbInternal.Visible)
                        Assert.True(f.rbPublic.Checked)
                    End Sub)
        Finally
            ' Deleted so that later starts list only the two shipped syntaxes.
            File.Delete(sNoInternal)
        End Try
    End Sub

    ''' <summary>
    ''' GetWindowRect is collected by double-click, Sleep and GetTickCount by Space on their
    ''' selected rows, then GetWindowRect is double-clicked again. The list holds each name once,
    ''' shown in name order, and collecting leaves the filter empty and all eleven rows in dgAll.
    ''' </summary>
    <Fact>
    Public Sub DoubleClickAndSpaceCollectEntriesOnce()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    Collect(f, "GetWindowRect")
                    SelectNames(f.dgAll, "Sleep", "GetTickCount")
                    PressKey(f.dgAll, Keys.Space, " ")
                    Collect(f, "GetWindowRect")
                    Assert.Equal(New String() {"GetTickCount", "GetWindowRect", "Sleep"}, Names(f.dgSelected))
                    Assert.Equal("", f.txtFilter.Text)
                    Assert.Equal(11, f.dgAll.Rows.Count)
                End Sub)
    End Sub

    ''' <summary>
    ''' With Yes, collecting two entries adds the types they use. Each collected entry is one row,
    ''' and a SetWindowPlacement type missing from the API adds a message row, seven in all. With
    ''' No, GetWindowRect is added alone, making eight rows, and RECT stays out.
    ''' </summary>
    <Fact>
    Public Sub ResolveDependenciesCollectsTheWholeChainOnlyWithYes()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    SelectItem(f.tsCmbResolve, "Yes")
                    Collect(f, "FindFirstFileEx", "SetWindowPlacement")
                    Assert.Equal(New String() {"A type used by SetWindowPlacement is not in this API", "FILETIME", "FINDEX_INFO_LEVELS", "FINDEX_SEARCH_OPS", "FindFirstFileEx", "SetWindowPlacement", "WIN32_FIND_DATA"},
                                 Names(f.dgSelected))

                    SelectItem(f.tsCmbResolve, "No")
                    Collect(f, "GetWindowRect")
                    Assert.Equal(8, f.dgSelected.Rows.Count)
                    Assert.DoesNotContain("RECT", Names(f.dgSelected))
                End Sub)

        ' A type whose name ends another one's is collected too.
        Dim sTime As String = Path.Combine(clsXml.GetPath("API"), "Time")
        Directory.CreateDirectory(sTime)
        ' The function uses two structures, one of whose names ends the other's. The assertion
        ' needs both collected, not just the longer or the shorter.
        File.WriteAllText(Path.Combine(sTime, "declarations.xml"), "<apiinfo version='1.0' api='declarations'><dec name='GetTimeZoneInformationForYear' lib='kernel32' type='Int32'>" &
                          "<par name='wYear' type='Int16'/><par name='pdtzi' type='DYNAMIC_TIME_ZONE_INFORMATION' ref='1'/><par name='ptzi' type='TIME_ZONE_INFORMATION' ref='1'/></dec></apiinfo>")
        File.WriteAllText(Path.Combine(sTime, "structures.xml"), "<apiinfo version='1.0' api='structures'><struct name='DYNAMIC_TIME_ZONE_INFORMATION'><var name='Bias' type='Int32'/></struct>" &
                          "<struct name='TIME_ZONE_INFORMATION'><var name='Bias' type='Int32'/></struct></apiinfo>")
        Try
            RunOnUi(Sub()
                        Dim f As frmMain = StartMain()
                        f.mnuFileOpen.DropDownItems("Time").PerformClick()
                        WaitFor(Function() f.tsCmbAPI.Enabled)
                        SelectItem(f.tsCmbResolve, "Yes")
                        Collect(f, "GetTimeZoneInformationForYear")
                        Assert.Equal(New String() {"DYNAMIC_TIME_ZONE_INFORMATION", "GetTimeZoneInformationForYear", "TIME_ZONE_INFORMATION"}, Names(f.dgSelected))
                    End Sub)
        Finally
            ' Removes the folder so no later start offers it.
            Directory.Delete(sTime, True)
        End Try

        ' Where no language file fits the culture, the English Yes the combo shows still resolves.
        RunOnUi(Sub()
                    Dim oCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                    ' The private shared field oLanguage is reached by reflection and set to
                    ' Nothing before the start and again in Finally, so that no language object
                    ' from another culture carries over. Under de-DE, GetLanguageFile finds no
                    ' file, as RuleTests asserts.
                    Dim oLanguage As Reflection.FieldInfo = GetType(clsLanguage).GetField("oLanguage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                    oLanguage.SetValue(Nothing, Nothing)
                    Try
                        Dim f As frmMain = StartMain()
                        SelectItem(f.tsCmbResolve, "Yes")
                        Collect(f, "GetWindowRect")
                        Assert.Contains("RECT", Names(f.dgSelected))
                    Finally
                        Threading.Thread.CurrentThread.CurrentCulture = oCulture
                        oLanguage.SetValue(Nothing, Nothing)
                    End Try
                End Sub)
    End Sub

    ''' <summary>
    ''' One entry is collected from each of the four categories. Order 0 is by name, and orders 1
    ''' and 3 are the exact reverses of orders 0 and 2.
    ''' </summary>
    <Fact>
    Public Sub SortOrdersTheSelectedListFourWays()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    Collect(f, "Sleep")
                    SelectCategory(f, "Constants")
                    Collect(f, "MAX_PATH")
                    SelectCategory(f, "Enumerations")
                    Collect(f, "FINDEX_SEARCH_OPS")
                    SelectCategory(f, "Structures")
                    Collect(f, "RECT")

                    Dim oExpected As New Dictionary(Of Integer, String()) From {
                        {0, {"FINDEX_SEARCH_OPS", "MAX_PATH", "RECT", "Sleep"}},
                        {1, {"Sleep", "RECT", "MAX_PATH", "FINDEX_SEARCH_OPS"}},
                        {2, {"MAX_PATH", "FINDEX_SEARCH_OPS", "RECT", "Sleep"}},
                        {3, {"Sleep", "RECT", "FINDEX_SEARCH_OPS", "MAX_PATH"}}}
                    ' Visited as 1, 2, 3, 0 so that every order is reached from another one, and
                    ' the list must re-sort when it returns to the starting order 0.
                    For Each iOrder As Integer In {1, 2, 3, 0}
                        f.cmbSort.SelectedIndex = iOrder
                        Assert.Equal(oExpected(iOrder), Names(f.dgSelected))
                    Next
                End Sub)
    End Sub

    ''' <summary>
    ''' Select All after selecting one row previews both rows. Private is applied to the
    ''' declaration, and the message row appears in red as a tab followed by a VB comment.
    ''' </summary>
    <Fact>
    Public Sub PreviewOfSelectedListUsesVisibilityAndShowsUnknownTypeInRed()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    SelectItem(f.tsCmbSyntax, "VB.NET")
                    SelectItem(f.tsCmbResolve, "Yes")
                    Collect(f, "SetWindowPlacement")
                    SelectNames(f.dgSelected, "SetWindowPlacement")
                    f.cmdSelSelectAll.PerformClick()
                    f.rbPrivate.PerformClick()
                    Dim sHtml As String = Preview()
                    Assert.Contains("Private Declare Function SetWindowPlacement Lib ""user32""", sHtml)
                    Assert.Contains("<FONT color='red'>" & vbTab & "' A type used by SetWindowPlacement is not in this API</FONT>", sHtml)
                End Sub)
    End Sub

    ''' <summary>
    ''' Select All gives two selected rows, Internal writes Friend, and the clipboard holds the
    ''' entries joined by CRLF with no break after the last. Copying removes no rows.
    ''' </summary>
    <Fact>
    Public Sub CopyPutsSelectedEntriesOnTheClipboardInTheChosenVisibility()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    SelectItem(f.tsCmbSyntax, "VB.NET")
                    Collect(f, "GetWindowRect", "Sleep")
                    SelectNames(f.dgSelected, "Sleep")
                    f.cmdSelSelectAll.PerformClick()
                    Assert.Equal(2, f.dgSelected.SelectedRows.Count)
                    f.rbInternal.PerformClick()
                    f.mnuEditCopy.PerformClick()
                    Assert.Equal("Friend Declare Function GetWindowRect Lib ""user32"" (ByVal hWnd As Integer, " & vbCrLf &
                                 " ByRef lpRect As RECT) As Integer" & vbCrLf &
                                 "Friend Declare Sub Sleep Lib ""kernel32"" (ByVal dwMilliseconds As Integer)", Clipboard.GetText())
                    Assert.Equal(2, f.dgSelected.Rows.Count)
                End Sub)
    End Sub

    ''' <summary>
    ''' Under C#, each context-menu item acts like its Edit-menu counterpart. Cut puts Sleep's text
    ''' on the clipboard and drops its row; StartsWith leaves room for what follows the text. Delete
    ''' empties the list, and both delete items share one image.
    ''' </summary>
    <Fact>
    Public Sub ContextMenuCutsAndDeletesLikeTheEditMenu()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    SelectItem(f.tsCmbSyntax, "C#")
                    Collect(f, "Sleep", "GetTickCount")
                    SelectNames(f.dgSelected, "GetTickCount")
                    f.cntMenuSelectedCopy.PerformClick()
                    Assert.Equal("[DllImport(""kernel32"")] public static extern int GetTickCount();", Clipboard.GetText(TextDataFormat.UnicodeText))
                    SelectNames(f.dgSelected, "Sleep")
                    f.cntMenuSelectedCut.PerformClick()
                    Assert.StartsWith("[DllImport(""kernel32"")] public static extern void Sleep(int dwMilliseconds);", Clipboard.GetText(TextDataFormat.UnicodeText))
                    Assert.Equal(New String() {"GetTickCount"}, Names(f.dgSelected))

                    SelectNames(f.dgSelected, "GetTickCount")
                    f.cntMenuSelectedDelete.PerformClick()
                    Assert.Empty(Names(f.dgSelected))
                    Assert.Same(f.mnuEditDelete.Image, f.cntMenuSelectedDelete.Image)
                End Sub)
    End Sub

    ''' <summary>
    ''' The list shows names in order, so row 1 is GetTickCount. The grid gets focus so that the
    ''' Delete key reaches it, and only that current row is removed.
    ''' </summary>
    <Fact>
    Public Sub DeleteKeyRemovesOnlyTheSelectedRows()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    Collect(f, "Sleep", "GetTickCount", "DebugBreak", "GetWindowRect")
                    f.dgSelected.Focus()
                    f.dgSelected.CurrentCell = f.dgSelected.Rows(1).Cells(0)
                    PressKey(f.dgSelected, Keys.Delete)
                    Assert.Equal(New String() {"DebugBreak", "GetWindowRect", "Sleep"}, Names(f.dgSelected))
                End Sub)
    End Sub

    ''' <summary>
    ''' A fresh temporary folder is set as the dialog's start, so the accepted save writes there,
    ''' named after the API and category. RunOnUi's timer answers two modal dialogs.
    ''' </summary>
    <Fact>
    Public Sub SaveAsExportsEveryEntryOfTheCategoryAsUtf16Text()
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "apiinfo-export-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sFolder)
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    SelectItem(f.tsCmbSyntax, "VB.NET")
                    f.SaveFileDialog1.InitialDirectory = sFolder
                    f.mnuFileSaveAs.PerformClick()
                    Assert.Equal(2, lfDialogs.Count)
                End Sub)
        Dim sFile As String = Path.Combine(sFolder, "Win32_Declarations.txt")
        Dim aBytes() As Byte = File.ReadAllBytes(sFile)
        ' FF FE is the UTF-16 little-endian byte order mark.
        Assert.Equal(New Byte() {&HFF, &HFE}, aBytes.Take(2))
        Dim sText As String = File.ReadAllText(sFile, System.Text.Encoding.Unicode)
        Assert.Contains("Declare Sub CopyMemory Lib ""kernel32"" Alias ""RtlMoveMemory"" (ByVal Destination As Integer, " & vbCrLf & " ByVal Source As Integer, " & vbCrLf, sText)
        Assert.Contains("Declare Function Polyline Lib ""gdi32"" (ByVal hdc As Integer, " & vbCrLf & " ByVal lppt() As POINT, ", sText)
        ' Splitting on "Declare " gives one more piece than there are matches, so subtracting one
        ' counts eleven declarations, every entry of the category.
        Assert.Equal(11, sText.Split(New String() {"Declare "}, StringSplitOptions.None).Length - 1)
        ' A space followed by a bare LF would mean a parameter break written without CR; every
        ' break must be CRLF.
        Assert.DoesNotContain(" " & vbLf, sText)
        Directory.Delete(sFolder, True)
    End Sub

    ''' <summary>
    ''' The About title comes from the language file with the product name; the product and
    ''' description checked afterwards are the program assembly's own attributes.
    ''' </summary>
    <Fact>
    Public Sub AboutBoxShowsVersionDescriptionAndTranslatedTitle()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    f.mnuHelpAbout.PerformClick()
                    Dim fAbout As frmAbout = lfDialogs.OfType(Of frmAbout).Single()
                    Assert.Equal("About " & Application.ProductName, fAbout.Text)
                    ' The version of the running program: under the tests, the runner's.
                    Assert.Equal("Version " & Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString, fAbout.lblVersion.Text)
                End Sub)
        Dim oProgram As Reflection.Assembly = GetType(frmMain).Assembly
        Assert.Equal("APIinfo", oProgram.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).Cast(Of Reflection.AssemblyProductAttribute).Single().Product)
        Assert.Equal("Lists the entries of API databases and writes them in the syntax of a chosen programming language.",
                     oProgram.GetCustomAttributes(GetType(Reflection.AssemblyDescriptionAttribute), False).Cast(Of Reflection.AssemblyDescriptionAttribute).Single().Description)
    End Sub

    <Fact>
    Public Sub HelpHandsTheShippedHelpFileToXdgOpen()
        ' The opener folder is put first on PATH, so a program there is found before the system's.
        ' The test reads the lines it wrote to opened.txt.
        Dim sOpener As String = Path.Combine(clsXml.GetPath(), "opener")
        Dim sOpened As String = Path.Combine(sOpener, "opened.txt")
        Dim sHelp As String = Path.Combine(clsXml.GetPath(), "apiinfo.chm")
        Dim sSearchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Deleted first so that lines from an earlier run cannot satisfy the wait; File.Delete
        ' does not fail on a missing file.
        File.Delete(sOpened)
        Environment.SetEnvironmentVariable("PATH", sOpener & Path.PathSeparator & sSearchPath)
        Try
            RunOnUi(Sub()
                        Dim f As frmMain = StartMain()
                        ' F1 reaches the form through PreProcessMessage, and the menu click is the
                        ' second way in. Two lines must appear, each the path of the shipped help
                        ' file.
                        PressKey(f, Keys.F1)
                        f.mnuHelpHelp.PerformClick()
                        WaitFor(Function() File.Exists(sOpened) AndAlso File.ReadAllLines(sOpened).Length = 2)
                    End Sub)
        Finally
            Environment.SetEnvironmentVariable("PATH", sSearchPath)
        End Try
        Assert.True(File.Exists(sHelp))
        Assert.Equal(New String() {sHelp, sHelp}, File.ReadAllLines(sOpened))
    End Sub

    <Fact>
    Public Sub ChoicesComeBackAtTheNextStart()
        ' Two rounds with opposite values, so that no default can pass both. The first start
        ' deletes the settings and makes the choices. The forms are closed when RunOnUi ends, and
        ' the second start keeps the saved file.
        For Each sChoice As String() In {New String() {"VB.NET", "Yes"}, New String() {"C#", "No"}}
            RunOnUi(Sub()
                        Dim f As frmMain = StartMain()
                        SelectItem(f.tsCmbSyntax, sChoice(0))
                        SelectItem(f.tsCmbResolve, sChoice(1))
                    End Sub)
            RunOnUi(Sub()
                        Dim f As frmMain = StartMain(bKeepSettings:=True)
                        Assert.Equal("Win32", f.tsCmbAPI.Text)
                        Assert.Equal(sChoice(0), f.tsCmbSyntax.Text)
                        Assert.Equal(sChoice(1), f.tsCmbResolve.Text)
                    End Sub)
        Next
    End Sub

    ''' <summary>
    ''' These texts must come from the language file, including the window title, which shows the
    ''' product name.
    ''' </summary>
    <Fact>
    Public Sub LanguageFileTextsReplaceTheDesignersTexts()
        RunOnUi(Sub()
                    Dim f As frmMain = StartMain()
                    Assert.Equal("Exports the entries of the chosen category to a text file", f.mnuFileSaveAs.ToolTipText)
                    Assert.Equal("Copies the selected entries to the clipboard", f.ToolTip1.GetToolTip(f.cmdSelCopy))
                    Assert.Equal("Also collects the structures and enumerations an entry uses", f.tsCmbResolve.ToolTipText)
                    Assert.Equal(Application.ProductName, f.Text)
                End Sub)
    End Sub
End Class
