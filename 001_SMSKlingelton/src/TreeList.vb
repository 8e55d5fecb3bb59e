''' <summary>
''' An empty class: it declares no members, so it holds no state.
''' </summary>
Public Class TreeList
End Class
