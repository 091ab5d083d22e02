''' <summary>
''' One LONGA/LONGI width change of 65816 code: the address where it takes effect, which register
''' width it sets (accumulator or index) and whether that width becomes 16-bit (Positive) or
''' 8-bit (Negative). The nested enums carry the values of LongAITransType and LongAITransStatus.
''' </summary>
Public Class cLongAITrans
    Public Enum eLongAI
        LongA = LongAITransType.TypeLONGA
        LongI = LongAITransType.TypeLONGI
    End Enum

    Public Enum eState
        Positive = LongAITransStatus.longAION
        Negative = LongAITransStatus.longAIOFF
    End Enum

    Public m_nAddress As Integer
    Public m_Type As eLongAI
    Public m_Status As eState

    Public Sub New(ByVal nAddress As Integer, ByVal eType As LongAITransType, ByVal eStatus As LongAITransStatus)
        m_nAddress = nAddress
        m_Type = eType
        m_Status = eStatus
    End Sub
End Class
