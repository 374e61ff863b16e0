''' <summary>
''' An API catalog that renders one of its entries in the current syntax, as HTML or as text.
''' </summary>
Public Interface CodeConverter
    Function Convert2HTML(ByVal oXmlNode As Xml.XmlNode, ByVal bLineBreaks As Boolean) As String
    Function Convert2Text(ByVal oXmlNode As Xml.XmlNode, ByVal bLineBreaks As Boolean) As String
End Interface
