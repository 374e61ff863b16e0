''' <summary>
''' Holds a file name and a descriptive text, both set only in the constructor. ToString returns the
''' text, so lists that show items through ToString display Info while FileName stays attached.
''' </summary>
Public Class clsFileNameInfo
#Region "Variables"
    Private sFileName As String
    Private sInfo As String
#End Region

#Region "Properties"
    Public ReadOnly Property FileName As String
        Get
            Return Me.sFileName
        End Get
    End Property

    Public ReadOnly Property Info As String
        Get
            Return Me.sInfo
        End Get
    End Property

#End Region

#Region "Functions"

    Public Sub New(ByVal s_FileName As String, ByVal s_Info As String)
        Me.sFileName = s_FileName
        Me.sInfo = s_Info
    End Sub

    Public Overrides Function ToString() As String
        Return Me.sInfo
    End Function

#End Region

End Class
