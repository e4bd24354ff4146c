''' <summary>
''' The contact grid's column numbers: column 0 is the grid's fixed column, then the columns of
''' contacts.xsd in their order.
''' </summary>
Public Enum ABCOLS
    Ignore = 0
    FName = 1
    LName = 2
    Email = 3
    Phone = 4
    Company = 5
    Comments = 6
    Groups = 7
    GrpCount = 8
End Enum
