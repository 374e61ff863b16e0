' Loads a translation XML file into a lookup of display texts and tooltips and applies them to
' Windows Forms controls and menus. The constructor lets clsXml open and check the file, then
' LoadSections and EnterTexts fill one dictionary keyed SECTION.VARIABLE.Text or
' SECTION.VARIABLE.Tooltip with upper-cased names. GetText and GetToolTip rebuild those keys, and
' the form, control and menu loaders walk the UI tree, looking up each item by its Name within one
' section. A shared instance, chosen by the current culture through GetLanguageFile, is created on
' first use of the Language property.
Imports System.Xml

Public Class clsLanguage
	Inherits clsXml

	Private Const sROOT_NODE_DESCRIPTOR_NAME As String = "language"
	Private Const sROOT_NODE_DESCRIPTOR_VALUE As String = ""
	Private Const sVERSION As String = "1.0"

	Public Const sSUBDIR As String = "Language"

    Private Const sSECTION As String = "section"
    Private Const sSECTION_TRANS As String = "trans"
    Private Const sSEPARATOR As String = "."

    Private Const sTRANS_NAME As String = "name"
    Private Const sTRANS_TEXT As String = "Text"
    Private Const sTRANS_TOOLTIP As String = "Tooltip"

    Private bValidFile As Boolean
    ''' <summary>
    ''' Nothing when the base file was invalid; otherwise filled once by the constructor and only
    ''' read afterwards.
    ''' </summary>
    Private dctTrans As Dictionary(Of String, String)
	Private sLanguageName As String
	''' <summary>
	''' Cached instance for the Language property; once set it is never replaced.
	''' </summary>
	Private Shared oLanguage As clsLanguage = Nothing

	''' <summary>
	''' Tries an exact culture match first, then the part before the hyphen, e.g. de-AT falls back
	''' to a file named de and returns de.xml. Names are compared without extension and ignoring
	''' case, and ".xml" is appended only to the match; with no match or no files the result is an
	''' empty string.
	''' </summary>
	Public Shared Function GetLanguageFile() As String
		Dim iPos As Integer
		Dim Languages As List(Of String)
		Dim sCulture As String = ""
		Dim sLang As String
        Dim sPath As String

		sPath = clsXml.GetPath(sSUBDIR)

		Languages = clsXml.GetFilesInDirectory(sPath, "*.xml", True)
		If Languages.Count > 0 Then

			sLang = System.Globalization.CultureInfo.CurrentCulture.Name.ToUpperInvariant()
			For Each sName As String In Languages
				If sName.ToUpperInvariant = sLang Then
					sCulture = sName
					Exit For
				End If
			Next

			If Len(sCulture) = 0 Then
				iPos = InStr(sLang, "-")
				If iPos > 0 Then
					sLang = Left(sLang, iPos - 1)

					For Each sName As String In Languages
						If sName.ToUpperInvariant = sLang Then
							sCulture = sName
							Exit For
						End If
					Next
				End If
			End If

			If Len(sCulture) > 0 Then sCulture = sCulture & ".xml"
		End If

		Return sCulture
	End Function
	Public Shared ReadOnly Property Language As clsLanguage
		Get
			' Built lazily on first access, so the culture in effect at that moment decides the
			' language for the rest of the run.
			If oLanguage Is Nothing Then
				Dim sLanguageFile As String = GetLanguageFile()
				oLanguage = New clsLanguage(sLanguageFile)
			End If
			Return oLanguage
		End Get
	End Property
	''' <summary>
	''' The file counts as valid only if the base class accepts it and the root has at least one
	''' section element; the language name comes from the root descriptor value either way.
	''' </summary>
	Public Sub New(ByVal sFileName As String)
        MyBase.New(clsXml.GetPath(clsLanguage.sSUBDIR), sFileName, clsLanguage.sVERSION, clsLanguage.sROOT_NODE_DESCRIPTOR_NAME, clsLanguage.sROOT_NODE_DESCRIPTOR_VALUE)

		bValidFile = MyBase.ValidFile
		dctTrans = Nothing
		sLanguageName = RootDescriptorValue

		If bValidFile Then
			dctTrans = New Dictionary(Of String, String)
			Dim oSections As XmlNodeList = RootNode.SelectNodes(sSECTION)

			bValidFile = (oSections.Count > 0)
			If bValidFile Then
				Call LoadSections(oSections)
			End If
		End If
	End Sub

    Private Sub LoadSections(ByRef oSections As XmlNodeList)
        Dim oTranslations As XmlNodeList
        Dim sVariableName As String
        Dim sSectionName As String
        Dim sText As String
        Dim sToolTip As String

        For Each oSection As XmlNode In oSections
            ' Section and variable names are upper-cased here and again in GetText and GetToolTip,
            ' so lookups ignore case.
            sSectionName = clsXml.GetAttributeValue(oSection, sTRANS_NAME, "").ToUpperInvariant()
            sText = clsXml.GetAttributeValue(oSection, sTRANS_TEXT, "")
            If Len(sSectionName) > 0 Then

                ' The section's own Text is stored under the variable name " " with no tooltip,
                ' e.g. section frmMain with Text Main becomes key "FRMMAIN. .Text", which
                ' LoadTranslationIntoForm reads as the form caption.
                Me.EnterTexts(sSectionName, " ", sText, Nothing)

                oTranslations = oSection.SelectNodes(sSECTION_TRANS)
                For Each oTranslation As XmlNode In oTranslations
                    sVariableName = clsXml.GetAttributeValue(oTranslation, sTRANS_NAME, "").ToUpperInvariant()
                    sText = clsXml.GetAttributeValue(oTranslation, sTRANS_TEXT, "")
                    sToolTip = clsXml.GetAttributeValue(oTranslation, sTRANS_TOOLTIP, "")
                    Call EnterTexts(sSectionName, sVariableName, sText, sToolTip)
                Next
            Else
                ' A section without a name marks the whole file invalid and stops loading; entries
                ' already added stay in the dictionary.
                bValidFile = False
                Exit Sub
            End If
        Next
    End Sub
    Private Sub EnterTexts(ByVal sSectionName As String, ByVal sVariableName As String, ByVal sText As String, ByVal sToolTip As String)
        ' Entries with an empty section or variable name are dropped. Missing attributes arrive as
        ' empty strings, not Nothing, so an empty Text is still stored.
        If Len(sSectionName) > 0 And Len(sVariableName) > 0 Then
            'change the Product name to the app's product name
            'these lines were added to enable the "About" dialog box text " Run time" to save the product name.
            If sText IsNot Nothing Then
                sText = sText.Replace("%PRODUCTNAME%", Application.ProductName)
                Try
                    ' Dictionary.Add throws on a repeated key and the empty Catch swallows it, so
                    ' the first definition of a key wins.
                    dctTrans.Add(sSectionName & sSEPARATOR & sVariableName & sSEPARATOR & sTRANS_TEXT, sText)
                Catch
                End Try
            End If

            If sToolTip IsNot Nothing Then
                sToolTip = sToolTip.Replace("%PRODUCTNAME%", Application.ProductName)
                Try
                    dctTrans.Add(sSectionName & sSEPARATOR & sVariableName & sSEPARATOR & sTRANS_TOOLTIP, sToolTip)
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the key is absent, but an empty string when the entry exists with an
    ''' empty Text attribute.
    ''' </summary>
    Public Function GetText(ByVal sSectionName As String, ByVal sVariableName As String) As String
        Dim key As String = sSectionName.ToUpperInvariant() & sSEPARATOR & _
                sVariableName.ToUpperInvariant() & sSEPARATOR & _
                sTRANS_TEXT
        Dim sText As String = GetTransValue(key)
        Return sText
    End Function
    Public Function GetToolTip(ByVal sSectionName As String, ByVal sVariableName As String) As String
        Dim key As String = sSectionName.ToUpperInvariant() & sSEPARATOR & _
                sVariableName.ToUpperInvariant() & sSEPARATOR & _
                sTRANS_TOOLTIP
        Dim sToolTip As String = GetTransValue(key)
        Return sToolTip
    End Function
    ''' <summary>
    ''' A missing key and an unloaded dictionary both raise exceptions here, and both become
    ''' Nothing.
    ''' </summary>
    Private Function GetTransValue(ByVal Key As String) As String
        Dim sText As String
        Try
            sText = dctTrans.Item(Key)
        Catch ex As Exception
            Return Nothing
        End Try
        Return sText
    End Function
    Public Sub GetTexts(ByVal sSectionName As String, ByVal sVariableName As String, ByRef sText As String, ByRef sToolTip As String)
        sText = GetText(sSectionName, sVariableName)
        sToolTip = GetToolTip(sSectionName, sVariableName)
    End Sub
    Public Sub LoadTranslationIntoForm(ByRef frm As Form, ByRef oToolTip As ToolTip)
        Dim sSectionName As String = ""
        Dim sText As String = ""
        Dim controls As Control.ControlCollection

        If bValidFile Then
            sSectionName = frm.Name
            sText = GetText(sSectionName, " ")
            If Len(sText) > 0 Then frm.Text = sText

            controls = frm.Controls
            ' Existing tooltips are cleared first, so ones from an earlier call do not stay on
            ' controls that now have none.
            oToolTip.RemoveAll()
            Call LoadTranslationIntoControls(sSectionName, controls, oToolTip)
        End If
    End Sub
    Public Sub LoadTranslationIntoControls(ByVal sSectionName As String, ByRef colControls As Control.ControlCollection, ByRef oToolTip As ToolTip)
        Dim sText As String = ""
        Dim sToolTip As String = ""
        Dim SubControls As Control.ControlCollection
        Dim oControl As System.Windows.Forms.Control

        If bValidFile Then
            For Each oControl In colControls

                GetTexts(sSectionName, oControl.Name, sText, sToolTip)
                ' Text is applied whenever an entry exists, even an empty one, which blanks the
                ' control; a tooltip is set only when non-empty.
                If sText IsNot Nothing Then oControl.Text = sText
                If Len(sToolTip) > 0 Then oToolTip.SetToolTip(oControl, sToolTip)

                SubControls = oControl.Controls
                ' Nested controls are searched recursively but still under the form's section,
                ' each looked up by its own Name.
                LoadTranslationIntoControls(sSectionName, SubControls, oToolTip)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Unlike the form loaders this does not check ValidFile; lookups then return Nothing and the
    ''' Len checks leave menus unchanged.
    ''' </summary>
    Public Sub LoadMenuItems(ByVal sSectionName As String, ByRef oMenu As MenuStrip)
        Dim Menu As ToolStripMenuItem

        For Each MainItem As ToolStripMenuItem In oMenu.Items
            Menu = MainItem
            LoadMenuItem(sSectionName, Menu)
        Next
    End Sub
    Private Sub LoadMenuItem(ByVal sSectionName As String, ByRef oMenuItem As ToolStripMenuItem)
        Dim curDropDown As Object
        Dim MenuItem As ToolStripMenuItem
        Dim sText As String
        Dim sToolTip As String = ""

        sText = ""
        GetTexts(sSectionName, oMenuItem.Name, sText, sToolTip)
        ' Menu text changes only for non-empty entries, unlike controls, where an empty entry
        ' clears the text.
        If Len(sText) > 0 Then oMenuItem.Text = sText
        If Len(sToolTip) > 0 Then oMenuItem.ToolTipText = sToolTip

        For nDropDown As Integer = 0 To oMenuItem.DropDownItems.Count - 1
            curDropDown = oMenuItem.DropDownItems(nDropDown)
            ' Separators are skipped because they are not ToolStripMenuItem instances and carry no
            ' translatable text.
            If TypeOf curDropDown Is ToolStripSeparator Then
                'do nothing (don't try to display translation)
            Else
                MenuItem = curDropDown
                LoadMenuItem(sSectionName, MenuItem)
            End If
        Next
    End Sub

    Public ReadOnly Property LanguageName() As String
        Get
            Return sLanguageName
        End Get
    End Property
    Public ReadOnly Property ValidFile() As Boolean
        Get
            Return bValidFile
        End Get
    End Property
End Class
