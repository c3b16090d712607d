''' <summary>
''' A data holder pairing a Version and a Uri with a string list that starts empty.
''' </summary>
Public Class OpenVersionInfo

    Public Property Version As Version
    Public Property Uri As Uri
    Public Property Modifies As New List(Of String)

End Class
