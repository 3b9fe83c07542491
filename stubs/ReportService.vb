' Stand-in for the site's report service and its Silverlight client, which can't be had here:
' RenderAsync renders a one-page PDF that shows the report's name, and answers later, as the service does.
Imports System.Text
Imports System.Windows

Namespace Global.Telerik.Reporting.Service

    Public Class RenderingResult
        Public DocumentBytes As Byte()
    End Class

End Namespace

Namespace Global.Telerik.Reporting.Service.SilverlightClient

    Public Class RenderEventArgs
        Public RenderingResult As RenderingResult
    End Class

    Public Class ReportServiceClient
        Public Event RenderCompleted(sender As Object, e As RenderEventArgs)

        Public Sub New(address As Uri)
        End Sub

        Public Sub RenderAsync(format As String, report As String, deviceInfo As Object, parameters As Object)
            Dim content = $"BT /F1 12 Tf 40 750 Td ({report}) Tj ET"
            Dim pdf = $"%PDF-1.4
1 0 obj <</Type/Catalog/Pages 2 0 R>> endobj
2 0 obj <</Type/Pages/Kids[3 0 R]/Count 1>> endobj
3 0 obj <</Type/Page/Parent 2 0 R/MediaBox[0 0 612 792]/Contents 4 0 R/Resources<</Font<</F1<</Type/Font/Subtype/Type1/BaseFont/Helvetica>>>>>>>> endobj
4 0 obj <</Length {content.Length}>> stream
{content}
endstream endobj
trailer <</Size 5/Root 1 0 R>>
%%EOF
"
            Dim e As New RenderEventArgs With {.RenderingResult = New RenderingResult With {.DocumentBytes = Encoding.ASCII.GetBytes(pdf)}}
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Sub() RaiseEvent RenderCompleted(Me, e)))
        End Sub
    End Class

End Namespace
