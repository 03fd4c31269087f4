' Stand-in for DotNetNuke: DotNetNuke.Services.Localization.Localization (reads the control's .resx).
Imports System.Web
Imports System.Web.Caching
Imports System.Web.Hosting
Imports System.Xml

Namespace DotNetNuke.Services.Localization

    Public Class Localization

        ''' <summary>
        ''' The text of the key in the resource file (an app-relative path such as
        ''' ~/DesktopModules/EvroLor/MightyLMS/App_LocalResources/Configuration.ascx.resx; ".resx" is
        ''' added when missing). A key without a suffix is also looked up as "key.Text".
        ''' A missing file or key gives "".
        ''' </summary>
        Public Shared Function GetString(key As String, resourceFileRoot As String) As String
            Dim value As String = Nothing
            If TryGetString(key, resourceFileRoot, value) Then Return value
            Return String.Empty
        End Function

        Friend Shared Function TryGetString(key As String, resourceFileRoot As String, ByRef value As String) As Boolean
            value = Nothing
            If String.IsNullOrEmpty(key) OrElse String.IsNullOrEmpty(resourceFileRoot) Then Return False
            Dim entries As Dictionary(Of String, String) = ReadResx(resourceFileRoot)
            If entries Is Nothing Then Return False
            If entries.TryGetValue(key, value) Then Return True
            If key.IndexOf("."c) < 0 AndAlso entries.TryGetValue(key & ".Text", value) Then Return True
            value = Nothing
            Return False
        End Function

        ''' <summary>The file's data entries by name (case-insensitive), cached until the file changes; Nothing when there is no file.</summary>
        Private Shared Function ReadResx(resourceFile As String) As Dictionary(Of String, String)
            Dim path As String = resourceFile
            If Not path.EndsWith(".resx", StringComparison.OrdinalIgnoreCase) Then path &= ".resx"
            Dim physical As String
            If path.StartsWith("~") OrElse path.StartsWith("/") Then
                If HostingEnvironment.IsHosted Then
                    physical = HostingEnvironment.MapPath(path)
                Else
                    physical = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, path.TrimStart("~"c, "/"c).Replace("/"c, IO.Path.DirectorySeparatorChar))
                End If
            Else
                physical = path
            End If
            Dim cacheKey As String = "DotNetNuke.Localization:" & physical
            Dim cached As Dictionary(Of String, String) = TryCast(HttpRuntime.Cache.Get(cacheKey), Dictionary(Of String, String))
            If cached IsNot Nothing Then Return cached
            If Not IO.File.Exists(physical) Then Return Nothing
            Dim entries As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim doc As New XmlDocument()
            doc.Load(physical)
            For Each node As XmlNode In doc.SelectNodes("/root/data")
                Dim nameAttr As XmlAttribute = node.Attributes("name")
                If nameAttr Is Nothing Then Continue For
                Dim valueNode As XmlNode = node.SelectSingleNode("value")
                entries(nameAttr.Value) = If(valueNode Is Nothing, String.Empty, valueNode.InnerText)
            Next
            HttpRuntime.Cache.Insert(cacheKey, entries, New CacheDependency(physical))
            Return entries
        End Function

    End Class

End Namespace
