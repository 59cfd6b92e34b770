<Assembly: PreApplicationStartMethod(GetType(AspNetMaker9_Travel_System_Centralized.cPageSourceProvider), "Register")>

Namespace AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Mono's page parser sends an HTML comment in a page's client script (from &lt;!-- to --&gt;)
    ''' as plain text, so the code blocks written inside one would be sent as they are instead of
    ''' being run. This provider hands the parser each .aspx page with &lt;!-- written by a code
    ''' block instead: the page sends the same text, and the code blocks after it run.
    ''' </summary>
    Public Class cPageSourceProvider
        Inherits System.Web.Hosting.VirtualPathProvider

        Public Shared Sub Register()
            System.Web.Hosting.HostingEnvironment.RegisterVirtualPathProvider(New cPageSourceProvider())
        End Sub

        Public Overrides Function GetFile(ByVal virtualPath As String) As System.Web.Hosting.VirtualFile
            Dim file As System.Web.Hosting.VirtualFile = Previous.GetFile(virtualPath)
            If file Is Nothing OrElse Not virtualPath.EndsWith(".aspx", StringComparison.OrdinalIgnoreCase) Then Return file
            Return New cPageSource(file)
        End Function

        Private Class cPageSource
            Inherits System.Web.Hosting.VirtualFile

            Private ReadOnly Page As System.Web.Hosting.VirtualFile

            Public Sub New(ByVal page As System.Web.Hosting.VirtualFile)
                MyBase.New(page.VirtualPath)
                Me.Page = page
            End Sub

            Public Overrides Function Open() As System.IO.Stream
                Dim text As String
                Using reader As New System.IO.StreamReader(Page.Open())
                    text = reader.ReadToEnd()
                End Using
                Return New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(text.Replace("<!--", "<%= ""<!"" & ""--"" %>")))
            End Function

        End Class

    End Class

End Namespace
