''' <summary>
''' Traffic-light states of LoadoutValidation (mnResult, drawn by picResult_Paint).
''' </summary>
Public Enum enumResult
    kClear
    kCorrect
    kError
End Enum
