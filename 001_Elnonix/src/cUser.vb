''' <summary>
''' One contact as getUser returns it. An empty email means the contact was not found.
''' </summary>
Public Class cUser
    Public email As String = ""
    Public fName As String = ""
    Public lName As String = ""
    Public phone As String = ""
    Public cName As String = ""
    Public comments As String = ""
    Public groups As String = ""
    Public grpcount As Integer = 0
End Class
