Imports System.IO
Imports Xunit

Public Class Tests

    ''' <summary>
    ''' Each argument becomes one console input line read by ReadLine, and everything written during
    ''' the whole session is returned as one string.
    ''' </summary>
    Private Function Run(ParamArray lines() As String) As String
        Dim output As New StringWriter()
        Console.SetIn(New StringReader(String.Join(vbLf, lines)))
        Console.SetOut(output)
        VBSilverlightApplication1.Browser.Main()
        Return output.ToString()
    End Function

    <Fact>
    Public Sub Button1SavesTheReportAsPdfAfterACancelledDialog()
        Dim path = IO.Path.GetTempFileName()
        ' The first click's dialog gets an empty name and so is cancelled; the second click's
        ' dialog gets the temp path, and the PDF is saved there.
        Dim output = Run("Button1", "", "Button1", path)
        Assert.StartsWith("VBSilverlightApplication1.MainPage", output)
        Assert.DoesNotContain("Error", output)
        Dim pdf = File.ReadAllText(path)
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("(ClassLibrary1.Report1, ClassLibrary1, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null) Tj", pdf)
    End Sub

    <Fact>
    Public Sub UnhandledErrorIsReportedToThePage()
        ' The folder does not exist, so creating the file fails, and the error is expected to
        ' appear in the output as script text.
        Dim output = Run("Button1", "/no/such/folder/report.pdf")
        Assert.Contains("throw new Error(""Unhandled Error in Silverlight Application Could not find a part of the path", output)
    End Sub

End Class
