''' <summary>
''' Form states numbered from AddNew = 0, each later member one higher.
''' </summary>
Public Enum FormMode
    AddNew = 0
    Update
    Delete
    Browse
    Print
    Init
End Enum
