' Holds one CSS setting: its ModuleId, CSSType, property name and value, all plain properties with
' no checks. Identity follows the same pattern as the tab entity: ID and IsNew forward to a nested
' UniqueKey that starts at -1, so a fresh instance counts as new.
Imports System
Imports DotNetNuke

Public Class mfTabCSS_Entity

#Region " Private Members "

    ''' <summary>
    ''' Created per instance; the Key setter can replace it, and a Nothing key makes ID and IsNew
    ''' throw NullReferenceException.
    ''' </summary>
    Private _key As New UniqueKey
    Private _moduleid As Integer
    Private _csstype As String
    Private _tabcssproperty As String
    Private _tabcssvalue As String

#End Region

#Region " Public Properties "

    Public Property ModuleId() As Integer
        Get
            Return _moduleid
        End Get
        Set(ByVal Value As Integer)
            _moduleid = Value
        End Set
    End Property

    Public Property CSSType() As String
        Get
            Return _csstype
        End Get
        Set(ByVal Value As String)
            _csstype = Value
        End Set
    End Property


    ''' <summary>
    ''' The name the collection's string lookups compare against.
    ''' </summary>
    Public Property TabCSSProperty() As String
        Get
            Return _tabcssproperty
        End Get
        Set(ByVal Value As String)
            _tabcssproperty = Value
        End Set
    End Property

    Public Property TabCSSValue() As String
        Get
            Return _tabcssvalue
        End Get
        Set(ByVal Value As String)
            _tabcssvalue = Value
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
            ' Writes into whatever UniqueKey is current, so entities sharing one key object share
            ' the ID.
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
                ' Any ID of 0 or below counts as new: -1 and 0 give True, 1 gives False.
                Return _id <= 0
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
