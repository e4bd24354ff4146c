''' <summary>
''' Example of a calling program: opens the address book on the folder given first, in send mode,
''' with the addresses given second, then prints isValid and the chosen addresses.
''' </summary>
Module SendExample
    <STAThread>
    Sub Main(ByVal args() As String)
        Dim book As New Elnonix.frmMain
        book.setPath = args(0)
        book.setType = True
        If args.Length > 1 Then book.addStr = args(1)
        book.ShowDialog()
        Console.WriteLine(book.isValid)
        Console.WriteLine(book.addStr)
    End Sub
End Module
