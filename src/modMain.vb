''' <summary>
''' Program-wide state.
''' </summary>
Public Module modMain
    ''' <summary>
    ''' The syntax in use: set by clsHelpRoutines.LoadSyntaxes and frmMain.SyntaxSelected.
    ''' </summary>
    Public oSyntax As clsSyntax
End Module
