Imports System.Xml


''' <summary>
''' datacontainer only
''' </summary>
''' <remarks>Just a datacontainer</remarks>
Public Class clsBgwAPI

#Region "Properties"
    ''' <summary>
    ''' Plain public fields with no checks; callers set and read them directly.
    ''' </summary>
    Public DataTable As DataTable
    Public sTAG As String
    Public oXmlRootNode As XmlNode

#End Region

End Class
