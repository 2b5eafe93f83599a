''' <summary>
''' The RecordType of the CRM rows in G_ExtrasData (ExtraID 60).
''' </summary>
Public Enum CRMExtraRecordType
    UserName = 1
    Password = 2
    Location = 3
    Synch = 4
End Enum
