''' <summary>
''' A list entry: the description it shows and the item data it carries.
''' </summary>
Public Class ValueDescriptionPair

    Private msDescription As String
    Private moItemData As Object

    Public Sub New(ByVal sDescription As String, ByVal oItemData As Object)
        msDescription = sDescription
        moItemData = oItemData
    End Sub

    Public ReadOnly Property ItemData() As Object
        Get
            Return moItemData
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return msDescription
    End Function

End Class
