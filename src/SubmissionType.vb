''' <summary>
''' Submission request kinds, numbered one to five, so no member equals zero.
''' </summary>
Public Enum SubmissionType
    RecordNew = 1
    GetDocumentTypes = 2
    RetrieveRecorded = 3
    RetrieveRejected = 4
    GetStatus = 5
End Enum
