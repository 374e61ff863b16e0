Imports System.Xml

''' <summary>
''' clsAPI's four converters across their branches, in the shipped VB.NET syntax.
''' </summary>
Public Class ConverterTests
    ''' <summary>
    ''' Parses the fragment and hands back its root element, so each test's XML is itself the entry
    ''' node a converter receives; malformed XML makes LoadXml throw before any converter runs.
    ''' </summary>
    Private Shared Function Node(ByVal sXml As String) As XmlNode
        Dim oDoc As New XmlDocument
        oDoc.LoadXml(sXml)
        Return oDoc.DocumentElement
    End Function

    ''' <summary>
    ''' oConverter picks one of clsAPI's catalogs (Declarations, Constants, Structures,
    ''' Enumerations), and bText chooses Convert2Text over Convert2HTML. The VB.NET syntax is placed
    ''' in the global oSyntax before the catalog is built, since the converters render in the
    ''' current syntax.
    ''' </summary>
    Private Shared Function Convert(ByVal oConverter As Func(Of clsAPI, CodeConverter), ByVal sXml As String, ByVal bText As Boolean, ByVal bLineBreaks As Boolean) As String
        ' Declared outside the lambda so that the value written on the UI thread can be returned
        ' here; if the action throws, RunOnUi rethrows and nothing is returned.
        Dim sResult As String = Nothing
        RunOnUi(Sub()
                    oSyntax = New clsSyntax("VBNET.xml")
                    Dim oCatalog As CodeConverter = oConverter(New clsAPI("Win32"))
                    If bText Then
                        sResult = oCatalog.Convert2Text(Node(sXml), bLineBreaks)
                    Else
                        sResult = oCatalog.Convert2HTML(Node(sXml), bLineBreaks)
                    End If
                End Sub)
        Return sResult
    End Function

    ''' <summary>
    ''' Each case isolates one rule. With no entry attribute there is no Alias; a type attribute
    ''' makes it a Function with As. In the last case, ref gives ByRef, out gives &lt;Out()&gt; and
    ''' ByRef even without ref (f), and arr puts () after the name. Int32 and int become Integer,
    ''' Int16 becomes Short. With line breaks, every parameter after the first starts a new line as
    ''' ", " + CRLF + " ", and the declaration ends in CRLF. %PUBLIC_PRIVATE% stays unreplaced.
    ''' </summary>
    <Theory>
    <InlineData("<dec name='DebugBreak' lib='kernel32'/>",
                "%PUBLIC_PRIVATE% Declare Sub DebugBreak Lib ""kernel32"" ()" & vbCrLf)>
    <InlineData("<dec name='Tick' lib='kernel32' entry='GetTickCount' type='int32'/>",
                "%PUBLIC_PRIVATE% Declare Function Tick Lib ""kernel32"" Alias ""GetTickCount"" () As Integer" & vbCrLf)>
    <InlineData("<dec name='Move' lib='kernel32' entry='RtlMoveMemory'><par name='d' type='Int32'/></dec>",
                "%PUBLIC_PRIVATE% Declare Sub Move Lib ""kernel32"" Alias ""RtlMoveMemory"" (ByVal d As Integer)" & vbCrLf)>
    <InlineData("<dec name='F' lib='l' type='Int32'><par name='a' type='int'/><par name='b' type='RECT' ref='1'/>" &
                "<par name='c' type='Int16' out='1' ref='1'/><par name='d' type='POINT' arr='1'/>" &
                "<par name='e' type='String' arr='1' ref='1'/><par name='f' type='Double' arr='1' out='1'/></dec>",
                "%PUBLIC_PRIVATE% Declare Function F Lib ""l"" (ByVal a As Integer, " & vbCrLf & " ByRef b As RECT, " & vbCrLf &
                " <Out()> ByRef c As Short, " & vbCrLf & " ByVal d() As POINT, " & vbCrLf & " ByRef e() As String, " & vbCrLf &
                " <Out()> ByRef f() As Double) As Integer" & vbCrLf)>
    Public Sub DeclarationsTakeSubOrFunctionEntryPointAndEachParameterKind(ByVal sXml As String, ByVal sExpected As String)
        Assert.Equal(sExpected, Convert(Function(o) o.Declarations, sXml, True, True))
    End Sub

    ''' <summary>
    ''' Goes through Convert2HTML with bLineBreaks off: the parameters are joined by a plain ", ",
    ''' and there is neither a &lt;br&gt; nor a trailing break.
    ''' </summary>
    <Fact>
    Public Sub DeclarationWithoutLineBreaksStaysOnOneLine()
        Assert.Equal("%PUBLIC_PRIVATE% Declare Function F Lib ""l"" (ByVal a As Integer, ByRef b As RECT) As Integer",
                     Convert(Function(o) o.Declarations, "<dec name='F' lib='l' type='Int32'><par name='a' type='Int32'/><par name='b' type='RECT' ref='1'/></dec>", False, False))
    End Sub

    ''' <summary>
    ''' or='1' and and='1' append " Or " or " And " after the value, each followed by a break.
    ''' sizeof wraps the name in Marshal.SizeOf(GetType(...)). So A, B, RECT give "A Or ", "B And ",
    ''' "Marshal.SizeOf(GetType(RECT))", with no break after the last.
    ''' </summary>
    <Fact>
    Public Sub ConstantJoinsItsPartsWithOrAndSizeOfAndBreaks()
        Assert.Equal("%PUBLIC_PRIVATE% Const C As Integer = A Or " & vbCrLf & "B And " & vbCrLf & "Marshal.SizeOf(GetType(RECT))",
                     Convert(Function(o) o.Constants, "<const name='C' type='Int32'><val or='1' and='1'>A</val><val and='1'>B</val><val sizeof='1'>RECT</val></const>", True, True))
    End Sub

    ''' <summary>
    ''' A rem becomes a " ' first" line after its member. A String with a length and no arr gets
    ''' ByValTStr with that SizeConst, and length 0 gives a plain String. Any type with length and
    ''' arr gets ByValArray and () after the name. Every line starts with one space.
    ''' </summary>
    <Fact>
    Public Sub StructureWritesRemarksFixedLengthStringsAndArrays()
        Assert.Equal("%PUBLIC_PRIVATE% Structure S" & vbCrLf &
                     " Public a As Integer" & vbCrLf &
                     " ' first" & vbCrLf &
                     " <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public b As String" & vbCrLf &
                     " Public c As String" & vbCrLf &
                     " <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public d() As POINT" & vbCrLf &
                     " <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> Public e() As String" & vbCrLf &
                     " End Structure",
                     Convert(Function(o) o.Structures, "<struct name='S'><var name='a' type='Int32' rem='first'/><var name='b' type='String' length='260'/>" &
                             "<var name='c' type='String' length='0'/><var name='d' type='POINT' length='2' arr='1'/>" &
                             "<var name='e' type='String' length='8' arr='1'/></struct>", True, True))
    End Sub

    ''' <summary>
    ''' Int16 gives "As Short"; each value is written as " Name = value" on its own line, the last
    ''' one included, before " End Enum".
    ''' </summary>
    <Fact>
    Public Sub EnumerationClosesWithItsLastEntry()
        Assert.Equal("%PUBLIC_PRIVATE% Enum E As Short" & vbCrLf & " A = 0" & vbCrLf & " B = 1" & vbCrLf & " C = 2" & vbCrLf & " End Enum",
                     Convert(Function(o) o.Enumerations, "<enum name='E' type='Int16'><val name='A'>0</val><val name='B'>1</val><val name='C'>2</val></enum>", True, True))
    End Sub

    ''' <summary>
    ''' Called as a Shared method, it still needs oSyntax for the internal word. The first true flag
    ''' wins in the order public, private, internal; VB.NET's internal word is Friend. With all
    ''' flags false, the placeholder and the spaces around it vanish, leaving "X".
    ''' </summary>
    <Fact>
    Public Sub VisibilityPrefersPublicThenPrivateThenInternal()
        RunOnUi(Sub()
                    oSyntax = New clsSyntax("VBNET.xml")
                    Assert.Equal("Public X", clsAPI.SetPublicPrivate(" %PUBLIC_PRIVATE% X", True, True, True))
                    Assert.Equal("Private X", clsAPI.SetPublicPrivate(" %PUBLIC_PRIVATE% X", False, True, True))
                    Assert.Equal("Friend X", clsAPI.SetPublicPrivate(" %PUBLIC_PRIVATE% X", False, False, True))
                    Assert.Equal("X", clsAPI.SetPublicPrivate(" %PUBLIC_PRIVATE% X", False, False, False))
                End Sub)
    End Sub
End Class
