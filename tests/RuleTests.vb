Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The rules under the jobs: file checks, settings, conversions, language and syntax files.
''' </summary>
Public Class RuleTests
    ''' <summary>
    ''' Each call makes its own uniquely named folder, so files of the same name in different tests
    ''' never meet.
    ''' </summary>
    Private Shared Function TempFile(ByVal sName As String, ByVal sXml As String) As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "apiinfo-files-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sFolder)
        Dim sFile As String = Path.Combine(sFolder, sName)
        File.WriteAllText(sFile, sXml)
        Return sFile
    End Function

    <Fact>
    Public Sub XmlFileNeedsVersionIdentifierAndFile()
        RunOnUi(Sub()
                    Dim sGood As String = TempFile("good.xml", "<apiinfo version='1.0' api='Constants'/>")
                    Dim sFolder As String = Path.GetDirectoryName(sGood)
                    File.WriteAllText(Path.Combine(sFolder, "version.xml"), "<apiinfo version='2.0' api='constants'/>")
                    File.WriteAllText(Path.Combine(sFolder, "other.xml"), "<apiinfo version='1.0' api='structures'/>")

                    ' The file says 'Constants' and the check asks for 'constants', so the value
                    ' is compared without case. A missing file is invalid with no dialog. A wrong
                    ' version or a wrong api value is invalid and shows a dialog each, two in all.
                    Assert.True(New clsXml(sFolder, "good.xml", "1.0", "api", "constants", True).ValidFile)
                    Assert.Empty(lfDialogs)
                    Assert.False(New clsXml(sFolder, "missing.xml", "1.0", "api", "constants", True).ValidFile)
                    Assert.Empty(lfDialogs)
                    Assert.False(New clsXml(sFolder, "version.xml", "1.0", "api", "constants", True).ValidFile)
                    Assert.False(New clsXml(sFolder, "other.xml", "1.0", "api", "constants", True).ValidFile)
                    Assert.Equal(2, lfDialogs.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreWrittenAndReadBack()
        RunOnUi(Sub()
                    ' Without a settings file, a new clsSettings is not valid and reads the syntax
                    ' as "".
                    File.Delete(Path.Combine(clsXml.GetSettingsPath(), "settings.xml"))
                    Dim oSettings As New clsSettings
                    Assert.False(oSettings.ValidFile)
                    Assert.Equal("", oSettings.Syntax)

                    ' The & and < in the name must survive writing to XML and reading back
                    ' unchanged.
                    oSettings.APIName = "Win32 & <COM>"
                    oSettings.Language = "en.xml"
                    oSettings.Syntax = "VBNET.xml"
                    oSettings.ResolveDependencies = True
                    oSettings.Save()

                    Dim oRead As New clsSettings
                    Assert.Equal({"Win32 & <COM>", "en.xml", "VBNET.xml"}, {oRead.APIName, oRead.Language, oRead.Syntax})
                    Assert.True(oRead.ResolveDependencies)
                End Sub)
    End Sub

    ''' <summary>
    ''' The head and its title are dropped. The &lt;br&gt; followed by CRLF and a tab yields one
    ''' CRLF and a space before b. &amp;lt; and &amp;gt; become &lt; and &gt;, and &amp;nbsp; leaves
    ''' nothing, giving "b&lt;c&gt;d".
    ''' </summary>
    <Fact>
    Public Sub Html2TextDropsHeadTagsAndEntitiesAndBreaksLinesOnce()
        Assert.Equal("a," & vbCrLf & " b<c>d",
                     clsHelpRoutines.Html2Text("<html><head><title>T</title></head><body>a,<br>" & vbCrLf & vbTab & "b&lt;c&gt;&nbsp;d</body></html>"))
    End Sub

    ''' <summary>
    ''' Blank text, 0 and false (trimmed) give False; True and any nonzero number such as 2 give
    ''' True; yes gives False.
    ''' </summary>
    <Theory>
    <InlineData("", False)>
    <InlineData("0", False)>
    <InlineData(" false ", False)>
    <InlineData("True", True)>
    <InlineData("2", True)>
    <InlineData("yes", False)>
    Public Sub StringToBoolReadsNumbersAndTrueFalse(ByVal sValue As String, ByVal bExpected As Boolean)
        Assert.Equal(bExpected, clsHelpRoutines.StringToBool(sValue))
    End Sub

    <Fact>
    Public Sub EscapesTurnIntoBreaksTabsOrTheGivenSequence()
        ' \r\f together make a single CRLF, \n makes another, and \t a tab. In HTML, \f\r becomes
        ' "<br>" plus CRLF and \t becomes a space. AlternateCLineBreak puts "; " in place of both
        ' \f\r and \n.
        Assert.Equal("a" & vbCrLf & "b" & vbTab & "c" & vbCrLf & "d", clsHelpRoutines.ConvertAllCEscapeStrings("a\r\fb\tc\nd"))
        Assert.Equal("a<br>" & vbCrLf & "b c", clsHelpRoutines.ConvertAllCEscapeStringsHTML("a\f\rb\tc"))
        Assert.Equal("a; b; c", clsHelpRoutines.AlternateCLineBreak("a\f\rb\nc", "; "))
    End Sub

    <Fact>
    Public Sub LanguageFileIsChosenByCultureAndLooksUpWithoutCase()
        RunOnUi(Sub()
                    Dim oCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                    Try
                        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                        ' en-GB finds en.xml, while de-DE has no file and gives "".
                        Assert.Equal("en.xml", clsLanguage.GetLanguageFile())
                        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                        Assert.Equal("", clsLanguage.GetLanguageFile())
                    Finally
                        Threading.Thread.CurrentThread.CurrentCulture = oCulture
                    End Try

                    Dim oLanguage As New clsLanguage("en.xml")
                    Assert.Equal("English", oLanguage.LanguageName)
                    ' Both the section and the key are looked up without case. The key " " yields
                    ' the window title, and a missing key gives Nothing.
                    Assert.Equal("Yes", oLanguage.GetText("FRMMAIN", "tscmbresolve_yes"))
                    Assert.Equal("Exits " & Application.ProductName, oLanguage.GetToolTip("frmMain", "mnuFileExit"))
                    Assert.Equal(Application.ProductName, oLanguage.GetText("frmMain", " "))
                    Assert.Null(oLanguage.GetText("frmMain", "missing"))

                    Assert.False(New clsLanguage(TempFile("xx.xml", "<apiinfo version='1.0' language='None'/>")).ValidFile)
                End Sub)
    End Sub

    <Fact>
    Public Sub SyntaxReadsItsCharset()
        RunOnUi(Sub()
                    Dim oCSharp As New clsSyntax("CSharp.xml")
                    ' Charset is read from the syntax file, "" where it is absent. clsSyntax takes
                    ' a full path as well as a shipped file name.
                    Assert.Equal("ANSI", New clsSyntax("VBNET.xml").Charset)
                    Assert.Equal({"C#", "Unicode"}, {oCSharp.Name, oCSharp.Charset})
                    Dim oPlain As New clsSyntax(TempFile("plain.xml", "<apiinfo version='1.0' proglang='Plain'/>"))
                    Assert.Equal("Plain", oPlain.Name)
                    Assert.Equal("", oPlain.Charset)
                End Sub)
    End Sub
End Class
