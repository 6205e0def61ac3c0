Option Strict On

''' <summary>
''' Binary serialization skips the constructor, so the NonSerialized current record is set back to
''' NO_RECORD once the file is deserialized.
''' </summary>
<System.Serializable()> _
    Public MustInherit Class DataFile
        ''' <summary>
        ''' Current-record marker meaning no record has been loaded yet; valid record numbers never
        ''' use it.
        ''' </summary>
        Protected Const NO_RECORD As Integer = -1

        Protected strFilename As String                 'Name of the binary file + path
        Protected strExtension As String                'File extension identifies data file type
        Protected strFileKey As String                  'Key for the file if opened in a dataFileCollection
        Protected boolValidFile As Boolean              'Flag indicating if the file is loaded/valid
        Protected intRecordCount As Integer             'Number of records in the file
        Protected intRecordSize As Integer              'Size in bytes of a single record
        Protected sngVersion As Single                  'Float version allows "4.5" type versions
        Protected recInfo As RecordInfo                 'Dictionary of record information eg input/output names, offsets.

        Protected dataFiles As DataFileCollection       'DataFileCollection is used for models and equipment

        'Current record (current = last loaded/edited record)
        <NonSerialized()> _
        Protected intCurrentRecord As Integer

        <System.Runtime.Serialization.OnDeserialized()> _
        Private Sub SetNoRecord(ByVal context As System.Runtime.Serialization.StreamingContext)
            intCurrentRecord = NO_RECORD
        End Sub

        Protected MustOverride Sub CalculateRecords()
        Public MustOverride Sub SetFile(ByVal strFilename As String)
        Public MustOverride Function LoadRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Single
        Protected MustOverride Function GetRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Boolean

        'Properties
        Public ReadOnly Property Filename() As String                       'Name of the binary file + path
            Get
                Return strFilename
            End Get
        End Property

        Public ReadOnly Property Filekey() As String
            Get
                Return strFileKey
            End Get
        End Property

        Public ReadOnly Property IsFileValid() As Boolean                   'Flag indicating if the file is loaded/valid
            Get
                Return boolValidFile
            End Get
        End Property

        Public ReadOnly Property RecordCount() As Integer                   'Number of records in the file
            Get
                Return intRecordCount
            End Get
        End Property

        ''' <summary>
        ''' Lets derived classes and code in the same assembly set the count without exposing a
        ''' public setter.
        ''' </summary>
        Protected Friend WriteOnly Property RecCount() As Integer
            Set(ByVal value As Integer)
                intRecordCount = value
            End Set
        End Property

        Public ReadOnly Property RecordSize() As Integer
            Get
                Return intRecordSize
            End Get
        End Property

        ''' <summary>
        ''' Widens the Integer field to Long, so NO_RECORD still reads as -1.
        ''' </summary>
        Public ReadOnly Property CurrentRecord() As Long                    'Current record in the file
            Get
                Return intCurrentRecord
            End Get
        End Property

        Public Property Version() As Single                   'Float version allows "4.5" type versions
            Get
                Return sngVersion
            End Get
            Set(ByVal value As Single)
                sngVersion = value
            End Set
        End Property

        Public ReadOnly Property Info() As RecordInfo                       'Holds dictionary of datafile's records
            Get
                Return recInfo
            End Get
        End Property

        ''' <summary>
        ''' Each related-file property looks up this file's key in the parent collection, so it
        ''' needs a non-null Parent and a key that was set when the file was opened there.
        ''' </summary>
        Public ReadOnly Property A() As ADTA
            Get
                Return dataFiles.A.Item(strFileKey)
            End Get
        End Property
        Public ReadOnly Property C() As CDTA
            Get
                Return dataFiles.C.Item(strFileKey)
            End Get
        End Property
        Public ReadOnly Property B() As BDTA
            Get
                Return dataFiles.B.Item(strFileKey)
            End Get
        End Property
        Public ReadOnly Property M() As MDTA
            Get
                Return dataFiles.M.Item(strFileKey)
            End Get
        End Property
        Public ReadOnly Property F() As FDTA
            Get
                Return dataFiles.F.Item(strFileKey)
            End Get
        End Property
        Public ReadOnly Property Equipment() As cEquipment
            Get
                Return dataFiles.Equipment.Item(strFileKey)
            End Get
        End Property

        'Constructor
        Public Sub New(ByVal Parent As DataFileCollection)

            'Initialize the local wrokspace variables
            boolValidFile = False                'Flag indicating if the file is loaded/valid
            intRecordCount = 0                'Number of records in the file
            strFilename = ""         'Name of the binary file + path
            ' Must be NO_RECORD rather than 0, because 0 could be a real record number.
            intCurrentRecord = NO_RECORD    'used as a flag
            ' Kept so this file can reach the related files in the same collection.
            dataFiles = Parent

        End Sub

    End Class
