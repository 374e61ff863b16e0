''' <summary>
''' A block of a syntax file (definitions, declarations, enumerations, structures) whose values
''' are read from the apiinfo root node or cleared to "".
''' </summary>
Public Interface ProglangFile
    Sub ClearVariables()
    Sub LoadVariables(ByVal oXmlRootNode As Xml.XmlNode)
End Interface
