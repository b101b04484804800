''' <summary>
''' Three guest age bands valued 0 to 2; an unset field defaults to Adult.
''' </summary>
Public Enum GuestAgeCategory
    Adult = 0
    Child_6_to_12 = 1
    Child_Under_6 = 2
End Enum
