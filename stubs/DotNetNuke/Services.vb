' Stand-in for the host program's services: localization from .resx files, module error display,
' navigation and the file store.
Imports System.Threading
Imports System.Xml
Imports DotNetNuke.Common.Utilities

Namespace Services.Localization

    Public NotInheritable Class Localization
        ''' <summary>The key's text from file.resx; a key without a dot is looked up as key.Text.</summary>
        Public Shared Function GetString(ByVal key As String, ByVal resourceFileRoot As String) As String
            If Not key.Contains(".") Then key &= ".Text"
            Dim document As New XmlDocument
            document.Load(HttpContext.Current.Server.MapPath(resourceFileRoot & ".resx"))
            Dim value As XmlNode = document.SelectSingleNode("/root/data[@name='" & key & "']/value")
            Return If(value Is Nothing, Nothing, value.InnerText)
        End Function

        ''' <summary>Each column's header text is a key; its text is key.Header in the file.</summary>
        Public Shared Sub LocalizeGridView(ByRef grid As GridView, ByVal resourceFile As String)
            For Each column As DataControlField In grid.Columns
                Dim text As String = GetString(column.HeaderText & ".Header", resourceFile)
                If text IsNot Nothing Then column.HeaderText = text
            Next
        End Sub
    End Class

End Namespace

Namespace Services.Exceptions

    Public Module Exceptions
        ''' <summary>Shows the error in the module's place; a redirect's thread abort goes on as it is.</summary>
        Public Sub ProcessModuleLoadException(ByVal ctrl As Control, ByVal exc As Exception)
            If TypeOf exc Is ThreadAbortException Then Return
            ctrl.Controls.Add(New LiteralControl("<div class=""NormalRed"">" & HttpUtility.HtmlEncode(exc.Message) & "</div>"))
        End Sub
    End Module

End Namespace

Namespace Services.FileSystem

    Public Class FileInfo
        Public Property Folder As String
        Public Property FileName As String
    End Class

    Public Class FileController
        Public Function GetFileById(ByVal FileId As Integer, ByVal PortalId As Integer) As FileInfo
            Using dr As IDataReader = SqlHelper.ExecuteReader(Config.GetConnectionString(), "GetFileById", FileId, PortalId)
                If Not dr.Read Then Return Nothing
                Return New FileInfo With {.Folder = dr.GetString(0), .FileName = dr.GetString(1)}
            End Using
        End Function
    End Class

End Namespace

Namespace Common

    Public Module Globals
        ''' <summary>The host page's address without the edit control.</summary>
        Public Function NavigateURL() As String
            Dim request As HttpRequest = HttpContext.Current.Request
            Dim query As Specialized.NameValueCollection = HttpUtility.ParseQueryString(request.Url.Query)
            query.Remove("ctl")
            Return request.Path & If(query.Count > 0, "?" & query.ToString(), "")
        End Function
    End Module

End Namespace

Namespace UI.UserControls

    Public Class SectionHeadControl
        Inherits Label
    End Class

    Public Class LabelControl
        Inherits Label
    End Class

    Public Class TextEditor
        Inherits TextBox
    End Class

    Public Class UrlControl
        Inherits TextBox

        Public Property Url As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class

End Namespace
