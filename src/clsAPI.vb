' Turns XML descriptions of API constants, declarations, enumerations and structures into
' formatted source text. clsAPI builds one directory path and gives it to four nested readers,
' each of which passes its own file name, version and root descriptor to clsXml. Every reader
' implements CodeConverter in the same way: Convert2HTML fills %TOKEN% placeholders in templates
' taken from oSyntax, Convert2Text runs that result through Html2Text, and a by-name overload
' finds the node under RootNode first. The shared helpers GetVariableType and SetPublicPrivate map
' type names and access keywords onto the current oSyntax definitions.
Imports System.Xml
Imports System.IO


Public Class clsAPI
#Region "Variables"

    ''' <summary>
    ''' The four readers are created once in New, all from the same complete path, and are exposed
    ''' only through the read-only properties below.
    ''' </summary>
    Private oDeclarations As clsDeclarations
    Private oConstants As clsConstants
    Private oEnumerations As clsEnumerations
    Private oStructures As clsStructures

    ''' <summary>
    ''' Name of the subfolder passed to clsXml.GetPath; the constructor's sPath is combined beneath
    ''' whatever that call returns.
    ''' </summary>
    Public Const sAPI_DIRECTORY As String = "API"
#End Region

#Region "Properties"
    Public ReadOnly Property Constants() As clsConstants
        Get
            Return Me.oConstants
        End Get
    End Property

    Public ReadOnly Property Declarations() As clsDeclarations
        Get
            Return Me.oDeclarations
        End Get
    End Property

    Public ReadOnly Property Enumerations() As clsEnumerations
        Get
            Return Me.oEnumerations
        End Get
    End Property

    Public ReadOnly Property Structures() As clsStructures
        Get
            Return Me.oStructures
        End Get
    End Property
#End Region

#Region "Functions"
    Public Sub New(ByVal sPath As String)
        ' For example, sPath "Win32" gives Path.Combine(GetPath("API"), "Win32"), and each reader
        ' then adds its own file name, such as constants.xml.
        Dim sCompletePath As String = System.IO.Path.Combine(clsXml.GetPath(APIinfo.clsAPI.sAPI_DIRECTORY), sPath)

        Me.oConstants = New clsConstants(sCompletePath)
        Me.oDeclarations = New clsDeclarations(sCompletePath)
        Me.oEnumerations = New clsEnumerations(sCompletePath)
        Me.oStructures = New clsStructures(sCompletePath)
    End Sub

    ''' <summary>
    ''' The match ignores case because the name is upper-cased first, so "int32" and "Int32" both
    ''' map to Definitions.Int32. Any other name, including "", is returned unchanged with its
    ''' original casing, so "HWND" stays "HWND". VariableType must not be Nothing, since
    ''' ToUpperInvariant is called on it.
    ''' </summary>
    Public Shared Function GetVariableType(ByVal VariableType As String) As String
        Select Case VariableType.ToUpperInvariant
            Case "INT"
                Return oSyntax.Definitions.Int
            Case "INT16"
                Return oSyntax.Definitions.Int16
            Case "INT32"
                Return oSyntax.Definitions.Int32
            Case "SINGLE"
                Return oSyntax.Definitions.Single
            Case "DOUBLE"
                Return oSyntax.Definitions.Double
            Case "STRING"
                Return oSyntax.Definitions.String
            Case Else
                Return VariableType
        End Select
    End Function

    ''' <summary>
    ''' The flags are checked in priority order Public, Private, Internal, so only the first one
    ''' that is set is used. With none set, the token becomes "" and Trim removes the leading gap:
    ''' "%PUBLIC_PRIVATE% Const X" becomes "Const X". A token in the middle of the string would
    ''' leave a double space, because Trim only works on the ends.
    ''' </summary>
    Public Shared Function SetPublicPrivate(ByVal sAPIstring As String, ByVal bPublic As Boolean, ByVal bPrivate As Boolean, ByVal bInternal As Boolean) As String
        Dim sRetVal As String
        Dim sText As String

        If bPublic Then
            sText = oSyntax.Definitions.Public
        ElseIf bPrivate Then
            sText = oSyntax.Definitions.Private
        ElseIf bInternal Then
            sText = oSyntax.Definitions.Internal
        Else
            sText = ""
        End If

        sRetVal = sAPIstring.Replace("%PUBLIC_PRIVATE%", sText).Trim
        Return sRetVal
    End Function
    ''' <summary>
    ''' The values are stored as a Byte: Constant 0, Declaration 1, Enumeration 2, Structure 3
    ''' (bracketed because Structure is a keyword), and UNKNOWN 255.
    ''' </summary>
    Public Enum APITypeConstants As Byte
        Constant
        Declaration
        Enumeration
        [Structure]
        UNKNOWN = Byte.MaxValue
    End Enum
#End Region

#Region "Classes"
    ''' <summary>
    ''' Renders one "const" node. The children of the node are joined into the %VALUE% of the
    ''' oSyntax.Declarations.Constant template.
    ''' </summary>
    Public Class clsConstants
        Inherits clsXml
        Implements CodeConverter

#Region "Variables"
        'XML TAGS and XML Values
        Private Const sROOT_NODE_DESCRIPTOR_NAME As String = "api"
        Private Const sROOT_NODE_DESCRIPTOR_VALUE As String = "constants"

        'File name
        Private Const sFILE_NAME As String = "constants.xml"

        'File version
        Private Const sVERSION As String = "1.0"

        'Constants for xml
        Public Const sMAIN_TAG As String = "const"

#End Region

#Region "Functions"
        'Constructor
        Public Sub New(ByVal sPath As String)
            ' The root descriptor pair "api"/"constants", the file name and the version all go to
            ' clsXml, which handles the file itself.
            MyBase.New(sPath, sFILE_NAME, sVERSION, sROOT_NODE_DESCRIPTOR_NAME, sROOT_NODE_DESCRIPTOR_VALUE)
        End Sub

        ' code to convert an api string to text
        Public Function Convert2HTML(ByVal oXmlNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2HTML
            ' Stays "" when the node is Nothing, but it still passes through
            ' ConvertAllCEscapeStrings at the end.
            Dim sRetVal As String = ""
            Dim oXmlNodeValue As XmlNode
            Dim iCount As Int32

            If Not oXmlNode Is Nothing Then
                Dim sName As String = clsXml.GetAttributeValue(oXmlNode, "name", "")
                Dim sType As String = clsXml.GetAttributeValue(oXmlNode, "type", "")

                ' A type attribute that is missing yields "", and GetVariableType returns ""
                ' unchanged for it.
                sType = clsAPI.GetVariableType(sType)
                sRetVal = oSyntax.Declarations.Constant
                sRetVal = Replace(sRetVal, "%VAR_NAME%", sName)
                sRetVal = Replace(sRetVal, "%VAR_TYPE%", sType)

                ' ChildNodes counts every child node, not only elements, so a bare text child also
                ' adds its InnerText as a part.
                iCount = oXmlNode.ChildNodes.Count
                Dim sValueString As String = ""
                Dim sXmlNodeValue As String
                Dim i As Int32

                'loop from 0 to iCount - 1
                For i = 0 To iCount - 1
                    oXmlNodeValue = oXmlNode.ChildNodes(i)
                    sXmlNodeValue = oXmlNodeValue.InnerText

                    ' A child marked sizeof="1" has its text placed in the SizeOf template; any
                    ' other value, or no attribute, inserts the text as it is.
                    If clsXml.GetAttributeValue(oXmlNodeValue, "sizeof", "0") = "1" Then
                        sValueString = sValueString & oSyntax.Definitions.SizeOf.Replace("%VAR_NAME%", sXmlNodeValue)
                    Else
                        sValueString = sValueString & sXmlNodeValue
                    End If

                    ' The operator is added after this part, which joins it to the next child. If
                    ' both "or" and "and" are "1", only Logic_Or is used.
                    If clsXml.GetAttributeValue(oXmlNodeValue, "or", "0") = "1" Then
                        sValueString = sValueString & oSyntax.Definitions.Logic_Or
                    ElseIf clsXml.GetAttributeValue(oXmlNodeValue, "and", "0") = "1" Then
                        sValueString = sValueString & oSyntax.Definitions.Logic_And
                    End If

                    ' Breaks go only between parts, never after the last one, so three children
                    ' give two breaks.
                    If bLineBreaks AndAlso i < iCount - 1 Then
                        sValueString = sValueString & oSyntax.Definitions.Line_Break_End & vbCrLf & "<br>" & oSyntax.Definitions.Line_Break_Start
                    End If
                Next

                ' %VALUE% is filled last, after name and type, so placeholder-like text inside a
                ' value is not expanded again.
                sRetVal = Replace(sRetVal, "%VALUE%", sValueString)
            End If

            sRetVal = clsHelpRoutines.ConvertAllCEscapeStrings(sRetVal)
            Return sRetVal
        End Function

        Public Function Convert2Text(ByVal oXmlNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2Text
            ' The text form is always built from the HTML form, so both carry the same content.
            Dim sRetVal As String = clsHelpRoutines.Html2Text(Convert2HTML(oXmlNode, bLineBreaks))
            Return sRetVal
        End Function

        Public Function Convert2Text(ByVal sName As String, ByVal bLineBreaks As Boolean) As String
            Dim oXmlNode As XmlNode
            ' The lookup uses the "const" tag and the given name. Whatever GetNodeByTag returns
            ' goes straight to Convert2HTML, which returns "" for Nothing.
            oXmlNode = clsXml.GetNodeByTag(RootNode, sMAIN_TAG, sName)

            Return Convert2Text(oXmlNode, bLineBreaks)
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Renders one "dec" node as a Sub or Function declaration, with or without an entry point,
    ''' plus its parameter list.
    ''' </summary>
    Public Class clsDeclarations
        Inherits clsXml
        Implements CodeConverter


#Region "Variables"
        'XML TAGS and XML Values
        Private Const sROOT_NODE_DESCRIPTOR_NAME As String = "api"
        Private Const sROOT_NODE_DESCRIPTOR_VALUE As String = "declarations"

        'File name
        Private Const sFILE_NAME As String = "declarations.xml"

        'File version
        Private Const sVERSION As String = "1.0"

        'Constants for xml
        Public Const sMAIN_TAG As String = "dec"

#End Region

#Region "Functions"
        'Constructor
        Public Sub New(ByVal sPath As String)
            ' Passes the root descriptor pair "api"/"declarations" and declarations.xml to clsXml.
            MyBase.New(sPath, sFILE_NAME, sVERSION, sROOT_NODE_DESCRIPTOR_NAME, sROOT_NODE_DESCRIPTOR_VALUE)
        End Sub

        ' code to convert an api string to text
        Public Function Convert2HTML(ByVal oXmlDeclarationNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2HTML
            ' Returned as "" when the node is Nothing. Unlike constants, no escape conversion runs
            ' in that case.
            Dim sRetVal As String = ""
            Dim oXmlNodeList As XmlNodeList
            Dim oXmlNodeParam As XmlNode
            Dim i_NumberOfParams As Int32

            If Not oXmlDeclarationNode Is Nothing Then
                Dim sName As String = clsXml.GetAttributeValue(oXmlDeclarationNode, "name", "")
                Dim sEntryPoint As String = clsXml.GetAttributeValue(oXmlDeclarationNode, "entry", "")
                Dim sLibName As String = clsXml.GetAttributeValue(oXmlDeclarationNode, "lib", "")
                Dim sType As String = clsXml.GetAttributeValue(oXmlDeclarationNode, "type", "")

                ' After mapping, an empty sType still means "no return type". Every Sub/Function
                ' choice below depends on Len(sType) = 0.
                sType = clsAPI.GetVariableType(sType)
                Dim sObsolete As String = clsXml.GetAttributeValue(oXmlDeclarationNode, "obsolete", "")

                ' SelectNodes("par") only finds direct "par" children, in document order, which
                ' becomes the parameter order.
                oXmlNodeList = oXmlDeclarationNode.SelectNodes("par")
                ' This holds the last index, not the count: three parameters give 2 and the loop
                ' runs 0..2, while no parameters give -1.
                i_NumberOfParams = oXmlNodeList.Count - 1
                Dim sParameters As String
                ' With no parameters, a whole Without_Parameters template replaces the Open/Close
                ' bracket pair.
                If i_NumberOfParams < 0 Then
                    If Len(sType) = 0 Then
                        sParameters = oSyntax.Declarations.Sub_Without_Parameters
                    Else
                        sParameters = oSyntax.Declarations.Function_Without_Parameters
                    End If
                Else
                    Dim sVarName As String
                    Dim sVarType As String
                    Dim sParamOptional As String
                    Dim sParamRef As String
                    Dim sParamOut As String
                    Dim sParamIsArray As String
                    Dim sTempRecord As String
                    Dim i_ParamCounter As Int32

                    sParameters = oSyntax.Declarations.Parameters_Open

                    For i_ParamCounter = 0 To i_NumberOfParams
                        oXmlNodeParam = oXmlNodeList.Item(i_ParamCounter)

                        sVarName = clsXml.GetAttributeValue(oXmlNodeParam, "name", "")
                        sVarType = clsXml.GetAttributeValue(oXmlNodeParam, "type", "")
                        sVarType = clsAPI.GetVariableType(sVarType)
                        sParamRef = clsXml.GetAttributeValue(oXmlNodeParam, "ref", "0")
                        sParamOut = clsXml.GetAttributeValue(oXmlNodeParam, "out", "0")
                        sParamOptional = clsXml.GetAttributeValue(oXmlNodeParam, "opt", "0")
                        sParamIsArray = clsXml.GetAttributeValue(oXmlNodeParam, "arr", "0")

                        ' Array and scalar parameters use separate templates. Within each group
                        ' "out" beats "ref", so ref="1" out="1" selects the Out template.
                        If sParamIsArray = "1" Then
                            If sParamOut = "1" Then
                                sTempRecord = oSyntax.Declarations.Parameters_Out_Array
                            ElseIf sParamRef = "1" Then
                                sTempRecord = oSyntax.Declarations.Parameters_Ref_Array
                            Else
                                sTempRecord = oSyntax.Declarations.Parameters_Val_Array
                            End If
                        Else
                            If sParamOut = "1" Then
                                sTempRecord = oSyntax.Declarations.Parameters_Out
                            ElseIf sParamRef = "1" Then
                                sTempRecord = oSyntax.Declarations.Parameters_Ref
                            Else
                                sTempRecord = oSyntax.Declarations.Parameters_Val
                            End If
                        End If

                        sTempRecord = sTempRecord.Replace("%VAR_NAME%", sVarName)
                        sTempRecord = sTempRecord.Replace("%VAR_TYPE%", sVarType)

                        ' The separator and optional break are added after every parameter except
                        ' the last; with three parameters they follow indexes 0 and 1.
                        If i_ParamCounter < i_NumberOfParams Then
                            sTempRecord = sTempRecord & oSyntax.Declarations.Parameters_Separator
                            If bLineBreaks Then
                                sTempRecord = sTempRecord & oSyntax.Definitions.Line_Break_End & "<br>" & vbCrLf
                                sTempRecord = sTempRecord & oSyntax.Definitions.Line_Break_Start
                            End If
                        End If

                        sParameters = sParameters & sTempRecord
                    Next

                    sParameters = sParameters & oSyntax.Declarations.Parameters_Close
                End If

                ' One of four templates is chosen from two tests, entry point present or not and
                ' return type present or not. Each template's Open and Close parts are joined
                ' directly.
                If Len(sEntryPoint) = 0 Then
                    If Len(sType) = 0 Then
                        sRetVal = oSyntax.Declarations.Sub_Without_Entry_Point_Open & _
                            oSyntax.Declarations.Sub_Without_Entry_Point_Close
                    Else
                        sRetVal = oSyntax.Declarations.Function_Without_Entry_Point_Open & _
                            oSyntax.Declarations.Function_Without_Entry_Point_Close
                    End If
                Else
                    If Len(sType) = 0 Then
                        sRetVal = oSyntax.Declarations.Sub_With_Entry_Point_Open & _
                            oSyntax.Declarations.Sub_With_Entry_Point_Close
                    Else
                        sRetVal = oSyntax.Declarations.Function_With_Entry_Point_Open & _
                            oSyntax.Declarations.Function_With_Entry_Point_Close
                    End If
                End If

                ' %PARAMETERS% is filled last, so names and types already inside the parameter
                ' text are not scanned for the earlier tokens.
                sRetVal = sRetVal.Replace("%FUNCTION_NAME%", sName)
                sRetVal = sRetVal.Replace("%DLL_NAME%", sLibName)
                sRetVal = sRetVal.Replace("%ENTRY_POINT%", sEntryPoint)
                sRetVal = sRetVal.Replace("%RETURN_TYPE%", sType)
                sRetVal = sRetVal.Replace("%PARAMETERS%", sParameters)

                ' The replacement below yields end marker, "<br>", CRLF, start marker, the same order
                ' the parameter separators use. Both are converted first so the trailing cleanup
                ' compares against the characters actually inserted.
                Dim sLineBreakEnd As String = clsHelpRoutines.ConvertCEscapeSequenceToString(oSyntax.Definitions.Line_Break_End)
                Dim sLineBreakStart As String = clsHelpRoutines.ConvertCEscapeSequenceToString(oSyntax.Definitions.Line_Break_Start)
                ' "\n" here is the two literal characters backslash and n found in the templates,
                ' not a real newline.
                If bLineBreaks Then
                    sRetVal = sRetVal.Replace("\n", sLineBreakEnd & "<br>" & vbCrLf & sLineBreakStart)
                    Dim bTryAgain As Boolean = True
                    ' Each pass removes trailing characters one at a time if they occur anywhere
                    ' in the marker, CRLF, tab and space set. Any single character of either
                    ' marker counts, not just a whole marker. If the text then ends in "<br>",
                    ' that tag is cut off and another pass runs. A tail like "<br>\r\n<br> " is
                    ' removed completely.
                    While (bTryAgain)
                        bTryAgain = False
                        While InStr(sLineBreakStart & sLineBreakEnd & vbCrLf & vbTab & " ", Microsoft.VisualBasic.Right(sRetVal, 1)) > 0
                            sRetVal = Microsoft.VisualBasic.Left(sRetVal, Len(sRetVal) - 1)
                        End While
                        If Microsoft.VisualBasic.Right(sRetVal, 4) = "<br>" Then
                            bTryAgain = True
                            sRetVal = Microsoft.VisualBasic.Left(sRetVal, Len(sRetVal) - 4)
                        End If
                    End While
                    ' The escapes are converted only after trimming, and exactly one "<br>" is
                    ' then added, so each declaration ends with a single break.
                    sRetVal = clsHelpRoutines.ConvertAllCEscapeStrings(sRetVal)
                    sRetVal = sRetVal & "<br>"
                Else
                    ' Without line breaks, every "\n" becomes a space, so the declaration is built
                    ' as a single line.
                    sRetVal = sRetVal.Replace("\n", " ")
                    sRetVal = clsHelpRoutines.ConvertAllCEscapeStringsEmpty(sRetVal)
                End If
            End If

            Return sRetVal

        End Function

        Public Function Convert2Text(ByVal oXmlNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2Text
            Dim sRetVal As String = clsHelpRoutines.Html2Text(Convert2HTML(oXmlNode, bLineBreaks))
            Return sRetVal
        End Function

        Public Function Convert2Text(ByVal sName As String, ByVal bLineBreaks As Boolean) As String
            Dim oXmlNode As XmlNode
            oXmlNode = clsXml.GetNodeByTag(RootNode, sMAIN_TAG, sName)

            Return Convert2Text(oXmlNode, bLineBreaks)
        End Function

#End Region


    End Class

    ''' <summary>
    ''' Renders one "enum" node. The header comes from StartEnum, each "val" child but the last is
    ''' an Entry, and the last one is rendered with CloseEnum.
    ''' </summary>
    Public Class clsEnumerations
        Inherits clsXml
        Implements CodeConverter


#Region "Variables"
        'XML TAGS and XML Values
        Private Const sROOT_NODE_DESCRIPTOR_NAME As String = "api"
        Private Const sROOT_NODE_DESCRIPTOR_VALUE As String = "enumerations"

        'File name
        Private Const sFILE_NAME As String = "enumerations.xml"

        'File version
        Private Const sVERSION As String = "1.0"

        'Constants for xml
        Public Const sMAIN_TAG As String = "enum"

#End Region

#Region "Functions"
        'Constructor
        Public Sub New(ByVal sPath As String)
            ' Passes the root descriptor pair "api"/"enumerations" and enumerations.xml to clsXml.
            MyBase.New(sPath, sFILE_NAME, sVERSION, sROOT_NODE_DESCRIPTOR_NAME, sROOT_NODE_DESCRIPTOR_VALUE)
        End Sub

        ' code to convert an api string to text
        Public Function Convert2HTML(ByVal oXmlEnumNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2HTML
            Dim sRetVal As String = ""
            Dim oXmlNodeValue As XmlNode
            Dim oXmlNodeListValue As XmlNodeList
            Dim iCount As Int32

            If Not oXmlEnumNode Is Nothing Then
                ' Missing attributes fall back to placeholder names here, unlike the other
                ' readers, which use "".
                Dim sName As String = clsXml.GetAttributeValue(oXmlEnumNode, "name", "UNKNOWN_ENUM_NAME")
                Dim sType As String = clsXml.GetAttributeValue(oXmlEnumNode, "type", "UNKNOWN_ENUM_TYPE")

                sType = clsAPI.GetVariableType(sType)
                sRetVal = oSyntax.Enumerations.StartEnum
                sRetVal = Replace(sRetVal, "%ENUM_NAME%", sName)
                sRetVal = Replace(sRetVal, "%ENUM_TYPE%", sType)

                oXmlNodeListValue = oXmlEnumNode.SelectNodes("val")
                ' The header is converted on its own before the entries are added. The whole
                ' string is then converted again at the end.
                sRetVal = clsHelpRoutines.ConvertAllCEscapeStringsHTML(sRetVal)
                iCount = oXmlNodeListValue.Count

                Dim i As Int32
                ' The loop stops at iCount - 2, so with three values, indexes 0 and 1 become
                ' entries and index 2 is handled below. With one value the loop does not run.
                For i = 0 To iCount - 2
                    oXmlNodeValue = oXmlNodeListValue.Item(i)
                    sRetVal = sRetVal & ReplaceEnumerationString(oXmlNodeValue, bLineBreaks, False)
                Next

                ' The last value is always rendered with CloseEnum and with line breaks off, so at
                ' least one "val" child is expected.
                oXmlNodeValue = oXmlNodeListValue.Item(iCount - 1)
                sRetVal = sRetVal & ReplaceEnumerationString(oXmlNodeValue, False, True)
            End If

            sRetVal = clsHelpRoutines.ConvertAllCEscapeStringsHTML(sRetVal)
            Return sRetVal
        End Function

        ''' <summary>
        ''' Fills one template with the entry's name attribute and inner text. For the last entry,
        ''' CloseEnum receives that entry's name and value, so the closing text also carries the
        ''' final member.
        ''' </summary>
        Private Function ReplaceEnumerationString(ByVal oXmlNode As XmlNode, ByVal bLineBreaks As Boolean, ByVal bLastEntry As Boolean) As String
            Dim sRetVal As String
            Dim sName As String = clsXml.GetAttributeValue(oXmlNode, "name", "UNKNOWN_ENTRY_NAME")
            Dim sValue As String = oXmlNode.InnerText

            If bLastEntry Then
                sRetVal = oSyntax.Enumerations.CloseEnum
            Else
                sRetVal = oSyntax.Enumerations.Entry
            End If

            sRetVal = sRetVal.Replace("%LIST_NAME%", sName)
            sRetVal = sRetVal.Replace("%LIST_VALUE%", sValue)

            ' The "\n" in the last entry is not touched here; it is left for the
            ' ConvertAllCEscapeStringsHTML call in Convert2HTML.
            If Not bLastEntry Then
                If bLineBreaks Then
                    sRetVal = clsHelpRoutines.AlternateCLineBreak(sRetVal, oSyntax.Definitions.Line_Break_End & "<br>" & vbCrLf & oSyntax.Definitions.Line_Break_Start)
                Else
                    sRetVal = clsHelpRoutines.ConvertCLineBreakToSpace(sRetVal)
                End If
            End If
            Return sRetVal
        End Function

        Public Function Convert2Text(ByVal oXmlNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2Text
            Dim sRetVal As String = clsHelpRoutines.Html2Text(Convert2HTML(oXmlNode, bLineBreaks))
            Return sRetVal
        End Function

        Public Function Convert2Text(ByVal sName As String, ByVal bLineBreaks As Boolean) As String
            Dim oXmlNode As XmlNode
            oXmlNode = clsXml.GetNodeByTag(RootNode, sMAIN_TAG, sName)

            Return Convert2Text(oXmlNode, bLineBreaks)
        End Function
#End Region


    End Class

    ''' <summary>
    ''' Renders one "struct" node by adding one field line per "var" child between the Start and
    ''' Close templates.
    ''' </summary>
    Public Class clsStructures
        Inherits clsXml
        Implements CodeConverter

#Region "Variables"
        'XML TAGS and XML Values
        Private Const sROOT_NODE_DESCRIPTOR_NAME As String = "api"
        Private Const sROOT_NODE_DESCRIPTOR_VALUE As String = "structures"

        'File name
        Private Const sFILE_NAME As String = "structures.xml"

        'File version
        Private Const sVERSION As String = "1.0"

        'Constants for xml
        Public Const sMAIN_TAG As String = "struct"

#End Region

#Region "Functions"
        'Constructor
        Public Sub New(ByVal sPath As String)
            ' Passes the root descriptor pair "api"/"structures" and structures.xml to clsXml.
            MyBase.New(sPath, sFILE_NAME, sVERSION, sROOT_NODE_DESCRIPTOR_NAME, sROOT_NODE_DESCRIPTOR_VALUE)
        End Sub

        ' code to convert an api string to text
        Public Function Convert2HTML(ByVal oXmlNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2HTML

            Dim sRetVal As String = ""
            Dim oXmlNodeList As XmlNodeList
            Dim oXmlNodeStructVar As XmlNode
            Dim i_NumberOfStructVar As Int32

            If Not oXmlNode Is Nothing Then
                Dim sName As String = clsXml.GetAttributeValue(oXmlNode, "name", "")

                ' Only %STRUCT_NAME% is filled in the header; the field lines are added after it.
                sRetVal = oSyntax.Structures.Start
                sRetVal = Replace(sRetVal, "%STRUCT_NAME%", sName)

                oXmlNodeList = oXmlNode.SelectNodes("var")
                i_NumberOfStructVar = oXmlNodeList.Count

                Dim bPointer As Boolean 'Pointer ?
                Dim bFixedLengthString, bString As Boolean 'define if VarLength is 0 or can be converted to a Long

                Dim lLength As Long
                Dim sVarName As String
                Dim sVarLength As String
                Dim sVarArray As String
                Dim sVarType As String
                Dim sVarRemark As String = ""
                Dim sTemp As String

                Dim sRemarkStart As String
                Dim sRemarkEnd As String
                sRemarkStart = oSyntax.Definitions.Comment_Start
                sRemarkEnd = oSyntax.Definitions.Comment_End

                Dim i As Int32
                For i = 0 To i_NumberOfStructVar - 1
                    oXmlNodeStructVar = oXmlNodeList.Item(i)
                    sVarName = clsXml.GetAttributeValue(oXmlNodeStructVar, "name", "")
                    sVarLength = clsXml.GetAttributeValue(oXmlNodeStructVar, "length", "")
                    sVarType = clsXml.GetAttributeValue(oXmlNodeStructVar, "type", "")

                    ' This check uses the raw attribute and is case-sensitive, so "string" is not
                    ' treated as a string here, even though GetVariableType would still map it.
                    If sVarType = "String" Then
                        bString = True
                        ' Only a length that parses to more than 0 makes a fixed-length string:
                        ' "32" does, while "0", "-1", "" and "abc" do not.
                        If (Long.TryParse(sVarLength, lLength)) Then
                            bFixedLengthString = lLength > 0
                        Else
                            bFixedLengthString = False
                        End If
                    Else
                        bString = False
                        bFixedLengthString = False
                    End If

                    ' The mapping happens after the String test, so that test sees the name as
                    ' written in the XML.
                    sVarType = clsAPI.GetVariableType(sVarType)

                    ' Only "0", "" and the upper-case "FALSE" mean a plain field. Any other value,
                    ' such as "1", "false" or "5", selects an array template.
                    sVarArray = clsXml.GetAttributeValue(oXmlNodeStructVar, "arr", "0")
                    Select Case sVarArray
                        Case "0"
                            bPointer = False
                        Case ""
                            bPointer = False
                        Case "FALSE"
                            bPointer = False
                        Case Else
                            bPointer = True
                    End Select

                    ' sVarRemark is read fresh for every field, so a remark never carries over to
                    ' the next one.
                    sVarRemark = clsXml.GetAttributeValue(oXmlNodeStructVar, "rem", "")

                    ' Four templates are chosen from fixed-length-string versus other, and array
                    ' versus single.
                    If bFixedLengthString Then
                        If bPointer Then
                            sTemp = oSyntax.Structures.FixedLengthStringArray
                        Else
                            sTemp = oSyntax.Structures.FixedLengthString
                        End If
                    Else
                        If bPointer Then
                            sTemp = oSyntax.Structures.Array
                        Else
                            sTemp = oSyntax.Structures.Variable
                        End If
                    End If

                    sTemp = sTemp.Replace("%VAR_NAME%", sVarName)
                    sTemp = sTemp.Replace("%VAR_TYPE%", sVarType)
                    ' %VAR_LENGTH% gets the raw attribute text, even when it did not parse as a
                    ' number.
                    sTemp = sTemp.Replace("%VAR_LENGTH%", sVarLength)

                    If Len(sVarRemark) > 0 Then
                        ' The remark is wrapped in comment markers and followed by a literal "\n",
                        ' which is converted later with the rest of the text.
                        sVarRemark = sRemarkStart + sVarRemark + sRemarkEnd + "\n"
                    End If

                    sTemp = sTemp & sVarRemark

                    sRetVal = sRetVal & sTemp
                Next

                sRetVal = sRetVal & oSyntax.Structures.Close
                ' Escape conversion runs once over the whole structure, and only when a node was
                ' given; otherwise the result stays "".
                sRetVal = clsHelpRoutines.ConvertAllCEscapeStringsHTML(sRetVal)
            End If

            Return sRetVal

        End Function

        Public Function Convert2Text(ByVal oXmlNode As XmlNode, ByVal bLineBreaks As Boolean) As String Implements CodeConverter.Convert2Text
            ' The bLineBreaks flag is passed on to Convert2HTML.
            Dim sRetVal As String = clsHelpRoutines.Html2Text(Convert2HTML(oXmlNode, bLineBreaks))
            Return sRetVal
        End Function

        Public Function Convert2Text(ByVal sName As String, ByVal bLineBreaks As Boolean) As String
            Dim oXmlNode As XmlNode
            ' The lookup uses the "struct" tag and the given name, then reuses the node-based
            ' overload.
            oXmlNode = clsXml.GetNodeByTag(RootNode, sMAIN_TAG, sName)

            Return Convert2Text(oXmlNode, bLineBreaks)
        End Function

#End Region

    End Class


#End Region

End Class
