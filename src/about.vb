''' <summary>
''' Help box. Form1.ShowAboutBox opens it as a dialog of the main window.
''' </summary>
Public Class about
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
