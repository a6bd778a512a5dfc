''' <summary>
''' Lists two position choices with the fixed underlying values 0 and 1.
''' </summary>
Friend Enum EDruckPosition
    RechtsOben = 0
    UntenDrunter = 1
End Enum
