''' <summary>
''' Two values, Add and Edit, choosing between adding and editing.
''' </summary>
Public Enum RegistTypes
    Add
    Edit
End Enum
