' Keeps tab entities in an ordered, strongly typed CollectionBase list, filled by the SQL
' provider's GetTabs. Entity overloads compare by reference, since the entity defines no Equals of
' its own; string overloads match on TabName.
Imports System

Public NotInheritable Class mfIFrameTabs_Collection
    Inherits CollectionBase

#Region " Constructors "

    Default Property item(ByVal index As Integer) As mfIFrameTabs_Entity
        Get
            Return CType(List(index), mfIFrameTabs_Entity)
        End Get
        Set(ByVal Value As mfIFrameTabs_Entity)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal Param As mfIFrameTabs_Entity) As Integer
        Return (List.Add(Param))
    End Function

    Public Function Contains(ByVal Param As mfIFrameTabs_Entity) As Boolean
        Return (List.Contains(Param))
    End Function

    Public Function Contains(ByVal ParamName As String) As Boolean
        Return (IndexOf(ParamName) >= 0)
    End Function

    Public Function IndexOf(ByVal Param As mfIFrameTabs_Entity) _
        As Integer
        Return (List.IndexOf(Param))
    End Function

    ''' <summary>
    ''' A linear scan returns the first matching index, so with duplicate names the later ones are
    ''' never found; -1 when absent.
    ''' </summary>
    Public Function IndexOf(ByVal ParamName As String) As Integer
        Dim i As Integer
        For i = 0 To Count - 1
            If item(i).TabName = ParamName Then
                Return (i)
            End If
        Next i
        Return (-1)
    End Function

    Public Sub Remove(ByVal Param As mfIFrameTabs_Entity)
        InnerList.Remove(Param)
    End Sub

    Public Sub Remove(ByVal ParamName As String)
        ' A missing name yields -1, and RemoveAt(-1) throws ArgumentOutOfRangeException.
        RemoveAt(IndexOf(ParamName))
    End Sub

#End Region

End Class
