' Holds a file key and a set of balance descriptions, keyed by string, for one data file
' collection. Each EquipBalance fills in its channel and cage from its name when built; its other
' fields stay at their defaults until a caller sets them.
#Region " Imports "

Imports System.Math

#End Region

<Serializable()>
Public Class cEquipment

#Region " Private Data "

    Private strFileKey As String

    Private dataFiles As DataFileCollection

#End Region

#Region " Properties "

    Public Property Filekey As String
        Get
            Return strFileKey
        End Get
        Set(ByVal value As String)
            strFileKey = value
        End Set
    End Property

    Public Property Balance As New Dictionary(Of String, EquipBalance)

#End Region

#Region " Constructors "

    Public Sub New(ByVal Parent As DataFileCollection, ByVal Key As String)
        dataFiles = Parent
        strFileKey = Key
    End Sub


#End Region

End Class


#Region "               Class EquipBalance "
<Serializable()>
Public Class EquipBalance

    'Variables
    Public Name As String
    Public Type As String
    Public Cage As Integer
    Public Channel As Integer
    Public Address As Integer
    Public MinWeight As Single
    Public MinIdleTime As Integer

    'Feeder Pedal
    Public FeederAddress As Integer
    Public FeederChannel As Integer

    ''' <summary>
    ''' Channel and cage both come from the name, through SensorChannel and through ChannelToCage,
    ''' which also takes the group size.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal intGroupSize As Integer)
        Name = strName
        Channel = SensorChannel(Name)
        Cage = ChannelToCage(Name, intGroupSize)
    End Sub


End Class
#End Region 'Class EquipBalance
