Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MainPage

    Friend WithEvents Button1 As Button

    Public Sub InitializeComponent()
        Application.LoadComponent(Me, New Uri("/VBSilverlightApplication1;component/MainPage.xaml", UriKind.Relative))
        Me.Button1 = Me.FindName("Button1")
    End Sub

End Class
