Option Explicit On

Imports System.Security
Imports System.IO
Imports System.Xml

''' <summary>
'''   A class to help on XMl files 
''' </summary>
''' <remarks>
''' </remarks>
Public Class clsXml
    ' True if it is a valid Xml file
    '
    Private bValidFile As Boolean

    ' Root XML Document Node
    '
    Private oXmlDoc As XmlDocument

    ' Root XML Node 
    '
    Private oXmlRootNode As XmlNode

    ' Direcory path to file
    '
    Private sDirectoryPath As String

    ' Full path to the file
    '
    Private sFullPath As String

    ' Root descriptor value
    '
    Private sRootDescriptorValue As String

    ' Default XML Elements
    '
    Public Const sMAIN_NODE As String = "apiinfo"

    ' Default XML Attribute Names
    '
    Public Const sVERSION_ATTRIBUTE_NAME As String = "version"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="sPath">
    '''    File path
    ''' </param>
    ''' <param name="sFileName">
    '''    Filename
    ''' </param>
    ''' <param name="sVersion">
    '''    Version
    ''' </param>
    ''' <param name="sIdentifierAttributeName">
    '''    Value for indentifier attribute name
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal sPath As String, ByVal sFileName As String, ByVal sVersion As String, _
                                          ByVal sIdentifierAttributeName As String, ByVal sIdentifierAttributeValue As String)

        NewClass(sPath, sFileName, sVersion, sIdentifierAttributeName, sIdentifierAttributeValue, False)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="sPath">
    '''    File path
    ''' </param>
    ''' <param name="sFileName">
    '''    Filename
    ''' </param>
    ''' <param name="sVersion">
    '''    Version
    ''' </param>
    ''' <param name="sIdentifierAttributeName">
    '''    Value for indentifier attribute name
    ''' </param>
    ''' <param name="bNoMessage">
    '''    True if no message is shown.
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal sPath As String, ByVal sFileName As String, ByVal sVersion As String, _
                                          ByVal sIdentifierAttributeName As String, ByVal sIdentifierAttributeValue As String, _
                                          ByVal bNoMessage As Boolean)

        NewClass(sPath, sFileName, sVersion, sIdentifierAttributeName, sIdentifierAttributeValue, bNoMessage)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="sPath">
    '''    File path
    ''' </param>
    ''' <param name="sFileName">
    '''    Filename
    ''' </param>
    ''' <param name="sVersion">
    '''    Version
    ''' </param>
    ''' <param name="sIdentifierAttributeName">
    '''    Value for indentifier attribute name
    ''' </param>
    ''' <param name="bNoMessage">
    '''    True if no message is shown.
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Private Sub NewClass(ByVal sPath As String, ByVal sFileName As String, ByVal sVersion As String, _
                         ByVal sIdentifierAttributeName As String, ByVal sIdentifierAttributeValue As String, _
                         ByVal bNoMessage As Boolean)

        ' Save path
        '
        sDirectoryPath = sPath

        ' Save Full Path
        '
        sFullPath = System.IO.Path.Combine(sPath, sFileName)

        ' Not valid by default
        '
        bValidFile = False

        ' Default root tag value value
        '
        sRootDescriptorValue = ""

        ' Some files do not have root node, but their filters do 
        oXmlRootNode = Nothing

        Try
            ' XML Doc.
            '
            oXmlDoc = New XmlDocument
            ' oXmlDoc is assigned before Load, so XmlDoc is never Nothing after construction, even
            ' when Load throws.
            oXmlDoc.Load(sFullPath)

            ' Get the root node (it is the same string for all files)
            '
            oXmlRootNode = oXmlDoc.SelectSingleNode("//" & sMAIN_NODE)

            If oXmlRootNode Is Nothing Then
                ' No problem, this file does not have root node, 
                ' but their filters do
                Err.Raise(321)
                Exit Sub
            End If

            ' Get the sRootDescriptorValue and check versions.
            '
            sRootDescriptorValue = GetAttributeValue(oXmlRootNode, sIdentifierAttributeName, Nothing)

            ' Exact string comparison: "1.00" does not match "1.0", and a missing version
            ' attribute reads as "" and fails against a non-empty sVersion. On this path the
            ' descriptor read above is kept, so RootDescriptorValue may be Nothing or non-empty
            ' while ValidFile stays False.
            If GetAttributeValue(oXmlRootNode, sVERSION_ATTRIBUTE_NAME, "") <> sVersion Then
                '
                ' Quit and do nothing if versions are not the same...
                '
                Err.Raise(321)
                Exit Sub
            Else
                ' AndAlso binds tighter than OrElse. The test is: the attribute is missing, or an
                ' expected value was given and differs ignoring case. For example "vb" is accepted
                ' when "VB" is expected, and any value is accepted when the expected value is
                ' empty.
                If sRootDescriptorValue Is Nothing OrElse _
                    Len(sIdentifierAttributeValue) > 0 AndAlso sRootDescriptorValue.ToUpper() <> sIdentifierAttributeValue.ToUpper() Then
                    ' No Root Node found or does not match with the indentifierattributename
                    sRootDescriptorValue = ""
                    Err.Raise(321)
                    Exit Sub
                End If
            End If
            ' We are ok 
            ' 
            bValidFile = True
        Catch ex As Exception
            ' Err.Raise(321) is thrown as an exception and lands here. A missing apiinfo element,
            ' a version mismatch or an identifier mismatch is therefore always shown, even when
            ' bNoMessage is True; bNoMessage only silences other failures such as a missing file
            ' or malformed XML. No exception leaves the constructor, so callers must check
            ' ValidFile.
            If Not bNoMessage OrElse Err.Number = 321 Then
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, System.Windows.Forms.Application.ProductName & ": " & sFileName)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Get if file is valid or not
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend ReadOnly Property ValidFile() As Boolean
        Get
            ValidFile = bValidFile
        End Get
    End Property

    ''' <summary>
    ''' Get the XML document
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend ReadOnly Property XmlDoc() As XmlDocument
        Get
            XmlDoc = oXmlDoc
        End Get
    End Property

    ''' <summary>
    ''' Get the directory path of this file
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend ReadOnly Property DirectoryPath() As String
        Get
            DirectoryPath = sDirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Get the path of this file
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend ReadOnly Property FullPath() As String
        Get
            FullPath = sFullPath
        End Get
    End Property

    ''' <summary>
    ''' Get the root descriptor value of this file
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend ReadOnly Property RootDescriptorValue() As String
        Get
            RootDescriptorValue = sRootDescriptorValue
        End Get
    End Property

    ''' <summary>
    ''' Get the root node of this file
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Friend ReadOnly Property RootNode() As XmlNode
        Get
            RootNode = oXmlRootNode
        End Get
    End Property


    ''' <summary>
    ''' Read the value of an attribute
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetAttributeValue(ByVal oXmlNode As Xml.XmlNode, _
                                         ByVal sAttributeName As String, _
                                         ByVal sDefaultValue As String) As String

        Dim oXmlAttribute As Xml.XmlNode
        Try
            oXmlAttribute = oXmlNode.Attributes.GetNamedItem(sAttributeName)
            ' GetNamedItem returns Nothing for an absent attribute, and reading Value then throws.
            ' The catch turns that, a Nothing node, or a node without attributes into
            ' sDefaultValue.
            Return oXmlAttribute.Value
        Catch
            Return sDefaultValue
        End Try
    End Function

    ''' <summary>
    ''' Return the inner text of a child node of some XMl root node, otherwise the default value
    ''' </summary>
    ''' <param name="o_XmlRootNode">
    '''    XMl root Node
    ''' </param>
    ''' <param name="sXPath">
    '''    XML Path Node
    ''' </param>
    ''' <param name="sName">
    '''    Name of child node
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetValueFromXmlRootNode(ByRef o_XmlRootNode As Xml.XmlNode, _
                                                    ByVal sXPath As String, _
                                                     ByVal sName As String, _
                                                    ByVal sDefaultValue As String) As String

        Dim oXmlNode As Xml.XmlNode
        Try
            ' XPath allows the space before the predicate. The name is inserted unescaped; a name
            ' containing an apostrophe makes the expression invalid, which is caught like a
            ' missing node and returns sDefaultValue, as is a Nothing root. With duplicate names,
            ' the first node in document order wins.
            oXmlNode = o_XmlRootNode.SelectSingleNode(sXPath & " [@name='" & sName & "']")
            Return oXmlNode.InnerText
        Catch ex As Exception
            Return sDefaultValue
        End Try
    End Function

    ''' <summary>
    ''' Get the inner text of a node from the Document
    ''' </summary>
    ''' <param name="sElement">
    '''    Element Name to search
    ''' </param>
    ''' <param name="sNodeName">
    '''    Node's name
    ''' </param>
    ''' <param name="sDefaultValue">
    '''   Return value if node not found
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Function GetInnerText(ByVal sElement As String, _
                                ByVal sNodeName As String, _
                                ByVal sDefaultValue As String) As String

        Dim oXmlNode As XmlNode

        ' Get the node in the document
        '
        If oXmlDoc Is Nothing Then Return sDefaultValue

        ' Unlike the constructor, this path is relative to the document, so it only matches when
        ' apiinfo is the document element. There is no Try here: a node name containing an
        ' apostrophe makes the XPath invalid, and the exception reaches the caller.
        oXmlNode = oXmlDoc.SelectSingleNode("apiinfo/" & sElement & "[@name='" & sNodeName & "']")
        If oXmlNode Is Nothing Then
            Return sDefaultValue
        Else
            Return oXmlNode.InnerText
        End If
    End Function

    ''' <summary>
    ''' Create a new XMl Document.
    ''' </summary>
    ''' <param name="sAttributeName">
    '''    Name of the attribute
    ''' </param>
    ''' <param name="sAttributeVersion">
    '''    Version (X.Y format)
    ''' </param>
    ''' <param name="sFullFilePath">
    '''    Full file path
    ''' </param>
    ''' <remarks>
    '''   Document must be saved with Save();
    ''' </remarks>
    Public Sub CreateNewXmlDocument(ByVal sAttributeName As String, _
                                     ByVal sAttributeVersion As String, _
                                     ByVal sFullFilePath As String)

        ' Create a new (empty) document
        '
        oXmlDoc = New Xml.XmlDocument

        ' Create Base Xml File Text
        '
        Dim sXml As String = "<?xml version='1.0' encoding='UTF-8' ?>" & vbCrLf & _
                             "<" & sMAIN_NODE & " " & _
                                    sAttributeName & "='" & sAttributeVersion & "'" & _
                                    " changed='" & Now.ToString("yyyy\-MM\-dd\THH\:mm\:ss") & "' />"

        ' Save the file path
        '
        Me.sFullPath = sFullFilePath

        ' Set Text to Document
        '
        oXmlDoc.LoadXml(sXml)

    End Sub

    ''' <summary>
    ''' Get the Root Node from a Document
    ''' </summary>
    ''' <param name="oXmlDocument">
    '''    XML Document
    ''' </param>
    ''' <param name="sNodeName">
    '''    Node's name
    ''' </param>
    ''' <param name="FileName">
    '''    Name of the file (for info purposes only)
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetNode(ByVal oXmlDocument As Xml.XmlDocument, _
                                 ByVal sNodeName As String, _
                                 ByVal FileName As String) As XmlNode

        Try
            ' No match returns Nothing without a message. A Nothing document or an invalid node
            ' name shows a message and also returns Nothing.
            GetNode = oXmlDocument.SelectSingleNode("//" & sNodeName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, System.Windows.Forms.Application.ProductName & ": " & FileName)
            GetNode = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Get a node from the Document
    ''' </summary>
    ''' <param name="oXmlRootNode">
    '''    Root Node
    ''' </param>
    ''' <param name="sTagName">
    '''    Tag name
    ''' </param>
    ''' <param name="sNodeName">
    '''    Node's name
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetNodeByTag(ByVal oXmlRootNode As XmlNode, _
                                 ByVal sTagName As String, _
                                 ByVal sNodeName As String) As XmlNode

        GetNodeByTag = Nothing
        Try
            ' Get the node in the document
            '
            GetNodeByTag = oXmlRootNode.SelectSingleNode(sTagName & " [@name='" & sNodeName & "']")
        Catch ex As Exception

            GetNodeByTag = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Create a new node 
    ''' </summary>
    ''' <param name="sElement">
    '''    Element Name to search
    ''' </param>
    ''' <param name="sNodeName">
    '''    Node's name
    ''' </param>
    ''' <param name="sInnerText">
    '''    Inner Text 
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Function CreateNode(ByVal sElement As String, _
                                ByVal sNodeName As String, _
                                ByVal sInnerText As String) As XmlNode

        ' Create new node 
        '
        CreateNode = oXmlDoc.CreateNode(XmlNodeType.Element, sElement, "")

        ' Set values 
        '
        CreateNode.InnerText = sInnerText
        ' The node is created in this document but not attached, so Save does not write it until
        ' it is appended to a node in the tree.
        AppendEditAttribute(CreateNode, "name", sNodeName)
    End Function

    ''' <summary>
    ''' Append or edit an attribute in a XML node
    ''' </summary>
    ''' <param name="oXmlNode">
    '''    XML node
    ''' </param>
    ''' <param name="sAttributeName">
    '''    Attribute's name
    ''' </param>
    ''' <param name="sAttributeValue">
    '''    Attribute's value
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Sub AppendEditAttribute(ByRef oXmlNode As Xml.XmlNode, _
                             ByVal sAttributeName As String, _
                             ByVal sAttributeValue As String)

        ' Add attribute 'name'
        '
        Dim oXmlAttribute As XmlAttribute
        Try
            ' An absent attribute makes GetNamedItem return Nothing and this assignment throw,
            ' which sends control to the catch to create the attribute.
            Dim oXmlExistingAttribute As XmlNode = oXmlNode.Attributes.GetNamedItem(sAttributeName)
            oXmlExistingAttribute.Value = sAttributeValue
        Catch ex As Exception

            ' The attribute is created by this instance's document, so oXmlNode must belong to
            ' XmlDoc or Append throws.
            oXmlAttribute = oXmlDoc.CreateAttribute(sAttributeName)
            oXmlAttribute.Value = sAttributeValue
            oXmlNode.Attributes.Append(oXmlAttribute)
        End Try
    End Sub

    ''' <summary>
    ''' Create a new node 
    ''' </summary>
    ''' <param name="oXmlRootNode">
    '''    Xml root node of the node (the new Xml Parent node)
    ''' </param>
    ''' <param name="sElement">
    '''    Element Name to search
    ''' </param>
    ''' <param name="sNodeName">
    '''    Node's name
    ''' </param>
    ''' <param name="sInnerText">
    '''    Inner Text 
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Function CreateNode(ByRef oXmlRootNode As XmlNode, _
                                ByVal sElement As String, _
                                ByVal sNodeName As String, _
                                ByVal sInnerText As String) As XmlNode


        ' Create new node 
        '
        CreateNode = Me.CreateNode(sElement, sNodeName, sInnerText)

        ' Append xml child node
        '
        If Not oXmlRootNode Is Nothing Then
            ' The new node belongs to this instance's document, so a parent from another
            ' XmlDocument makes AppendChild throw. When the parent is Nothing, the node is
            ' returned detached.
            oXmlRootNode.AppendChild(CreateNode)
        End If
    End Function

    ''' <summary>
    ''' Save changes in the document
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub Save()

        ' Save file
        '
        oXmlDoc.Save(sFullPath)
    End Sub

    ''' <summary>
    ''' Get EXE path
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetPath() As String

        Dim FI As New System.IO.FileInfo(System.Windows.Forms.Application.ExecutablePath)
        ' The directory holding the running executable, independent of the current working
        ' directory.
        GetPath = FI.Directory.FullName()
    End Function

    ''' <summary>
    ''' Get Setting path (for settings).
    '''  
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetSettingsPath() As String

        Dim sAppDataPath As String
        Dim oDirectoryInfo As System.IO.DirectoryInfo

        ' Folder refers to the current user,
        '     '%LOCALAPPDATA%' (%HOMEPATH%\AppData\Local)
        '
        sAppDataPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        ' Add the product name
        '   
        sAppDataPath = Path.Combine(sAppDataPath, System.Windows.Forms.Application.ProductName)

        ' Does it exists?
        '
        oDirectoryInfo = New IO.DirectoryInfo(sAppDataPath)
        If Not oDirectoryInfo.Exists Then
            ' No, create it
            '
            Try
                oDirectoryInfo.Create()
            Catch ex As Exception
                ' An empty string means the folder could not be created; callers must handle it
                ' before combining file names.
                Return ""
            End Try
        End If

        Return sAppDataPath
    End Function

    ''' <summary>
    ''' Get a sub directory of the EXE path
    ''' </summary>
    ''' <param name="sSubDir">
    '''    Sub directory name
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetPath(ByVal sSubDir As String) As String

        Dim sPath As String = GetPath()
        ' Path.Combine returns sSubDir unchanged when it is rooted. The folder is neither created
        ' nor checked here.
        sPath = System.IO.Path.Combine(sPath, sSubDir)
        Return sPath
    End Function

    ''' <summary>
    ''' Get files that match the filter in the Directory Path
    ''' </summary>
    ''' <param name="sDirectory">
    '''    Directory path
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetFilesInDirectory(ByVal sDirectory As String, ByVal sFilter As String, ByVal bRemoveExtension As Boolean) As List(Of String)

        Dim liSearchedFiles As New List(Of String)
        Dim oDirectoryInfo As New IO.DirectoryInfo(sDirectory)
        ' Nothing catches a missing directory, so that exception reaches the caller. File order is
        ' not guaranteed. A three-letter extension filter such as *.xml also matches longer
        ' extensions that begin with xml.
        For Each oFileInfo As IO.FileInfo In oDirectoryInfo.GetFiles(sFilter)
            Dim sFileName As String = oFileInfo.Name
            If bRemoveExtension Then
                ' The name is cut at the first dot, not the last. "c.xml" gives "c" and
                ' "vb.net.xml" gives "vb", so two files can give the same entry, and a name
                ' starting with a dot gives "".
                Dim iPos As Integer = InStr(sFileName, ".")
                If iPos > 0 Then
                    sFileName = Left(sFileName, iPos - 1)
                End If
            End If
            ' Add to list
            '
            liSearchedFiles.Add(sFileName)
        Next oFileInfo

        ' Return list
        '
        Return liSearchedFiles

    End Function

End Class 'clsXml
