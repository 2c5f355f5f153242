' Carries a tab's ModuleId, TabId, TabName and TabSrc with no checks, plus PortalId, which callers
' set so the provider can resolve FileID sources. ID and IsNew forward to the UniqueKey held in
' Key, so a fresh entity has ID -1 and counts as new until an ID is assigned.
Imports System

''' <summary>
''' One tab row. Identity lives in the nested UniqueKey. TabSrcView is filled only
''' by the provider's read methods.
''' </summary>
Public Class mfIFrameTabs_Entity

#Region " Public Properties "

    'Tabs
    Private _key As New UniqueKey
    Private _moduleid As Integer
    Private _tabid As Integer
    Private _tabname As String
    Private _tabsrc As String = "http://"
    Private _tabsrcview As String
    Private _moduletabid As Integer
    ''' <summary>
    ''' Not read from rows; the provider uses the caller's value on the query parameter to look up
    ''' FileID sources.
    ''' </summary>
    Private _portalid As Integer

#End Region

#Region "Public Properties"

    'Tabs
    Public Property ModuleId() As Integer
        Get
            Return _moduleid
        End Get
        Set(ByVal Value As Integer)
            _moduleid = Value
        End Set
    End Property

    Public Property TabId() As Integer
        Get
            Return _tabid
        End Get
        Set(ByVal Value As Integer)
            _tabid = Value
        End Set
    End Property

    Public Property TabName() As String
        Get
            Return _tabname
        End Get
        Set(ByVal Value As String)
            _tabname = Value
        End Set
    End Property

    Public Property TabSrc() As String
        Get
            Return _tabsrc
        End Get
        Set(ByVal Value As String)
            _tabsrc = Value
        End Set
    End Property

    ''' <summary>
    ''' Derived on read only; add and update send TabSrc, so setting this has no effect on stored
    ''' data.
    ''' </summary>
    Public Property TabSrcView() As String
        Get
            Return _tabsrcview
        End Get
        Set(ByVal Value As String)
            _tabsrcview = Value
        End Set
    End Property

    ' Common Tab
    Public Property PortalId() As Integer
        Get
            Return _portalid
        End Get
        Set(ByVal Value As Integer)
            _portalid = Value
        End Set
    End Property

    Public Property ModuleTabId() As Integer
        Get
            Return _moduletabid
        End Get
        Set(ByVal Value As Integer)
            _moduletabid = Value
        End Set
    End Property

#End Region

#Region " Constructors "

#End Region

#Region " Public Methods "

    Public Property Key() As UniqueKey
        Get
            Return _key
        End Get
        Set(ByVal Value As UniqueKey)
            ' Accepts Nothing, after which ID and IsNew throw NullReferenceException.
            _key = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes go through Key.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return Key.ID
        End Get
        Set(ByVal Value As Integer)
            ' Writes into the current key object, so two entities sharing one UniqueKey share the
            ' ID.
            Key.ID = Value
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return Key.IsNew
        End Get
    End Property

    Public ReadOnly Property IsValid() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region " Nested Classes "

    Public Class UniqueKey

#Region " Private Members "

        Private _id As Integer = -1

#End Region

#Region " Public Properties "

        Public Property ID() As Integer
            Get
                Return _id
            End Get
            Set(ByVal Value As Integer)
                _id = Value
            End Set
        End Property

        Public ReadOnly Property IsNew() As Boolean
            Get
                ' Zero or any negative ID counts as new: -1 or 0 give True, 5 gives False.
                Return _id <= 0
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
