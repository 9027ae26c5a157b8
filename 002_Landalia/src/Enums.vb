''' <summary>
''' SharedValue.VideoStatus values: an uploader sets TransfertComplete (1) when it is done, and
''' SendVideo waits for it before resetting to WaitingProgress.
''' </summary>
Public Enum FTPStatus
    WaitingProgress = 0
    TransfertComplete = 1
End Enum

''' <summary>
''' ServerInfo.ServerType codes that StartSendingProcess compares by name.
''' </summary>
Public Enum ServerType
    Youtube = 1001
    Facebook = 1002
End Enum

''' <summary>
''' Indexes into General.GetProgressImageList for the task list rows.
''' </summary>
Public Enum ImageType
    Waiting = 0
    Working = 1
End Enum
