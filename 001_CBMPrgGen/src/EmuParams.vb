''' <summary>
''' Holds emulator launch settings as strings plus a validity flag; ToString joins all six fields
''' with question marks.
''' </summary>
Public Structure EmuParams
    Public EmuNameAndPath As String
    Public EmuAutoPrgAndPath As String
    Public EmuParameters As String
    Public EmuCloseIfRunning As String
    Public EmuWaitBeforeLaunch As String

    Public bValid As Boolean
    ''' <summary>
    ''' bValid is written as True or False.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.EmuNameAndPath & "?" & Me.EmuAutoPrgAndPath & "?" & Me.EmuParameters & "?" & Me.EmuCloseIfRunning & "?" & Me.EmuWaitBeforeLaunch & "?" & Me.bValid.ToString
    End Function
End Structure
