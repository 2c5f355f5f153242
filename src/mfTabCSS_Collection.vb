' Keeps CSS setting entities in an ordered, strongly typed CollectionBase list. Entity overloads
' compare by reference, since the entity defines no Equals; string overloads match on
' TabCSSProperty, not on CSSType or ModuleId.
Imports System

Public NotInheritable Class mfTabCSS_Collection
    Inherits CollectionBase

#Region " Public Properties "


#End Region

#Region " Constructors "

#End Region

#Region " Public Methods "

    Default Property item(ByVal index As Integer) As mfTabCSS_Entity
        Get
            Return CType(List(index), mfTabCSS_Entity)
        End Get
        Set(ByVal Value As mfTabCSS_Entity)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal Param As mfTabCSS_Entity) As Integer
        Return (List.Add(Param))
    End Function

    Public Function Contains(ByVal Param As mfTabCSS_Entity) As Boolean
        Return (List.Contains(Param))
    End Function

    Public Function Contains(ByVal ParamName As String) As Boolean
        Return (IndexOf(ParamName) >= 0)
    End Function

    Public Function IndexOf(ByVal Param As mfTabCSS_Entity) As Integer
        Return (List.IndexOf(Param))
    End Function

    ''' <summary>
    ''' First match wins, so when the same property appears under two CSSType values only the first
    ''' is found; -1 when absent.
    ''' </summary>
    Public Function IndexOf(ByVal ParamName As String) As Integer
        Dim i As Integer
        For i = 0 To Count - 1
            If item(i).TabCSSProperty = ParamName Then
                Return (i)
            End If
        Next i
        Return (-1)
    End Function

    Public Sub Remove(ByVal Param As mfTabCSS_Entity)
        ' Uses InnerList directly, which skips CollectionBase's OnRemove hooks, and does nothing
        ' when the entity isn't held.
        InnerList.Remove(Param)
    End Sub

    Public Sub Remove(ByVal ParamName As String)
        RemoveAt(IndexOf(ParamName))
    End Sub

#End Region

End Class
