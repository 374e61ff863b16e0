Imports System.Xml

''' <summary>
''' Holds four settings in memory. They are read once when the object is constructed and written
''' back to disk only by Save.
''' </summary>
Public Class clsSettings
	Inherits clsXml

	Private Const sROOT_NODE_DESCRIPTOR As String = "settings"
    Private Const sFILE_NAME As String = "settings.xml"

	Private Const sVERSION As String = "1.0"

	Private Const sELEMENT As String = "setting"

	Private Const sELEMENT_NAME_API As String = "API"
	Private Const sELEMENT_NAME_LANGUAGE As String = "Language"
	Private Const sELEMENT_NAME_RESOLVE_DEPENDENCIES As String = "ResolveDependencies"
	Private Const sELEMENT_NAME_SYNTAX As String = "Syntax"

	Private Const sELEMENT_ATTRIBUTE_OPTION As String = "option"
	''' <summary>
	''' Save writes this as an empty attribute on the root node, and the constructor never reads it
	''' back.
	''' </summary>
	Private Const sELEMENT_ATTRIBUTE_IDENTIFIER As String = "settings"

	Private bResolveDependencies As Boolean
	Private sAPIName As String
	Private sLanguage As String
    Private sSyntax As String

	''' <summary>
	''' A missing or invalid settings file leaves the names empty and ResolveDependencies False.
	''' </summary>
	Public Sub New()
		' The base is given the same folder, file name, version and root node name that Save later
		' writes, so a saved file is the one the next instance reads.
		MyBase.New(clsXml.GetSettingsPath(), clsSettings.sFILE_NAME, clsSettings.sVERSION, clsSettings.sROOT_NODE_DESCRIPTOR, "", True)

		' When ValidFile is False, GetInnerText is never called, and each field gets the explicit
		' default set in the Else branch.
		If MyBase.ValidFile Then
            sAPIName = GetInnerText(sELEMENT, sELEMENT_NAME_API, "")
            sLanguage = GetInnerText(sELEMENT, sELEMENT_NAME_LANGUAGE, "")
            sSyntax = GetInnerText(sELEMENT, sELEMENT_NAME_SYNTAX, "")
            ' The default "0" makes a missing ResolveDependencies element read as False.
            bResolveDependencies = clsHelpRoutines.StringToBool(GetInnerText(sELEMENT, sELEMENT_NAME_RESOLVE_DEPENDENCIES, "0"))
		Else
			sAPIName = ""
			sLanguage = ""
            sSyntax = ""
			bResolveDependencies = False
		End If
	End Sub

	''' <summary>
	''' Writes each value as a setting element named API, Language, Syntax or ResolveDependencies,
	''' the same names the constructor reads. The flag is written as "1" or "0".
	''' </summary>
	Public Sub Save()
        Dim sFileName As String
		Dim xmlMain As XmlNode

        ' The path is built from GetSettingsPath plus sFILE_NAME, the same pair the constructor
        ' passes to the base class.
        sFileName = clsXml.GetSettingsPath()
        sFileName = IO.Path.Combine(sFileName, sFILE_NAME)

        Call CreateNewXmlDocument(sVERSION_ATTRIBUTE_NAME, clsSettings.sVERSION, sFileName)
        ' xmlMain is the root node that the base class selects by sMAIN_NODE. All four setting
        ' elements below are appended under it.
        xmlMain = XmlDoc.SelectSingleNode(sMAIN_NODE)
        AppendEditAttribute(xmlMain, sELEMENT_ATTRIBUTE_IDENTIFIER, "")

        Call CreateNode(xmlMain, clsSettings.sELEMENT, clsSettings.sELEMENT_NAME_API, sAPIName)
        Call CreateNode(xmlMain, clsSettings.sELEMENT, clsSettings.sELEMENT_NAME_LANGUAGE, sLanguage)
        Call CreateNode(xmlMain, clsSettings.sELEMENT, clsSettings.sELEMENT_NAME_SYNTAX, sSyntax)
        Call CreateNode(xmlMain, clsSettings.sELEMENT, clsSettings.sELEMENT_NAME_RESOLVE_DEPENDENCIES, clsHelpRoutines.BoolToString(bResolveDependencies))
		' The MyBase qualifier is required because this class declares its own Save. An
		' unqualified call would re-enter this method instead of writing the file.
		Call MyBase.Save()
	End Sub

	''' <summary>
	''' Each setter changes only the in-memory field, and nothing reaches the file until Save is
	''' called.
	''' </summary>
	Public Property APIName() As String
		Get
			Return sAPIName
		End Get
		Set(ByVal Value As String)
			sAPIName = Value
		End Set
	End Property
	Public Property Language() As String
		Get
			Return sLanguage
		End Get
		Set(ByVal Value As String)
			sLanguage = Value
		End Set
	End Property
	Public Property ResolveDependencies() As Boolean
		Get
			Return Me.bResolveDependencies
		End Get
		Set(ByVal Value As Boolean)
			Me.bResolveDependencies = Value
		End Set
	End Property
    Public Property Syntax() As String
        Get
            Return sSyntax
        End Get
        Set(ByVal value As String)
            sSyntax = value
        End Set
    End Property

End Class
