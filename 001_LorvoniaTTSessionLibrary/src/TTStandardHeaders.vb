''' <summary>
''' Header fields for contact, scoring and device data; Custom is 0 and the others number upward in
''' declared order, so reordering members changes their values.
''' </summary>
Public Enum TTStandardHeaders
    Custom
    FirstName
    LastName
    VotingWeight
    Address1
    Address2
    City
    State
    ZipCode
    Country
    Phone
    Mobile
    Fax
    Company
    Title
    Email
    Department
    StudentID
    InitialPoints
    UserData
    DeviceID
End Enum
