Public Structure tInst
    Dim szInst As String
    Dim nArgs As Integer
    Dim nAddrMode As Integer
End Structure

Public Structure tOperand
    ''' <summary>
    ''' Holds a value split across two Byte fields, so each part must fit in 0 to 255.
    ''' </summary>
    Dim byLOByte As Byte
    Dim byHIByte As Byte
End Structure

Public Structure tConstant
    Dim sConstant As String
    Dim sValue As String
End Structure

Public Structure tInstFind
    ''' <summary>
    ''' Both fields are Byte, so larger values cannot be stored here.
    ''' </summary>
    Dim byOpcode As Byte
    Dim byByteCount As Byte
End Structure
