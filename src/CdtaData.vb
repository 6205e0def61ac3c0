''' <summary>
''' Stores time-series readings per measurement, per subject and per record number, along with each
''' subject's timestamps, labels, colour and logged events. Readings are nested as measurement, then
''' subject, then record, then value. Call order matters. AddSubject creates value slots only in
''' measurements that already exist, and AddValue silently drops readings that have no slot, so
''' measurements should be added before subjects. AddSubject also creates the subject's timestamp,
''' label and colour entries, taking the colour from the parent collection, and RemoveSubject
''' deletes them again. Events are keyed by cage and record on their own and do not depend on which
''' subjects are registered.
''' </summary>
<Serializable()> Public Class CdtaData
    ''' <summary>
    ''' Subject is a reference-type dictionary, so copies of this structure share it. That is why
    ''' AddSubject can add entries through the loop variable and have them stick.
    ''' </summary>
    <Serializable()> Public Structure CdtaSubjects
        Public Subject As Dictionary(Of Integer, CdtaValues)
        <Serializable()> Public Structure CdtaValues
            ''' <summary>
            ''' Keyed by record number, so values stay in record order. Adding a record number that
            ''' is already present throws.
            ''' </summary>
            Public Record As SortedList(Of Integer, Single)
            ''' <summary>
            ''' The Boolean argument is ignored. It exists only to give the structure a constructor
            ''' that creates the list, because a structure cannot declare a parameterless one.
            ''' </summary>
            Public Sub New(ByVal init As Boolean)
                Record = New SortedList(Of Integer, Single)
            End Sub
        End Structure
        Public Sub New(ByVal Init As Boolean)
            Subject = New Dictionary(Of Integer, CdtaValues)
        End Sub
    End Structure
    ''' <summary>
    ''' Created in the constructor, unlike the fields below, which are created at declaration.
    ''' </summary>
    Private _Measurement As Dictionary(Of CdtaMeasurementsEnum, CdtaSubjects)
    Private _Subjects As List(Of Integer)
    Private _Timestamps As New Dictionary(Of Integer, SortedList(Of Integer, Date))
    Private _Units As New Dictionary(Of CdtaMeasurementsEnum, String)
    Private _Labels As New Dictionary(Of Integer, List(Of String))
    ''' <summary>
    ''' Nested as cage, then record, then the events logged for that record.
    ''' </summary>
    Private _Events As New Dictionary(Of Integer, Dictionary(Of Integer, List(Of EventData)))
    Private _Colors As New Dictionary(Of Integer, Integer)


    Public ReadOnly Property Measurement() As Dictionary(Of CdtaMeasurementsEnum, CdtaSubjects)
        Get
            Return _Measurement
        End Get
    End Property
    Public ReadOnly Property Subjects() As List(Of Integer)
        Get
            Return _Subjects
        End Get
    End Property
    Public ReadOnly Property Timestamps() As Dictionary(Of Integer, SortedList(Of Integer, Date))
        Get
            Return _Timestamps
        End Get
    End Property
    Public ReadOnly Property Units() As Dictionary(Of CdtaMeasurementsEnum, String)
        Get
            Return _Units
        End Get
    End Property
    Public Property Labels() As Dictionary(Of Integer, List(Of String))
        Get
            Return _Labels
        End Get
        Set(ByVal value As Dictionary(Of Integer, List(Of String)))
            _Labels = value
        End Set
    End Property
    ''' <summary>
    ''' When nothing is stored, Get returns a fresh list that is never kept, so adding to it changes
    ''' nothing. Set creates the missing levels and then replaces the list.
    ''' </summary>
    Default Public Property Events(ByVal Subject As Integer, ByVal Record As Integer) As List(Of EventData)
        Get
            If Not _Events.ContainsKey(Subject) Then
                Return New List(Of EventData)
            Else
                If Not _Events(Subject).ContainsKey(Record) Then
                    Return New List(Of EventData)
                Else
                    Return _Events(Subject)(Record)
                End If
            End If
        End Get
        Set(ByVal value As List(Of EventData))
            If Not _Events.ContainsKey(Subject) Then
                _Events.Add(Subject, New Dictionary(Of Integer, List(Of EventData)))
            End If
            If Not _Events(Subject).ContainsKey(Record) Then
                _Events(Subject).Add(Record, New List(Of EventData))
            End If
            ' Overwrites the empty list that may have just been added above.
            _Events(Subject)(Record) = value
        End Set
    End Property
    Public Property Colors() As Dictionary(Of Integer, Integer)
        Get
            Return _Colors
        End Get
        Set(ByVal value As Dictionary(Of Integer, Integer))
            _Colors = value
        End Set
    End Property
    Public ReadOnly Property HasEvents() As Boolean
        Get
            ' If the dictionary is Nothing, it is recreated empty and the property reports no
            ' events.
            If Not IsNothing(_Events) Then
                Return _Events.Count > 0
            Else
                _Events = New Dictionary(Of Integer, Dictionary(Of Integer, List(Of EventData)))
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds a new flat list on each call, in dictionary enumeration order, holding the same
    ''' EventData objects that are stored.
    ''' </summary>
    Public ReadOnly Property AllEvents() As List(Of EventData)
        Get
            Dim out As New List(Of EventData)
            For Each cage As Integer In _Events.Keys
                For Each record As Integer In _Events(cage).Keys
                    For Each e As EventData In _Events(cage)(record)
                        out.Add(e)
                    Next
                Next
            Next
            Return out

        End Get
    End Property

    Private _DataFiles As DataFileCollection 'The collection whose palette colours new subjects

    Public Sub New(ByVal Parent As DataFileCollection)
        _DataFiles = Parent
        _Measurement = New Dictionary(Of CdtaMeasurementsEnum, CdtaSubjects)
        _Subjects = New List(Of Integer)

    End Sub

    Public Sub AddMeasurement(ByVal cdmeMeas As CdtaMeasurementsEnum, ByVal unit As String)

        'Verify that we haven't already added this measurement before adding it
        If Not _Measurement.ContainsKey(cdmeMeas) Then
            _Measurement.Add(cdmeMeas, New CdtaSubjects(True))
            _Units.Add(cdmeMeas, unit)
        End If

    End Sub
    Public Sub RemoveMeasurement(ByVal cdmeMeas As CdtaMeasurementsEnum)
        ' Removing an absent measurement is a no-op rather than an error.
        _Measurement.Remove(cdmeMeas)
        _Units.Remove(cdmeMeas)
    End Sub
    Public Sub AddSubject(ByVal intCageNum As Integer)

        'Register a new subject number with the data
        _Subjects.Add(intCageNum)

        'Assign that subject number with all the measurements being tracked
        For Each sbjTemp As CdtaSubjects In Me.Measurement.Values
            sbjTemp.Subject.Add(intCageNum, New CdtaSubjects.CdtaValues(True))
        Next

        'Add the subjects space for timestamps
        _Timestamps.Add(intCageNum, New SortedList(Of Integer, Date))

        'Add the space for the labels
        _Labels.Add(intCageNum, New List(Of String))

        'Add the default color
        _Colors.Add(intCageNum, _DataFiles.NextDefaultColor)

    End Sub
    Public Sub RemoveSubject(ByVal intCageNum As Integer)

        'Remove the subject number with the data
        _Subjects.Remove(intCageNum)

        'Remove the subject number with all the measurements being tracked
        For Each sbjTemp As CdtaSubjects In Me.Measurement.Values
            sbjTemp.Subject.Remove(intCageNum)
        Next

        'Remove the subjects timestamps
        _Timestamps.Remove(intCageNum)

        'Remove the labels
        _Labels.Remove(intCageNum)

        'Remove the color
        _Colors.Remove(intCageNum)

    End Sub
    Public Sub AddValue(ByVal Value As Single, ByVal Measurement As CdtaMeasurementsEnum, ByVal Subject As Integer, ByVal Record As Integer)
        'Check to make sure it exists
        If _Measurement.ContainsKey(Measurement) Then
            'Verify that we already have a list of values to add to it
            If _Measurement(Measurement).Subject.ContainsKey(Subject) Then
                ' A missing measurement or subject silently skips the value, while a repeated
                ' record number throws.
                _Measurement(Measurement).Subject(Subject).Record.Add(Record, Value)
            End If
        End If

    End Sub
    Public Sub AddTimestamp(ByVal Cage As Integer, ByVal Record As Integer, ByVal Timestamp As Date)
        If _Timestamps.ContainsKey(Cage) Then
            ' Timestamps for unregistered cages are dropped, and a duplicate record throws.
            _Timestamps(Cage).Add(Record, Timestamp)
        End If
    End Sub
    ''' <summary>
    ''' Groups one measurement's values by record across every subject carrying the label. For
    ''' example, if subjects 1 and 2 are labelled "A" and record 5 holds 3.0 and 4.0, the result
    ''' maps 5 to {3.0, 4.0}, in the order of _Subjects.
    ''' </summary>
    Public Function GetLabelData(ByVal Label As String, ByVal Measurement As CdtaMeasurementsEnum) As Dictionary(Of Integer, List(Of Single))
        Dim outDict As New Dictionary(Of Integer, List(Of Single))

        'Cycle through each subject and if the label matches, add the data
        For Each subject As Integer In _Subjects
            ' Expects every listed subject to have a label entry, which AddSubject creates. The
            ' measurement must also exist, or the lookup below throws.
            If _Labels(subject).Contains(Label) Then
                For Each Record As Integer In _Measurement(Measurement).Subject(subject).Record.Keys
                    ' Subjects may cover different records, so each record list is created the
                    ' first time it is seen.
                    If Not outDict.ContainsKey(Record) Then
                        outDict.Add(Record, New List(Of Single))
                    End If
                    outDict(Record).Add(_Measurement(Measurement).Subject(subject).Record(Record))
                Next
            End If
        Next


        Return outDict

    End Function
    ''' <summary>
    ''' Only Cage and Record place the event. The Subject text is simply stored in the EventData.
    ''' </summary>
    Public Sub AddEvent(ByVal Cage As Integer, ByVal Subject As String, ByVal Record As Integer, ByVal Timestamp As Date, ByVal Message As String)
        'Check if the event list is initialzed for this cage
        If Not _Events.ContainsKey(Cage) Then
            _Events.Add(Cage, New Dictionary(Of Integer, List(Of EventData)))
        End If

        'Check if the event list is initialzed for this record
        If Not _Events(Cage).ContainsKey(Record) Then
            _Events(Cage).Add(Record, New List(Of EventData))
        End If

        'Add the EventData
        _Events(Cage)(Record).Add(New EventData(Subject, Record, Timestamp, Message))

    End Sub
End Class
