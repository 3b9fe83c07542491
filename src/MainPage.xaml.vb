' Saves a service-rendered PDF report to a file the user picks. A click opens the chosen stream
' and starts an asynchronous render, and the completion handler writes the returned bytes into it
' and closes it. The file field doubles as a busy flag, so clicks are ignored while a render is
' pending.
Imports System.IO
Imports Telerik.Reporting.Service
Imports Telerik.Reporting.Service.SilverlightClient

Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MainPage
    Inherits UserControl

    Private file As Stream


    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Button1.Click
        Dim dialog As New SaveFileDialog()
        dialog.Filter = "PDF files|*.pdf|All files|*.*"
        ' AndAlso short-circuits, so the dialog is shown only when no save is pending.
        If Me.file Is Nothing AndAlso dialog.ShowDialog() = True Then
            file = dialog.OpenFile()
            Dim serviceClient As New ReportServiceClient(New Uri(Application.Current.Host.Source, "../ReportService.svc"))
            Dim assmString As String = "ClassLibrary1.Report1, ClassLibrary1, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null"
            serviceClient.RenderAsync("PDF", assmString, Nothing, Nothing)
            AddHandler serviceClient.RenderCompleted, AddressOf serviceClient_RenderCompleted
        End If
    End Sub

    Private Sub serviceClient_RenderCompleted(ByVal sender As Object, ByVal e As RenderEventArgs)
        If Me.file IsNot Nothing Then
            Try
                Dim result As RenderingResult = e.RenderingResult
                Me.file.Write(result.DocumentBytes, 0, result.DocumentBytes.Length)
            Finally
                Me.file.Close()
                Me.file.Dispose()
                ' Clearing the field in Finally lets a later click start a new save even if the
                ' write failed.
                Me.file = Nothing
            End Try
        End If
    End Sub

End Class
