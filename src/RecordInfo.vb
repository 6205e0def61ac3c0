' Serializable descriptor of a data file, holding its kind, version, record size, record count and
' frequency, with no behavior of its own.
Option Explicit On
Option Strict On


<Serializable()> Public Structure RecordInfo

#Region " Definitions "

    Public Enum FileType As Short
        ''' <summary>
        ''' Numbering starts at 1, so Bouts is 5 and zero names no member.
        ''' </summary>
        CLAMS = 1
        Activity
        Feed
        Respiration
        Bouts
    End Enum

#End Region

#Region " Member Variables "

    Dim [Type] As FileType
    Dim Version As Single
    Dim RecordSize As Integer
    Dim NumRecords As Integer
    Dim Frequency As Short

#End Region

End Structure
