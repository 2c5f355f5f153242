' Implements the tab data contract against SQL Server stored procedures through SqlHelper. The
' constructor reads the default "data" provider settings once, taking the connection string,
' database owner and object qualifier; GetName then combines owner and qualifier with each
' procedure's base name. Writes pass entity fields by position and return nothing, while the two
' read methods turn rows into new entities and derive TabSrcView from TabSrc.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.ApplicationBlocks.Data

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Framework.Providers
Imports DotNetNuke.Services
Imports DotNetNuke.Services.FileSystem

Public Class SqlDataProvider
    Inherits DataProvider

#Region " Private Members "
    ' Standard Constants

    Private Const ObjectPrefix As String = ""
    ''' <summary>
    ''' Attribute names looked up on the default provider's configuration entry in the constructor.
    ''' </summary>
    Private Const ConnectionStringProperty As String = "connectionString"
    Private Const ConnectionStringNameProperty As String = "connectionStringName"
    Private Const ProviderPathProperty As String = "providerPath"
    Private Const ObjectQualifierProperty As String = "objectQualifier"
    Private Const DatabaseOwnerProperty As String = "databaseOwner"

    ' Tab iFrame constants  

    ' Tabs 
    Private Const TabIFrameAddTab As String = "mfTabIFrame_AddTab"
    ''' <summary>
    ''' Procedure base names; GetName puts owner and qualifier in front of each one before the call.
    ''' </summary>
    Private Const TabIFrameUpdateTab As String = "mfTabIFrame_UpdateTab"
    Private Const TabIFrameGetTab As String = "mfTabIFrame_GetTab"
    Private Const TabIFrameGetTabs As String = "mfTabIFrame_GetTabs"
    Private Const TabIFrameDeleteTab As String = "mfTabIFrame_DeleteTab"

    Private Const TabIFrameTabUp As String = "mfTabIframe_TabUp"
    Private Const TabIFrameTabDown As String = "mfTabIframe_TabDown"

    Private Const TabIFrameLastTab As String = "mfTabIframe_LastTab"
    Private Const TabIFrameValidTab As String = "mfTabIFrame_GetValidTab"

    Private Const TabIFrameAddCSS As String = "mfTabCSS_Add"
    Private Const TabIFrameUpdateCSS As String = "mfTabCSS_Update"
    Private Const TabIFrameGetCSSProperty As String = "mfTabCSS_GetProperty"
    Private Const TabIFrameGetCSSPropertyPresent As String = "mfTabCSS_GetPropertyPresent"
    Private Const TabIFrameGetCSSProperties As String = "mfTabCSS_GetProperties"
    Private Const TabIFrameDeleteCSS As String = "mfTabCSS_Delete"

    Private Const IFrameAddParameter As String = "AddParameter"
    Private Const IFrameDeleteParameter As String = "DeleteParameter"
    Private Const IFrameGetParameter As String = "GetParameter"
    Private Const IFrameGetParameters As String = "GetParameters"
    Private Const IFrameUpdateParameter As String = "UpdateParameter"

#End Region

#Region " Public Shared Methods "

    ''' <summary>
    ''' Initialized before the constructor body runs, so New can read it; ProviderType is the "data"
    ''' constant inherited from DataProvider.
    ''' </summary>
    Private _providerConfiguration As ProviderConfiguration = ProviderConfiguration.GetProviderConfiguration(ProviderType)
    Private _connectionString As String
    Private _providerPath As String
    Private _objectQualifier As String
    Private _databaseOwner As String

    Public Sub New()

        ' Read the configuration specific information for this provider
        Dim objProvider As Provider = CType(_providerConfiguration.Providers(_providerConfiguration.DefaultProvider), Provider)

        ' Read the attributes for this provider

        'Get Connection string from web.config
        _connectionString = Config.GetConnectionString()

        ' The provider attribute is used only when the site-wide connection string comes back
        ' empty, so a configured site string always wins.
        If _connectionString = "" Then
            ' Use connection string specified in provider
            _connectionString = objProvider.Attributes(ConnectionStringProperty)
        End If

        _providerPath = objProvider.Attributes(ProviderPathProperty)

        _objectQualifier = objProvider.Attributes(ObjectQualifierProperty)
        ' Normalized to end in an underscore so GetName can concatenate directly: "dnn" becomes
        ' "dnn_", "dnn_" stays as is, and an unset value is left alone.
        If _objectQualifier <> "" AndAlso _objectQualifier.EndsWith("_") = False Then
            _objectQualifier += "_"
        End If

        _databaseOwner = objProvider.Attributes(DatabaseOwnerProperty)
        ' Same normalization with a dot: "dbo" becomes "dbo.".
        If _databaseOwner <> "" AndAlso _databaseOwner.EndsWith(".") = False Then
            _databaseOwner += "."
        End If

    End Sub

    ''' <summary>
    ''' Read-only views of the values fixed in the constructor; nothing changes them afterward.
    ''' </summary>
    Public ReadOnly Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
    End Property

    Public ReadOnly Property ProviderPath() As String
        Get
            Return _providerPath
        End Get
    End Property

    Public ReadOnly Property ObjectQualifier() As String
        Get
            Return _objectQualifier
        End Get
    End Property

    Public ReadOnly Property DatabaseOwner() As String
        Get
            Return _databaseOwner
        End Get
    End Property

#End Region

#Region "Tabs"

    Public Overrides Sub mfTabIFrame_AddTab(ByVal param As mfIFrameTabs_Entity)
        ' SqlHelper matches these values to the procedure's parameters by position, so this order
        ' (ModuleId, TabId, TabName, TabSrc) must follow the procedure's declaration. No ID is
        ' sent and none is read back.
        SqlHelper.ExecuteNonQuery(ConnectionString, GetName(TabIFrameAddTab), param.ModuleId, param.TabId, param.TabName, param.TabSrc)
    End Sub

    Public Overrides Sub mfTabIFrame_UpdateTab(ByVal param As mfIFrameTabs_Entity)
        ' Same positional rule, with ID leading; TabSrcView is never sent, so only TabSrc is
        ' stored.
        SqlHelper.ExecuteNonQuery(ConnectionString, GetName(TabIFrameUpdateTab), param.ID, param.ModuleId, param.TabId, param.TabName, param.TabSrc)
    End Sub

    Public Overrides Function mfTabIFrame_GetTab(ByVal param As mfIFrameTabs_Entity) As mfIFrameTabs_Entity

        ' ID and ModuleId pick the row; param.PortalId is used later, only for the FileID lookup.
        Dim dr As IDataReader = SqlHelper.ExecuteReader(ConnectionString, GetName(TabIFrameGetTab), param.ID, param.ModuleId)
        Dim t As New mfIFrameTabs_Entity

        Try
            If dr.Read Then

                ' Columns are read by ordinal, so the procedure must return ID, ModuleId, TabId,
                ' TabName and TabSrc in exactly this order.
                t.ID = dr.GetInt32(0)
                t.ModuleId = dr.GetInt32(1)
                t.TabId = dr.GetInt32(2)
                t.TabName = dr.GetString(3)
                t.TabSrc = dr.GetString(4)

                ' A web address is shown as stored. "FileID=42" skips the seven characters of
                ' "FileID=" and looks up file 42 in the request's portal, giving folder plus file
                ' name. Any other source, or a file no longer in the store, leaves TabSrcView
                ' Nothing.
                If t.TabSrc.Contains("http://") Or t.TabSrc.Contains("https://") Then
                    t.TabSrcView = dr.GetString(4)
                ElseIf t.TabSrc.Contains("FileID=") Then
                    Dim iFileID As Integer = Integer.Parse(t.TabSrc.Substring(7))
                    Dim fileCtrl As New FileController()
                    Dim fileT As FileInfo = fileCtrl.GetFileById(iFileID, param.PortalId)
                    If fileT IsNot Nothing Then t.TabSrcView = fileT.Folder + fileT.FileName
                End If

            End If

        Finally
            ' Runs even if a column read or Integer.Parse throws, so the reader is closed before
            ' the exception leaves the method.
            dr.Close()
        End Try

        Return t

    End Function

    Public Overrides Function mfTabIFrame_GetTabs(ByVal param As mfIFrameTabs_Entity) As mfIFrameTabs_Collection

        ' Only ModuleId filters rows; entities are added in the order the reader yields them, so
        ' the procedure decides tab order.
        Dim dr As IDataReader = SqlHelper.ExecuteReader(ConnectionString, GetName(TabIFrameGetTabs), param.ModuleId)
        Dim c As New mfIFrameTabs_Collection

        Try
            While dr.Read
                Dim t As New mfIFrameTabs_Entity

                t.ID = dr.GetInt32(0)
                t.ModuleId = dr.GetInt32(1)
                t.TabId = dr.GetInt32(2)
                t.TabName = dr.GetString(3)
                t.TabSrc = dr.GetString(4)

                ' Same TabSrcView rules as mfTabIFrame_GetTab; the two copies must be kept in
                ' step.
                If t.TabSrc.Contains("http://") Or t.TabSrc.Contains("https://") Then
                    t.TabSrcView = dr.GetString(4)
                ElseIf t.TabSrc.Contains("FileID=") Then
                    Dim iFileID As Integer = Integer.Parse(t.TabSrc.Substring(7))
                    ' A new FileController for each matching row, with param.PortalId applied to
                    ' every row.
                    Dim fileCtrl As New FileController()
                    Dim fileT As FileInfo = fileCtrl.GetFileById(iFileID, param.PortalId)
                    If fileT IsNot Nothing Then t.TabSrcView = fileT.Folder + fileT.FileName
                End If

                c.Add(t)
            End While

        Finally
            dr.Close()
        End Try

        Return c

    End Function

    Public Overrides Sub mfTabIFrame_DeleteTab(ByVal param As mfIFrameTabs_Entity)
        ' Deletes by ID alone; ModuleId is not sent.
        SqlHelper.ExecuteNonQuery(ConnectionString, GetName(TabIFrameDeleteTab), param.ID)
    End Sub

#End Region

#Region "Move Tab"

    Public Overrides Sub mfTabIFrame_TabUp(ByVal param As mfIFrameTabs_Entity)
        ' The order shift happens entirely in the procedure; this passes ID, ModuleId and TabId
        ' positionally and reads nothing back.
        SqlHelper.ExecuteNonQuery(ConnectionString, GetName(TabIFrameTabUp), param.ID, param.ModuleId, param.TabId)
    End Sub

    Public Overrides Sub mfTabIFrame_TabDown(ByVal param As mfIFrameTabs_Entity)
        ' Mirror of TabUp, calling the down procedure.
        SqlHelper.ExecuteNonQuery(ConnectionString, GetName(TabIFrameTabDown), param.ID, param.ModuleId, param.TabId)
    End Sub

#End Region

#Region "Last Tab"

    ''' <summary>
    ''' mfTabIFrame_LastTab
    ''' </summary>
    ''' Returns Last Sort Key
    ''' <remarks>When Null/0, return 0</remarks>
    Public Overrides Function mfTabIFrame_LastTab(ByVal param As mfIFrameTabs_Entity) As Integer
        ' ExecuteScalar yields the first column of the first row, cast here to Integer; only
        ' ModuleId is sent.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, GetName(TabIFrameLastTab), param.ModuleId), Integer)
    End Function

#End Region

#Region "Valid Tab"

    ''' <summary>
    ''' mfTabIFrame_GetValidTab
    ''' </summary>
    ''' Returns 1 or 0
    ''' <remarks>When 1, valid tab name</remarks>
    Public Overrides Function mfTabIFrame_GetValidTab(ByVal param As mfIFrameTabs_Entity) As Integer
        ' ModuleId and TabName are the only inputs, so the procedure's answer concerns a name
        ' within one module.
        Return CType(SqlHelper.ExecuteScalar(ConnectionString, GetName(TabIFrameValidTab), param.ModuleId, param.TabName), Integer)
    End Function

#End Region

#Region " Private Methods "

    Private Function GetName(ByVal Name As String) As String
        ' Joins owner, qualifier, ObjectPrefix and base name in that order, e.g. owner "dbo." and
        ' qualifier "dnn_" put "dbo.dnn_" at the start of the name.
        Return DatabaseOwner & ObjectQualifier & ObjectPrefix & Name
    End Function

    Private Function GetNull(ByVal Value As Object) As Object
        Return Null.GetNull(Value, DBNull.Value)
    End Function

#End Region

End Class
