Imports System
Imports DotNetNuke
Imports DotNetNuke.Common

''' <summary>
''' This is the abstract data contract. One concrete instance is created per application domain
''' and shared by all callers.
''' </summary>
Public MustInherit Class DataProvider

#Region "Shared/Static Methods"

    ' return the provider
    Public Shared Shadows Function Instance() As DataProvider
        Return objProvider
    End Function

    Private Shared objProvider As DataProvider = Nothing

    ''' <summary>
    ''' The shared constructor runs once before DataProvider is first used, so Instance always
    ''' returns the same object. If creation throws, later use of the type fails with
    ''' TypeInitializationException.
    ''' </summary>
    Shared Sub New()
        CreateProvider()
    End Sub

    ''' <summary>
    ''' The concrete type is resolved through the "data" provider settings in web.config
    ''' together with the namespace below.
    ''' </summary>
    Private Shared Sub CreateProvider()
        ' get the provider type from the web.config file
        objProvider = CType(Framework.Reflection.CreateObject(ProviderType, ProviderNamespace, ""), DataProvider)
    End Sub

#End Region

    ''' <summary>
    ''' "data" also selects the configuration section that SqlDataProvider reads in its field
    ''' initialiser.
    ''' </summary>
    Public Const ProviderType As String = "data"
    Public Const ProviderNamespace As String = "DotNetNuke.Modules.mfTabIFrame"

    ''' <summary>
    ''' mfTabIFrame_AddTab
    ''' </summary>
    Public MustOverride Sub mfTabIFrame_AddTab(ByVal param As mfIFrameTabs_Entity)

    ''' <summary>
    ''' mfTabIFrame_UpdateTab
    ''' </summary>
    Public MustOverride Sub mfTabIFrame_UpdateTab(ByVal param As mfIFrameTabs_Entity)

    ''' <summary>
    ''' mfTabIFrame_GetTab
    ''' </summary>
    Public MustOverride Function mfTabIFrame_GetTab(ByVal param As mfIFrameTabs_Entity) As mfIFrameTabs_Entity

    ''' <summary>
    ''' mfTabIFrame_GetTabs
    ''' </summary>
    Public MustOverride Function mfTabIFrame_GetTabs(ByVal param As mfIFrameTabs_Entity) As mfIFrameTabs_Collection

    ''' <summary>
    ''' mfTabIFrame_DeleteTab
    ''' </summary>
    Public MustOverride Sub mfTabIFrame_DeleteTab(ByVal param As mfIFrameTabs_Entity)

    ''' <summary>
    ''' mfTabIFrame_TabUp
    ''' </summary>
    Public MustOverride Sub mfTabIFrame_TabUp(ByVal param As mfIFrameTabs_Entity)

    ''' <summary>
    ''' mfTabIFrame_TabDown
    ''' </summary>
    Public MustOverride Sub mfTabIFrame_TabDown(ByVal param As mfIFrameTabs_Entity)


    ''' <summary>
    ''' mfTabIFrame_GetValidTab
    ''' </summary>
    ''' Returns 1 or 0
    ''' <remarks>When 1, valid tab name</remarks>
    Public MustOverride Function mfTabIFrame_GetValidTab(ByVal param As mfIFrameTabs_Entity) As Integer

    ''' <summary>
    ''' mfTabIFrame_LastTab
    ''' </summary>
    ''' Returns Last Sort Key
    ''' <remarks>When Null/0, return 0</remarks>
    Public MustOverride Function mfTabIFrame_LastTab(ByVal param As mfIFrameTabs_Entity) As Integer
End Class
