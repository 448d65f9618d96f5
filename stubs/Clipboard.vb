' Stand-in for the Windows clipboard that exceltable uses to hand chart images to Excel: Mono's
' clipboard drops images. It holds, in this process, what was set last.
Public NotInheritable Class Clipboard

    Private Shared data As Object

    Public Shared Sub Clear()
        data = Nothing
    End Sub

    Public Shared Sub SetDataObject(ByVal newData As Object)
        data = newData
    End Sub

    Public Shared Function GetImage() As Image
        Return TryCast(data, Image)
    End Function

End Class
