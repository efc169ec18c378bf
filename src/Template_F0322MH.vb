''' <summary>
''' Each new instance runs InitializeComponent in its constructor, with no other setup.
''' </summary>
Public Class Template_F0322MH
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
