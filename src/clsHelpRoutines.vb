' Shared helpers for listing resource folders and for text conversion. The three loaders each
' resolve a folder through clsXml.GetPath and return an empty list when that folder does not
' exist. The language and syntax loaders parse each XML file and keep only the files their classes
' accept. Html2Text strips HTML to plain text by first writing two-character escape placeholders
' such as backslash-r and backslash-t, then expanding them through ConvertAllCEscapeStrings as its
' last step. The other converters expand, remove or replace the same placeholders in different
' ways, and the Boolean pair stores flags as "1" and "0".
Imports System.Text.RegularExpressions

Public Class clsHelpRoutines

    Public Shared Function LoadAPIs() As List(Of String)
        Dim APIs As New List(Of String)
        Dim Directories() As IO.DirectoryInfo
        Dim Directory As IO.DirectoryInfo
        Dim sPath As String

        ' Each immediate subfolder name becomes one API entry; files in the folder and deeper
        ' levels are ignored.
        sPath = clsXml.GetPath("API")
        Directory = New IO.DirectoryInfo(sPath)
        If Directory.Exists Then
            Directories = Directory.GetDirectories()
            For Each Sub_Directory As IO.DirectoryInfo In Directories
                APIs.Add(Sub_Directory.Name)
            Next
        End If
        Return APIs
    End Function
    Public Shared Function LoadLanguages() As List(Of clsFileNameInfo)
        Dim Directory As IO.DirectoryInfo
        Dim Files() As IO.FileInfo
        Dim oLanguage As clsLanguage
        Dim Languages As List(Of clsFileNameInfo) = New List(Of clsFileNameInfo)
        Dim sName As String
        Dim sPath As String

        ' Each *.xml file goes through the full clsLanguage constructor, so its sections are
        ' parsed just to read the name, and files that fail validation are left out rather than
        ' raising an error.
        sPath = clsXml.GetPath(clsLanguage.sSUBDIR)
        Directory = New IO.DirectoryInfo(sPath)
        If Directory.Exists Then
            Files = Directory.GetFiles("*.xml")
            For Each File As IO.FileInfo In Files
                oLanguage = New clsLanguage(File.FullName)
                If oLanguage.ValidFile Then
                    sName = oLanguage.LanguageName
                    ' A valid file with no language name still gets a visible entry, e.g. de.xml
                    ' with an empty name is listed as UNKNOWN (de.xml).
                    If Len(sName) = 0 Then sName = "UNKNOWN (" & File.Name & ")"
                    ' Only the bare file name is stored with the display name, not the full path
                    ' used for loading.
                    Dim oFileNameInfo As clsFileNameInfo = New clsFileNameInfo(File.Name, sName)
                    Languages.Add(oFileNameInfo)
                End If
            Next
        End If
        Return Languages
    End Function
    Public Shared Function LoadSyntaxes() As List(Of clsFileNameInfo)
        Dim Directory As IO.DirectoryInfo
        Dim Files() As IO.FileInfo
        Dim sName As String
        Dim Syntaxes As List(Of clsFileNameInfo) = New List(Of clsFileNameInfo)
        Dim sPath As String

        ' Same pattern as LoadLanguages, but over the Syntax folder, using the syntax's Name for
        ' the display text.
        sPath = clsXml.GetPath("Syntax")
        Directory = New IO.DirectoryInfo(sPath)
        If Directory.Exists Then
            Files = Directory.GetFiles("*.xml")
            For Each File As IO.FileInfo In Files
                oSyntax = New clsSyntax(File.FullName)
                If oSyntax.ValidFile Then
                    sName = oSyntax.Name
                    If Len(sName) = 0 Then sName = "UNKNOWN (" & File.Name & ")"
                    Dim oFileNameInfo As clsFileNameInfo = New clsFileNameInfo(File.Name, sName)
                    Syntaxes.Add(oFileNameInfo)
                End If
            Next
        End If
        Return Syntaxes
    End Function
    ''' <summary>
    ''' Converts HTML to plain text using only regular expressions and string replacement; any
    ''' exception shows a message box and returns the input unchanged.
    ''' </summary>
    Public Shared Function Html2Text(ByVal HTML As String) As String
        Dim Text As String
        ' These are two-character text placeholders (a backslash and a letter), not control
        ' characters; tags are turned into them, and the final ConvertAllCEscapeStrings call
        ' expands \r to CRLF and \t to a tab.
        Const sCrLf As String = "\r"
        Const sTab As String = "\t"

        Try
            Text = HTML

            ' Source line breaks and tabs carry no layout in HTML, so CRLF and CR become spaces
            ' and tabs vanish; the breaks in the result come from tags below.
            Text = Text.Replace(vbCrLf, " ")
            Text = Text.Replace(vbCr, " ")
            Text = Text.Replace(vbTab, String.Empty)

            ' Remove multiple spaces
            Text = Regex.Replace(Text, "( )+", " ")

            ' Remove HEAD
            Text = Regex.Replace(Text, "<( )*head([^>])*>", "<head>", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(<( )*(/)( )*head( )*>)", "</head>", RegexOptions.IgnoreCase)
            ' The opening and closing tags were first normalised to bare <head> and </head> so
            ' this pattern can find them; .* is greedy, so everything from the first <head> to the
            ' last </head> is removed.
            Text = Regex.Replace(Text, "(<head>).*(</head>)", String.Empty, RegexOptions.IgnoreCase)

            ' Remove SCRIPT
            Text = Regex.Replace(Text, "<( )*script([^>])*>", "<script>", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(<( )*(/)( )*script( )*>)", "</script>", RegexOptions.IgnoreCase)
            ' Same normalise-then-remove steps for script blocks, so script bodies never reach the
            ' text.
            Text = Regex.Replace(Text, "(<script>).*(</script>)", String.Empty, RegexOptions.IgnoreCase)

            ' Remove STYLE
            Text = Regex.Replace(Text, "<( )*style([^>])*>", "<style>", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(<( )*(/)( )*style( )*>)", "</style>", RegexOptions.IgnoreCase)
            ' Style blocks are removed the same way, before the generic tag removal would leave
            ' their CSS text behind.
            Text = Regex.Replace(Text, "(<style>).*(</style>)", String.Empty, RegexOptions.IgnoreCase)

            ' insert tabs in spaces of <td> tags
            Text = Regex.Replace(Text, "<( )*td([^>])*>", sTab, RegexOptions.IgnoreCase)

            ' insert line breaks in places of <BR> and <LI> tags
            Text = Regex.Replace(Text, "<( )*br( )*>", sCrLf, RegexOptions.IgnoreCase)
            ' Each <br> or <li> leaves one \r placeholder, so "a<br>b" ends as a, CRLF, b after
            ' the final expansion.
            Text = Regex.Replace(Text, "<( )*li( )*>", sCrLf, RegexOptions.IgnoreCase)

            ' insert line paragraphs (double line breaks) in place if <P>, <DIV> and <TR> tags
            Text = Regex.Replace(Text, "<( )*div([^>])*>", sCrLf & sCrLf, RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "<( )*tr([^>])*>", sCrLf & sCrLf, RegexOptions.IgnoreCase)
            ' <div>, <tr> and <p> tags each leave two placeholders, giving a blank line; these run
            ' before the catch-all tag removal, which would otherwise delete them without a trace.
            Text = Regex.Replace(Text, "<( )*p([^>])*>", sCrLf & sCrLf, RegexOptions.IgnoreCase)

            ' Remove remaining tags like <a>, links, images, comments etc - anything that's enclosed inside < >
            Text = Regex.Replace(Text, "<[^>]*>", String.Empty, RegexOptions.IgnoreCase)

            ' Replace special characters:
            Text = Regex.Replace(Text, " ", " ", RegexOptions.IgnoreCase)

            ' Entities are decoded only after all tags are stripped, so an encoded &lt;b&gt;
            ' survives as the literal text <b> instead of being removed as a tag.
            Text = Regex.Replace(Text, "&bull;", " * ", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "&lsaquo;", "<", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "&rsaquo;", ">", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "&trade;", "(tm)", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "&frasl;", "/", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "&lt;", "<", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "&gt;", ">", RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "&copy;", "(c)", RegexOptions.IgnoreCase)
            ' After these named entities, the following pattern deletes any other entity with two
            ' to six characters between & and ;, e.g. &hellip; disappears entirely.
            Text = Regex.Replace(Text, "&reg;", "(r)", RegexOptions.IgnoreCase)

            ' Remove all others.
            Text = Regex.Replace(Text, "&(.{2,6});", String.Empty, RegexOptions.IgnoreCase)

            ' make line breaking consistent
            Text = Text.Replace(vbCrLf, vbCr)

            ' Remove extra line breaks and tabs:
            ' replace over 2 breaks with 2 and over 4 tabs with 4.
            ' Prepare first to remove any whitespaces in between
            ' the escaped characters and remove redundant tabs in between line breaks
            Text = Regex.Replace(Text, "(" & sCrLf & ")( )+(" & sCrLf & ")", sCrLf & sCrLf, RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(" & sTab & ")( )+(" & sTab & ")", sTab & sTab, RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(" & sTab & ")( )+(" & sCrLf & ")", sTab & sCrLf, RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(" & sCrLf & ")( )+(" & sTab & ")", sCrLf & sTab, RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(" & sCrLf & ")(" & sTab & ")+(" & sCrLf & ")", sCrLf & sCrLf, RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "(" & sCrLf & ")(" & sTab & ")+", sCrLf & sTab, RegexOptions.IgnoreCase)

            Dim multipleBreaks As String = vbCr & vbCr & vbCr
            Dim multipleTabs As String = vbTab & vbTab & vbTab & vbTab & vbTab
            For i As Integer = 0 To Text.Length - 1
                Text = Text.Replace(multipleBreaks, vbCr & vbCr)
                Text = Text.Replace(multipleTabs, vbTab & vbTab & vbTab & vbTab)
                multipleBreaks += vbCr
                multipleTabs += vbTab
            Next

            'added 2017/09/04
            Text = ConvertAllCEscapeStrings(Text)

            ' The returned text has real CRLF and tab characters where the \r and \t placeholders
            ' stood.
            Return Text
        Catch
            ' Any failure reports a generic message and falls back to the unconverted HTML rather
            ' than a partial result.
            MessageBox.Show("Error")
            Return HTML
        End Try
    End Function
    ''' <summary>
    ''' Maps one placeholder token to its control character; any other input, including an empty
    ''' string, is returned unchanged. Unlike ConvertAllCEscapeStrings, \r stays a lone CR and \f
    ''' becomes a lone LF here.
    ''' </summary>
    Public Shared Function ConvertCEscapeSequenceToString(ByVal sPlaceholder As String) As String
        Dim sString As String

        Select Case sPlaceholder
            Case "\t" ' \t Tab. 
                sString = vbTab
            Case "\n" ' \n Newline. 
                sString = vbCrLf
            Case "\r" ' \r Carriage return. 
                sString = vbCr
            Case "\f" ' \f Form feed. 
                sString = vbLf
            Case Else
                sString = sPlaceholder
        End Select
        Return sString
    End Function
    ''' <summary>
    ''' Expands every placeholder wherever it occurs, so any backslash followed by t, n, r or f is
    ''' converted, not only the ones written by Html2Text.
    ''' </summary>
    Public Shared Function ConvertAllCEscapeStrings(ByVal sUnconvertedString As String) As String
        ConvertAllCEscapeStrings = sUnconvertedString

        ConvertAllCEscapeStrings = ConvertAllCEscapeStrings.Replace("\t", vbTab)
        ConvertAllCEscapeStrings = ConvertAllCEscapeStrings.Replace("\n", vbCrLf)
        ' The two-character pairs are replaced before the single \r and \f, so "a\r\fb" yields one
        ' CRLF between a and b instead of two.
        ConvertAllCEscapeStrings = ConvertAllCEscapeStrings.Replace("\r\f", vbCrLf)
        ConvertAllCEscapeStrings = ConvertAllCEscapeStrings.Replace("\f\r", vbCrLf)
        ConvertAllCEscapeStrings = ConvertAllCEscapeStrings.Replace("\r", vbCrLf)
        ConvertAllCEscapeStrings = ConvertAllCEscapeStrings.Replace("\f", vbCrLf)
    End Function
    ''' <summary>
    ''' HTML variant: each break becomes a &lt;br&gt; tag followed by a real break, so it shows both
    ''' when rendered and in the source, and \t becomes a single space.
    ''' </summary>
    Public Shared Function ConvertAllCEscapeStringsHTML(ByVal sUnconvertedString As String) As String
        ConvertAllCEscapeStringsHTML = sUnconvertedString

        ConvertAllCEscapeStringsHTML = ConvertAllCEscapeStringsHTML.Replace("\t", " ")
        ConvertAllCEscapeStringsHTML = ConvertAllCEscapeStringsHTML.Replace("\n", "<br>" & vbCrLf)
        ConvertAllCEscapeStringsHTML = ConvertAllCEscapeStringsHTML.Replace("\r\f", "<br>" & vbCrLf)
        ConvertAllCEscapeStringsHTML = ConvertAllCEscapeStringsHTML.Replace("\f\r", "<br>" & vbCrLf)
        ' A lone \r or \f keeps its own single character after the <br> rather than a CRLF.
        ConvertAllCEscapeStringsHTML = ConvertAllCEscapeStringsHTML.Replace("\r", "<br>" & vbCr)
        ConvertAllCEscapeStringsHTML = ConvertAllCEscapeStringsHTML.Replace("\f", "<br>" & vbLf)
    End Function

    ''' <summary>
    ''' Deletes the placeholders outright; pairs need no special order because removing each half
    ''' removes the pair, e.g. "a\r\fb" becomes "ab".
    ''' </summary>
    Public Shared Function ConvertAllCEscapeStringsEmpty(ByVal sUnconvertedString As String) As String
        ConvertAllCEscapeStringsEmpty = sUnconvertedString

        ConvertAllCEscapeStringsEmpty = ConvertAllCEscapeStringsEmpty.Replace("\t", "")
        ConvertAllCEscapeStringsEmpty = ConvertAllCEscapeStringsEmpty.Replace("\n", "")
        ConvertAllCEscapeStringsEmpty = ConvertAllCEscapeStringsEmpty.Replace("\r", "")
        ConvertAllCEscapeStringsEmpty = ConvertAllCEscapeStringsEmpty.Replace("\f", "")
    End Function
    ''' <summary>
    ''' Replaces every line-break placeholder with a caller-chosen sequence; pairs go first so
    ''' "\r\f" yields one copy of the sequence, and \t is left untouched.
    ''' </summary>
    Public Shared Function AlternateCLineBreak(ByVal sUnconvertedString As String, ByVal sNewLineBreakSequence As String) As String

        AlternateCLineBreak = sUnconvertedString

        AlternateCLineBreak = AlternateCLineBreak.Replace("\r\f", sNewLineBreakSequence)
        AlternateCLineBreak = AlternateCLineBreak.Replace("\f\r", sNewLineBreakSequence)
        AlternateCLineBreak = AlternateCLineBreak.Replace("\r", sNewLineBreakSequence)
        AlternateCLineBreak = AlternateCLineBreak.Replace("\f", sNewLineBreakSequence)
        AlternateCLineBreak = AlternateCLineBreak.Replace("\n", sNewLineBreakSequence)
    End Function
    ''' <summary>
    ''' Same order as AlternateCLineBreak with a single space, e.g. "a\r\fb" becomes "a b"; tab
    ''' placeholders are kept.
    ''' </summary>
    Public Shared Function ConvertCLineBreakToSpace(ByVal sUnconvertedString As String) As String

        ConvertCLineBreakToSpace = sUnconvertedString

        ConvertCLineBreakToSpace = ConvertCLineBreakToSpace.Replace("\r\f", " ")
        ConvertCLineBreakToSpace = ConvertCLineBreakToSpace.Replace("\f\r", " ")
        ConvertCLineBreakToSpace = ConvertCLineBreakToSpace.Replace("\r", " ")
        ConvertCLineBreakToSpace = ConvertCLineBreakToSpace.Replace("\f", " ")
        ConvertCLineBreakToSpace = ConvertCLineBreakToSpace.Replace("\n", " ")
    End Function

    ''' <summary>
    ''' Writes flags as "1" or "0", both of which StringToBool reads back to the same value.
    ''' </summary>
    Public Shared Function BoolToString(ByVal value As Boolean) As String
        If value Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    Public Shared Function StringToBool(ByVal value As String) As Boolean
        ' Input is trimmed and upper-cased before matching, so " false " gives False and "True"
        ' gives True.
        Select Case UCase(Trim(value))
            Case "", "0", "FALSE"
                Return False
            Case "TRUE"
                Return True
            Case Else
                ' Any other numeric text counts as True, e.g. "-1" or "2", while non-numeric text
                ' such as "yes" gives False.
                If IsNumeric(value) Then
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function
End Class
