''' <summary>
''' Pairs a display text with one of four sort modes; ToString returns the text, so list controls
''' show it while the chosen SortConstants value stays available through Sort.
''' </summary>
Public Class clsSort
    Public Enum SortConstants
        Ascending
        Descending
        ConstsEnumsStructsDecs
        DecsStructsEnumsConsts
    End Enum

    Private sText As String
    Private enSort As SortConstants

    Public Sub New(ByVal s_Text As String, ByVal en_Sort As SortConstants)
        sText = s_Text
        enSort = en_Sort
    End Sub
    Public ReadOnly Property Text() As String
        Get
            Return sText
        End Get
    End Property
    Public ReadOnly Property Sort() As SortConstants
        Get
            Return enSort
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return (sText)
    End Function
End Class
