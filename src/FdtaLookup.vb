' Builds, once in its constructor, a table of display names for the eight HiRes feed measurements,
' four accumulated and four weight, one per feeder unit.
#Region "              Class FdtaLookup "
Public Class FdtaLookup
#Region " Properties "

    ''' <summary>
    ''' Returns the live dictionary, so a caller's change is seen by every user of it.
    ''' </summary>
    Public ReadOnly Property Names() As Dictionary(Of FdtaMeasurementsEnum, String)
        Get
            Return _Names
        End Get
    End Property

#End Region

#Region " Data "

    Private _Names As New Dictionary(Of FdtaMeasurementsEnum, String)

#End Region

#Region " Constructors "

    Public Sub New()
        BuildNames()
    End Sub

#End Region

#Region " Methods "

#Region "             Private Methods "

    ''' <summary>
    ''' Uses Dictionary.Add, so a second call on the same instance would throw on the first
    ''' duplicate key.
    ''' </summary>
    Private Sub BuildNames()
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_1, "Feed Accumulated Unit 1 (Hi-Res)")
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_2, "Feed Accumulated Unit 2 (Hi-Res)")
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_3, "Feed Accumulated Unit 3 (Hi-Res)")
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Accumulated_4, "Feed Accumulated Unit 4 (Hi-Res)")
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Weight_1, "Feed Weight Unit 1 (Hi-Res)")
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Weight_2, "Feed Weight Unit 2 (Hi-Res)")
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Weight_3, "Feed Weight Unit 3 (Hi-Res)")
        _Names.Add(FdtaMeasurementsEnum.HiRes_Feed_Weight_4, "Feed Weight Unit 4 (Hi-Res)")
    End Sub

#End Region

#End Region

End Class
#End Region
