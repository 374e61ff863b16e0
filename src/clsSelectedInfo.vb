''' <summary>
''' Pairs a display text with an API type, showing the text through ToString and treating two
''' instances as equal when both fields match.
''' </summary>
Friend Class clsSelectedInfo
    Private sText As String
    Private enAPIType As clsAPI.APITypeConstants

    Public Sub New(ByVal s_Text As String, ByVal en_APIType As clsAPI.APITypeConstants)
        sText = s_Text
        enAPIType = en_APIType
    End Sub
    Public ReadOnly Property Text() As String
        Get
            Return sText
        End Get
    End Property
    Public ReadOnly Property APIType() As clsAPI.APITypeConstants
        Get
            Return enAPIType
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return (sText)
    End Function
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim oSelectedInfo As clsSelectedInfo

        ' An object of another type fails the cast and is caught, Nothing also gives False, and
        ' otherwise both API type and text must match.
        Try
            oSelectedInfo = obj
            Equals = False
            If Not oSelectedInfo Is Nothing Then
                If oSelectedInfo.APIType = enAPIType Then
                    If oSelectedInfo.sText = sText Then Equals = True
                End If
            End If
        Catch ex As System.Exception
            Equals = False
        End Try
    End Function
End Class
