''' <summary>
'''    This class defines the syntax of a programming language
''' </summary>
''' <remarks>
''' </remarks>
Public Class clsSyntax : Inherits clsXml
    ' Folder under the executable's folder where Syntax files are located
    ' - It is called 'Syntax' for user's files 
    Public Const sCODE_DIRECTORY As String = "Syntax"

    ' Default root tag name
    '  - It is called 'proglang' for user's files
    Private Const sROOT_NODE_DESCRIPTOR_NAME As String = "proglang"

    ' Default root tag value
    Private Const sROOT_NODE_DESCRIPTOR_VALUE As String = ""

    ' The version of this class
    Private Const sVERSION As String = "1.0"

    ' Store the Language definitions
    Private oDeclarations As clsDeclarations
    ''' <summary>
    ''' Set only in the constructor and never Nothing afterwards, even for a file that failed to
    ''' load.
    ''' </summary>
    Private oDefinitions As clsDefinitions
    Private oEnumerations As clsEnumerations
    Private oStructures As clsStructures

    ''' <summary>
    ''' Shared: every clsSyntax instance sees the root node of the one constructed last.
    ''' </summary>
    Private Shared oXmlRootNode As Xml.XmlNode
    ''' <summary>
    ''' Each instance keeps the name and charset of its own file.
    ''' </summary>
    Private sName As String
    Private sCharset As String

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="FileName">
    '''   Name of the syntax file
    '''</param>
    ''' <remarks>  
    ''' </remarks>
    Public Sub New(ByVal FileName As String)
        ' The base class loads the file from the Syntax folder beside the executable. It requires
        ' version "1.0" and a proglang attribute on the apiinfo element; the empty expected value
        ' accepts any proglang value. Failures show a message and leave ValidFile False instead of
        ' throwing.
        MyBase.New(clsXml.GetPath(sCODE_DIRECTORY), FileName, sVERSION, sROOT_NODE_DESCRIPTOR_NAME, sROOT_NODE_DESCRIPTOR_VALUE)

        ' Can be non-empty while ValidFile is False, when only the version differed. It is "" when
        ' the load failed or there is no apiinfo element. It is Nothing when the proglang
        ' attribute is missing and the version also differs.
        sName = Me.RootDescriptorValue

        ' ValidFile is not checked here. A file that failed the version or identifier check still
        ' fills the four sub-objects if it has an apiinfo element. When no apiinfo element is
        ' found, for example because the file was not found, every value reads as "".
        oXmlRootNode = clsXml.GetNode(Me.XmlDoc, sMAIN_NODE, FileName)
        If oXmlRootNode Is Nothing Then
            GetOwnAttributes(Nothing)
        Else
            GetOwnAttributes(oXmlRootNode.Attributes)
        End If

        ' Get all info
        oDefinitions = New clsDefinitions(oXmlRootNode)
        oDeclarations = New clsDeclarations(oXmlRootNode)
        oEnumerations = New clsEnumerations(oXmlRootNode)
        oStructures = New clsStructures(oXmlRootNode)
    End Sub

    ''' <summary>
    ''' Get the Declarations Object
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public ReadOnly Property Declarations() As clsDeclarations
        Get
            ' The same object for the life of the instance. Its values are read once at
            ' construction, and later changes to the file are not seen.
            Return oDeclarations
        End Get
    End Property

    ''' <summary>
    ''' Get the Definitions Object
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public ReadOnly Property Definitions() As clsDefinitions
        Get
            Return oDefinitions
        End Get
    End Property

    ''' <summary>
    ''' Get the Enumerations Object
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public ReadOnly Property Enumerations() As clsEnumerations
        Get
            Return oEnumerations
        End Get
    End Property

    ''' <summary>
    ''' Get the Structures Object
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public ReadOnly Property Structures() As clsStructures
        Get
            Return oStructures
        End Get
    End Property

    ''' <summary>
    ''' Get the name of the syntax
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public ReadOnly Property Name() As String
        Get
            Return sName
        End Get
    End Property

    ''' <summary>
    ''' Get the charset of the syntax
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Public ReadOnly Property Charset() As String
        Get
            Return sCharset
        End Get
    End Property

    ''' <summary>
    ''' Reads the attributes that only a syntax file's apiinfo element carries: the charset, ""
    ''' when the attribute or the element is missing.
    ''' </summary>
    Private Sub GetOwnAttributes(ByVal oXmlAttributes As Xml.XmlAttributeCollection)
        Dim oCharset As Xml.XmlNode = Nothing

        If oXmlAttributes IsNot Nothing Then oCharset = oXmlAttributes.GetNamedItem("charset")
        If oCharset Is Nothing Then
            sCharset = ""
        Else
            sCharset = oCharset.Value
        End If
    End Sub

    ''' <summary>
    ''' This sub class defines the definitions of a programing language
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Class clsDefinitions : Implements ProglangFile
        ' Only first level child of this root node is taken
        Private Const sROOT_NODE_TAG As String = "definitions"

        ' Node where info is defined
        Private Const sNODE_TAG As String = "def"

        ''' <summary>
        ''' Type names, visibility keywords, line break, logic, sizeof and comment tokens of the
        ''' language, each held as the raw text of one def element.
        ''' </summary>
        Private [sByte] As String
        Private sChar As String
        Private sDecimal As String
        Private sInt As String
        Private sInt16 As String
        Private sInt32 As String
        Private sSingle As String
        Private sDouble As String
        Private sString As String
        Private sPublic As String
        Private sPrivate As String
        Private sInternal As String
        Private sLine_Break_End As String
        Private sLine_Break_Start As String
        Private sLogic_And As String
        Private sLogic_Or As String
        Private sSizeOf As String
        Private sComment_Start As String
        Private sComment_End As String

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal oXmlRootNode As Xml.XmlNode)
            ' A Nothing root gives empty strings rather than Nothing, so callers can concatenate
            ' the values without checks.
            If oXmlRootNode Is Nothing Then
                ' Also reached when the file was not found, because the document then has no
                ' apiinfo element.
                ClearVariables()
            Else
                ' Every key is read even when the definitions element is absent; each then falls
                ' back to "".
                LoadVariables(oXmlRootNode)
            End If
        End Sub

        ''' <summary>
        ''' ClearValues any value assigned
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Private Sub ClearVariables() Implements ProglangFile.ClearVariables
            ' ClearVariables and LoadVariables are Private here, so outside this class they are
            ' reachable only through a ProglangFile reference. Each field is set to "" so its
            ' property never returns Nothing.
            [sByte] = ""
            sChar = ""
            sDecimal = ""
            sInt = ""
            sInt16 = ""
            sInt32 = ""
            sSingle = ""
            sDouble = ""
            sString = ""
            sPublic = ""
            sPrivate = ""
            sInternal = ""
            sLine_Break_End = ""
            sLine_Break_Start = ""
            sLogic_And = ""
            sLogic_Or = ""
            sSizeOf = ""
            sComment_Start = ""
            sComment_End = ""
        End Sub

        ''' <summary>
        ''' Load the variables
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Private Sub LoadVariables(ByVal oXmlRootNode As Xml.XmlNode) Implements ProglangFile.LoadVariables
            ' The path is relative to the apiinfo node. For example "definitions/def
            ' [@name='Byte']" searches every direct definitions child and takes the first def
            ' named Byte in document order. The name match is case-sensitive, and a missing entry
            ' gives "".
            [sByte] = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Byte", "")
            sChar = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Char", "")
            sDecimal = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Decimal", "")
            ' Int, Int16 and Int32 are separate keys with no fallback between them. A file that
            ' defines only Int32 leaves Int as "".
            sInt = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Int", "")
            sInt16 = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Int16", "")
            sInt32 = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Int32", "")
            sSingle = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Single", "")
            sDouble = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Double", "")
            sString = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "String", "")
            ' The keyword text is taken as the file gives it. An empty or missing value stays ""
            ' and is not replaced by a default.
            sPublic = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Public", "")
            sPrivate = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Private", "")
            sInternal = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Internal", "")
            ' InnerText keeps leading and trailing spaces around other text, and an XML line break
            ' inside a value reads as LF. A value made only of whitespace loads as "", because the
            ' document is loaded without preserving whitespace unless the element carries
            ' xml:space='preserve'.
            sLine_Break_End = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Line_Break_End", "")
            sLine_Break_Start = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Line_Break_Start", "")
            sLogic_And = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Logic_And", "")
            sLogic_Or = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Logic_Or", "")
            ' Read as raw text like every other key; no placeholder in it is expanded here.
            sSizeOf = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "SizeOf", "")
            ' InnerText covers all descendants, so the text of any element nested inside a def is
            ' concatenated into the value.
            sComment_Start = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Comment_Start", "")
            sComment_End = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Comment_End", "")
        End Sub

        ''' <summary>
        ''' Get the Byte declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Byte]() As String
            Get
                ' "" rather than Nothing when the entry is absent or no root node was found.
                Return [sByte]
            End Get
        End Property

        ''' <summary>
        ''' Get the Char declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Char]() As String
            Get
                Return sChar
            End Get
        End Property

        ''' <summary>
        ''' Get the Decimal declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Decimal]() As String
            Get
                Return sDecimal
            End Get
        End Property

        ''' <summary>
        ''' Get the Integer declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Int]() As String
            Get
                Return sInt
            End Get
        End Property

        ''' <summary>
        ''' Get the Integer16 declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Int16() As String
            Get
                Return sInt16
            End Get
        End Property

        ''' <summary>
        ''' Get the Integer32 declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Int32() As String
            Get
                Return sInt32
            End Get
        End Property

        ''' <summary>
        ''' Get the Single declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Single]() As String
            Get
                Return sSingle
            End Get
        End Property

        ''' <summary>
        ''' Get the Double declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Double]() As String
            Get
                Return sDouble
            End Get
        End Property

        ''' <summary>
        ''' Get the String declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [String]() As String
            Get
                Return sString
            End Get
        End Property

        ''' <summary>
        ''' Get the Public declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Public]() As String
            Get
                Return sPublic
            End Get
        End Property

        ''' <summary>
        ''' Get the Private declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property [Private]() As String
            Get
                Return sPrivate
            End Get
        End Property

        ''' <summary>
        ''' Get the Internal declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Internal() As String
            Get
                Return sInternal
            End Get
        End Property

        ''' <summary>
        ''' Get the Line_Break_End declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Line_Break_End() As String
            Get
                Return sLine_Break_End
            End Get
        End Property

        ''' <summary>
        ''' Get the Line_Break_Start declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Line_Break_Start() As String
            Get
                Return sLine_Break_Start
            End Get
        End Property

        ''' <summary>
        ''' Get the Logic_And declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Logic_And() As String
            Get
                Return sLogic_And
            End Get
        End Property

        ''' <summary>
        ''' Get the Logic_Or declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Logic_Or() As String
            Get
                Return sLogic_Or
            End Get
        End Property

        ''' <summary>
        ''' Get the SizeOf declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property SizeOf() As String
            Get
                Return sSizeOf
            End Get
        End Property

        ''' <summary>
        ''' Get the Comment_Start declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Comment_Start() As String
            Get
                Return sComment_Start
            End Get
        End Property

        ''' <summary>
        ''' Get the Comment_End declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Comment_End() As String
            Get
                Return sComment_End
            End Get
        End Property
    End Class 'clsDefinitions

    ''' <summary>
    ''' This sub class defines the declarations of a programing language
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Class clsDeclarations : Implements ProglangFile
        ' Only first level child of this root node is taken
        Private Const sROOT_NODE_TAG As String = "declarations"

        ' Node where info is defined
        Private Const sNODE_TAG As String = "dec"

        ''' <summary>
        ''' Opening and closing text for functions and subs with or without an entry point,
        ''' parameter markers by passing mode, and variable and constant templates, each the text of
        ''' one dec element.
        ''' </summary>
        Private sFunction_Without_Entry_Point_Open As String
        Private sFunction_With_Entry_Point_Open As String
        Private sSub_Without_Entry_Point_Open As String
        Private sSub_With_Entry_Point_Open As String
        Private sFunction_Without_Entry_Point_Close As String
        Private sFunction_With_Entry_Point_Close As String
        Private sSub_Without_Entry_Point_Close As String
        Private sSub_With_Entry_Point_Close As String
        Private sFunction_Without_Parameters As String
        Private sSub_Without_Parameters As String
        Private sParameters_Open As String
        Private sParameters_Close As String
        Private sParameters_Separator As String
        Private sParameters_Val As String
        Private sParameters_Val_Array As String
        Private sParameters_Out As String
        Private sParameters_Out_Array As String
        Private sParameters_Ref As String
        Private sParameters_Ref_Array As String
        Private sVariable As String
        Private sVariable_Array As String
        Private sConstant As String

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal oXmlRootNode As Xml.XmlNode)
            ' A Nothing root clears the values instead of reading them, as in the other blocks.
            If oXmlRootNode Is Nothing Then
                ClearVariables()
            Else
                LoadVariables(oXmlRootNode)
            End If
        End Sub

        ''' <summary>
        ''' ClearValues any value assigned
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub ClearVariables() Implements ProglangFile.ClearVariables
            sFunction_Without_Entry_Point_Open = ""
            sFunction_With_Entry_Point_Open = ""
            sSub_Without_Entry_Point_Open = ""
            sSub_With_Entry_Point_Open = ""
            sFunction_Without_Entry_Point_Close = ""
            sFunction_With_Entry_Point_Close = ""
            sSub_Without_Entry_Point_Close = ""
            sSub_With_Entry_Point_Close = ""
            sFunction_Without_Parameters = ""
            sSub_Without_Parameters = ""
            sParameters_Open = ""
            sParameters_Close = ""
            sParameters_Separator = ""
            sParameters_Val = ""
            sParameters_Val_Array = ""
            sParameters_Out = ""
            sParameters_Out_Array = ""
            sParameters_Ref = ""
            sParameters_Ref_Array = ""
            sVariable = ""
            sVariable_Array = ""
            sConstant = ""
        End Sub

        ''' <summary>
        ''' Load the variables
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Public Sub LoadVariables(ByVal oXmlRootNode As Xml.XmlNode) Implements ProglangFile.LoadVariables
            ' Looked up as "declarations/dec [@name='...']" under apiinfo. The first match in
            ' document order wins, and a missing entry gives "".
            sFunction_Without_Entry_Point_Open = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Function_Without_Entry_Point_Open", "")
            sFunction_With_Entry_Point_Open = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Function_With_Entry_Point_Open", "")
            sSub_Without_Entry_Point_Open = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Sub_Without_Entry_Point_Open", "")
            sSub_With_Entry_Point_Open = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Sub_With_Entry_Point_Open", "")
            ' The Close entries are keys separate from the Open entries. A file may define one
            ' without the other, and the missing one reads as "".
            sFunction_Without_Entry_Point_Close = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Function_Without_Entry_Point_Close", "")
            sFunction_With_Entry_Point_Close = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Function_With_Entry_Point_Close", "")
            sSub_Without_Entry_Point_Close = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Sub_Without_Entry_Point_Close", "")
            sSub_With_Entry_Point_Close = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Sub_With_Entry_Point_Close", "")
            sFunction_Without_Parameters = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Function_Without_Parameters", "")
            sSub_Without_Parameters = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Sub_Without_Parameters", "")
            sParameters_Open = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Open", "")
            sParameters_Close = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Close", "")
            ' A separator such as ", " keeps its space because it also contains a comma. A
            ' separator made only of spaces would load as "".
            sParameters_Separator = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Separator", "")
            ' Each passing mode has its own _Array key; nothing here falls back from an _Array
            ' entry to the plain one when it is missing.
            sParameters_Val = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Val", "")
            sParameters_Val_Array = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Val_Array", "")
            sParameters_Out = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Out", "")
            sParameters_Out_Array = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Out_Array", "")
            sParameters_Ref = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Ref", "")
            sParameters_Ref_Array = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Parameters_Ref_Array", "")
            ' Read from the declarations block; it is unrelated to the Variable entry of the
            ' structures block.
            sVariable = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Variable", "")
            sVariable_Array = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Variable_Array", "")
            sConstant = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Constant", "")
        End Sub

        ''' <summary>
        ''' Get the Function_Without_Entry_Point_Open declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Function_Without_Entry_Point_Open() As String
            Get
                Return sFunction_Without_Entry_Point_Open
            End Get
        End Property

        ''' <summary>
        ''' Get the Function_With_Entry_Point_Open declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Function_With_Entry_Point_Open() As String
            Get
                Return sFunction_With_Entry_Point_Open
            End Get
        End Property

        ''' <summary>
        ''' Get the Sub_Without_Entry_Point_Open declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Sub_Without_Entry_Point_Open() As String
            Get
                Return sSub_Without_Entry_Point_Open
            End Get
        End Property

        ''' <summary>
        ''' Get the Sub_With_Entry_Point_Open declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Sub_With_Entry_Point_Open() As String
            Get
                Return sSub_With_Entry_Point_Open
            End Get
        End Property

        ''' <summary>
        ''' Get the Function_Without_Entry_Point_Close declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Function_Without_Entry_Point_Close() As String
            Get
                Return sFunction_Without_Entry_Point_Close
            End Get
        End Property

        ''' <summary>
        ''' Get the Function_With_Entry_Point_Close declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Function_With_Entry_Point_Close() As String
            Get
                Return sFunction_With_Entry_Point_Close
            End Get
        End Property

        ''' <summary>
        ''' Get the Sub_Without_Entry_Point_Close declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Sub_Without_Entry_Point_Close() As String
            Get
                Return sSub_Without_Entry_Point_Close
            End Get
        End Property

        ''' <summary>
        ''' Get the Sub_With_Entry_Point_Close declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Sub_With_Entry_Point_Close() As String
            Get
                Return sSub_With_Entry_Point_Close
            End Get
        End Property

        ''' <summary>
        ''' Get the Function_Without_Parameters declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Function_Without_Parameters() As String
            Get
                Return sFunction_Without_Parameters
            End Get
        End Property

        ''' <summary>
        ''' Get the Sub_Without_Parameters declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Sub_Without_Parameters() As String
            Get
                Return sSub_Without_Parameters
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Open declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Open() As String
            Get
                Return sParameters_Open
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Close declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Close() As String
            Get
                Return sParameters_Close
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Separator declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Separator() As String
            Get
                Return sParameters_Separator
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Val declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Val() As String
            Get
                Return sParameters_Val
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Val_Array declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Val_Array() As String
            Get
                Return sParameters_Val_Array
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Out declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Out() As String
            Get
                Return sParameters_Out
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Out_Array declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Out_Array() As String
            Get
                Return sParameters_Out_Array
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Ref declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Ref() As String
            Get
                Return sParameters_Ref
            End Get
        End Property

        ''' <summary>
        ''' Get the Parameters_Ref_Array declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Parameters_Ref_Array() As String
            Get
                Return sParameters_Ref_Array
            End Get
        End Property

        ''' <summary>
        ''' Get the Variable declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Variable() As String
            Get
                Return sVariable
            End Get
        End Property

        ''' <summary>
        ''' Get the Variable_Array declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Variable_Array() As String
            Get
                Return sVariable_Array
            End Get
        End Property

        ''' <summary>
        ''' Get the Constant declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Constant() As String
            Get
                Return sConstant
            End Get
        End Property
    End Class 'clsDeclarations

    ''' <summary>
    ''' This sub class defines the enumeraions of a programing language
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Class clsEnumerations : Implements ProglangFile
        ' Only first level child of this root node is taken
        Private Const sROOT_NODE_TAG As String = "enumerations"

        ' Node where info is defined
        Private Const sNODE_TAG As String = "enum"

        ''' <summary>
        ''' The opening, one entry and the closing of an enumeration, each the text of one enum
        ''' element.
        ''' </summary>
        Private sStartEnum As String
        Private sEntry As String
        Private sCloseEnum As String

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal oXmlRootNode As Xml.XmlNode)
            If oXmlRootNode Is Nothing Then
                ClearVariables()
            Else
                LoadVariables(oXmlRootNode)
            End If
        End Sub

        ''' <summary>
        ''' ClearValues any value assigned
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub ClearVariables() Implements ProglangFile.ClearVariables
            sStartEnum = ""
            sEntry = ""
            sCloseEnum = ""
        End Sub

        ''' <summary>
        ''' Load the variables
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Public Sub LoadVariables(ByVal oXmlRootNode As Xml.XmlNode) Implements ProglangFile.LoadVariables
            ' Looked up as "enumerations/enum [@name='...']"; the keys StartEnum, Entry and
            ' CloseEnum are case-sensitive.
            sStartEnum = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "StartEnum", "")
            sEntry = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Entry", "")
            sCloseEnum = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "CloseEnum", "")
        End Sub

        ''' <summary>
        ''' Get the StartEnum declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property StartEnum() As String
            Get
                Return sStartEnum
            End Get
        End Property

        ''' <summary>
        ''' Get the Entry declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Entry() As String
            Get
                Return sEntry
            End Get
        End Property

        ''' <summary>
        ''' Get the CloseEnum declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property CloseEnum() As String
            Get
                Return sCloseEnum
            End Get
        End Property
    End Class 'clsEnumerations

    ''' <summary>
    ''' This sub class defines the structures of a programing language
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Class clsStructures : Implements ProglangFile
        ' Only first level child of this root node is taken
        Private Const sROOT_NODE_TAG As String = "structures"

        ' Node where info is defined
        Private Const sNODE_TAG As String = "struct"

        ''' <summary>
        ''' The opening, members and closing of a structure, including array and fixed-length string
        ''' members, each the text of one struct element.
        ''' </summary>
        Private sArray As String
        Private sFixedLengthString As String
        Private sFixedLengthStringArray As String
        Private sStart As String
        Private sVariable As String
        Private sClose As String

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal oXmlRootNode As Xml.XmlNode)
            If oXmlRootNode Is Nothing Then
                ClearVariables()
            Else
                LoadVariables(oXmlRootNode)
            End If
        End Sub

        ''' <summary>
        ''' ClearValues any value assigned
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub ClearVariables() Implements ProglangFile.ClearVariables
            sArray = ""
            sFixedLengthString = ""
            sFixedLengthStringArray = ""
            sStart = ""
            sVariable = ""
            sClose = ""
        End Sub

        ''' <summary>
        ''' Load the variables
        ''' </summary>
        ''' <param name="oXmlRootNode">
        '''    Root nXml Node
        ''' </param>
        ''' <remarks>
        ''' </remarks>
        Public Sub LoadVariables(ByVal oXmlRootNode As Xml.XmlNode) Implements ProglangFile.LoadVariables
            ' Looked up as "structures/struct [@name='...']". FixedLengthString and
            ' FixedLengthStringArray are separate keys, as are Array and Variable.
            sArray = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Array", "")
            sFixedLengthString = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "FixedLengthString", "")
            sFixedLengthStringArray = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "FixedLengthStringArray", "")
            sStart = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Start", "")
            ' Read from the structures block; it is unrelated to the Variable entry of the
            ' declarations block.
            sVariable = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Variable", "")
            sClose = clsXml.GetValueFromXmlRootNode(oXmlRootNode, sROOT_NODE_TAG & "/" & sNODE_TAG, "Close", "")
        End Sub

        ''' <summary>
        ''' Get the Array declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Array() As String
            Get
                Return sArray
            End Get
        End Property

        ''' <summary>
        ''' Get the FixedLengthString declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property FixedLengthString() As String
            Get
                Return sFixedLengthString
            End Get
        End Property

        ''' <summary>
        ''' Get the FixedLengthStringArray declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property FixedLengthStringArray() As String
            Get
                Return sFixedLengthStringArray
            End Get
        End Property

        ''' <summary>
        ''' Get the Start declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Start() As String
            Get
                Return sStart
            End Get
        End Property

        ''' <summary>
        ''' Get the Variable declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Variable() As String
            Get
                Return sVariable
            End Get
        End Property

        ''' <summary>
        ''' Get the Close declaration
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property Close() As String
            Get
                Return sClose
            End Get
        End Property
    End Class 'clsStructures



End Class 'clsSyntax
