' Supplies fixed option lists for font style, weight and size, each as a new Dictionary built on
' every call, so a caller may change its copy without affecting later calls.
Imports System.Collections.Generic

''' <summary>
''' CommonClass
''' </summary>
Public Class CommonClass

#Region "Bind Methods"

    ''' <summary>
    ''' Keys and values are identical here, so either side can be shown or stored.
    ''' </summary>
    Public Shared Function BindFontStyle() As Dictionary(Of String, String)
        Dim _list As New Dictionary(Of String, String)
        _list.Add("Italic", "Italic")
        _list.Add("Normal", "Normal")
        _list.Add("Oblique", "Oblique")
        Return _list
    End Function

    Public Shared Function BindWeight() As Dictionary(Of String, String)
        Dim _list As New Dictionary(Of String, String)
        _list.Add("Normal", "Normal")
        _list.Add("Bold", "Bold")
        _list.Add("Lighter", "Lighter")
        Return _list
    End Function

    Public Shared Function BindFontSize() As Dictionary(Of String, String)
        Dim _list As New Dictionary(Of String, String)
        ' Size keys carry the px unit while values are bare numbers, e.g. key "14px" maps to "14".
        _list.Add("8px", "8")
        _list.Add("10px", "10")
        _list.Add("12px", "12")
        _list.Add("14px", "14")
        _list.Add("16px", "16")
        _list.Add("18px", "18")
        _list.Add("20px", "20")
        _list.Add("22px", "22")
        _list.Add("38px", "38")
        Return _list
    End Function


#End Region

End Class
