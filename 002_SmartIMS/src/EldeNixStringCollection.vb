' A StringCollection that can be read or written as one string and copied to or from arrays. Text
' joins the items with line feeds and its setter splits on line feeds, so items without line feeds
' round-trip unchanged.
Imports System.Collections.Specialized
Imports System.Text

Public Class EldeNixStringCollection
    Inherits StringCollection

    Public Sub New()
        MyBase.new()
    End Sub

    Public Property Text() As String
        Get
            ' An empty collection gives an empty string, not a single empty line.
            If (Me.Count = 0) Then
                Return String.Empty
            Else
                Dim oSB As New StringBuilder(10)
                oSB.Append(MyBase.Item(0))
                Dim i As Integer
                For i = 1 To Me.Count - 1
                    oSB.Append(ControlChars.Lf)
                    oSB.Append(MyBase.Item(i))
                Next
                Return oSB.ToString
            End If
        End Get
        Set(ByVal Value As String)
            Clear()
            ' Split on line feeds only, matching the getter, so an item containing
            ' spaces comes back as one item.
            AddRange(Value.Split(ControlChars.Lf))
        End Set
    End Property

    Public Sub Assign(ByVal src As StringCollection)
        Clear()
        If (src.Count > 0) Then
            ' The copy is skipped when the source is empty, because CopyTo needs an array sized to
            ' the items.
            Dim asz(src.Count - 1) As String
            src.CopyTo(asz, 0)
            AddRange(asz)
        End If
    End Sub

    Public Overloads Function ToArray() As String()
        ' When Count is 0 this declares asz(-1), a zero-length array, so callers get an empty
        ' array rather than Nothing.
        Dim asz(Count - 1) As String
        If (Count > 0) Then
            CopyTo(asz, 0)
        End If
        Return asz
    End Function
End Class
