''' <summary>
''' Kinds of progress report the piecing callback sends to ProgressForm.
''' </summary>
Public Enum ProgressType
    Slide
    File
    Finished
End Enum
