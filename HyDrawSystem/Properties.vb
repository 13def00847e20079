''' <summary>A named value of a model.</summary>
Public Class [Property]
    Public Property Name As String
    Public Property Value As Object
End Class

''' <summary>Named values, found by name: Item(name).Value.</summary>
Public Class Properties
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, [Property])

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Protected Overrides Function GetKeyForItem(item As [Property]) As String
        Return item.Name
    End Function
End Class
