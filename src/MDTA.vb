' Loads a versioned file of numbered records, each holding readings for several subjects, into a
' nested in-memory store. SetFile runs the translator on the file, reads the header from the
' translator's temporary output, works out the record count from the file length, registers each
' header label known to the lookup as a measurement, and then adds the subjects. LoadRecord is
' called per record index. GetRecord reads that record in the layout for the file's version and
' converts older layouts to the newest one, and LoadRecord copies each subject's timestamp and
' readings into MdtaData. SetFile must run first, because it sets the version, the record size and
' the measurement and subject keys that AddValue needs.
Option Explicit On 

Imports System
Imports System.IO

<Serializable()> _
Public Class MdtaData
#Region "Fields"

	''' <summary>
	''' Nested as measurement, then subject number, then record index, then value; a value can only
	''' be stored once its measurement and subject keys exist.
	''' </summary>
	Private _Measurement As Dictionary(Of MdtaMeasurementsEnum, MdtaSubjects)
	Private _Subjects As List(Of Integer)
	''' <summary>
	''' Per subject, maps record index to timestamp; records skipped for a bad timestamp leave gaps
	''' in the indices.
	''' </summary>
	Private _Timestamps As New Dictionary(Of Integer, SortedList(Of Integer, DateTime))
	Private _Units As New Dictionary(Of MdtaMeasurementsEnum, String)

#End Region 'Fields

#Region "Structures"

	''' <summary>
	''' Its Subject dictionary is Nothing unless the constructor is called with True, so a
	''' default-valued instance cannot take subjects.
	''' </summary>
	<Serializable()> _
	Public Structure MdtaSubjects
#Region "Constructors"

		Public Sub New(ByVal Init As Boolean)
			If Init Then
				Subject = New Dictionary(Of Integer, MdtaValues)
			End If
		End Sub

#End Region 'Constructors

#Region "Fields"

		Public Subject As Dictionary(Of Integer, MdtaValues)

#End Region 'Fields

#Region "Structures"

		<Serializable()> _
		Public Structure MdtaValues
#Region "Constructors"

			''' <summary>
			''' Record stays Nothing when Init is False; AddSubject always passes True.
			''' </summary>
			Public Sub New(ByVal Init As Boolean)
				If Init Then
					Record = New SortedList(Of Integer, Single)
				End If
			End Sub

#End Region 'Constructors

#Region "Fields"

			''' <summary>
			''' The SortedList keeps values ordered by record index whatever order records are
			''' loaded in.
			''' </summary>
			Public Record As SortedList(Of Integer, Single)

#End Region 'Fields
		End Structure

#End Region 'Structures
	End Structure

#End Region 'Structures

#Region "Properties"

	Public ReadOnly Property Measurement() As Dictionary(Of MdtaMeasurementsEnum, MdtaSubjects)
		Get
			Return _Measurement
		End Get
	End Property

	Public Property Subjects() As List(Of Integer)
		Get
			Return _Subjects
		End Get
		Set(ByVal value As List(Of Integer))
			_Subjects = value
		End Set
	End Property

	Public ReadOnly Property Timestamps() As Dictionary(Of Integer, SortedList(Of Integer, DateTime))
		Get
			Return _Timestamps
		End Get
	End Property

	Public ReadOnly Property Units() As Dictionary(Of MdtaMeasurementsEnum, String)
		Get
			Return _Units
		End Get
	End Property

#End Region 'Properties

#Region "Constructors"

	Public Sub New()
		_Measurement = New Dictionary(Of MdtaMeasurementsEnum, MdtaSubjects)
		_Subjects = New List(Of Integer)
	End Sub

#End Region 'Constructors

#Region "Methods"

	''' <summary>
	''' A measurement that is already registered is ignored, so the unit given first is kept.
	''' </summary>
	Public Sub AddMeasurement(ByVal mdmeMeas As MdtaMeasurementsEnum, ByVal unit As String)
		If Not _Measurement.ContainsKey(mdmeMeas) Then
			_Measurement.Add(mdmeMeas, New MdtaSubjects(True))
			_Units.Add(mdmeMeas, unit)
		End If
	End Sub

	''' <summary>
	''' Adds the subject only to measurements that already exist, so a measurement added later has
	''' no entry for it and AddValue drops its values. Adding the same subject twice throws from
	''' Dictionary.Add. The For Each copies each structure, but Subject is a shared reference, so
	''' the stored dictionary still changes.
	''' </summary>
	Public Sub AddSubject(ByVal intCage As Integer)
		For Each mdsSub As MdtaSubjects In Me.Measurement.Values
			mdsSub.Subject.Add(intCage, New MdtaSubjects.MdtaValues(True))
		Next
		_Timestamps.Add(intCage, New SortedList(Of Integer, DateTime))
	End Sub

	''' <summary>
	''' Values for an unknown measurement or subject are dropped silently; a second value with the
	''' same record index for the same pair throws from SortedList.Add.
	''' </summary>
	Public Sub AddValue(ByVal Value As Single, ByVal Measurement As MdtaMeasurementsEnum, ByVal Subject As Integer, ByVal Record As Integer)

		If _Measurement.ContainsKey(Measurement) Then
			If _Measurement(Measurement).Subject.ContainsKey(Subject) Then
				_Measurement(Measurement).Subject(Subject).Record.Add(Record, Value)
			End If
		End If

	End Sub

	Public Sub AddTimestamp(ByVal Cage As Integer, ByVal Record As Integer, ByVal Timestamp As DateTime)
		If _Timestamps.ContainsKey(Cage) Then
			_Timestamps(Cage).Add(Record, Timestamp)
		End If
	End Sub

#End Region 'Methods
End Class

<Serializable()> _
Public Class MDTA
	Inherits DataFile

#Region "Fields"

	Private mhHeader As New MdtaHeader

	Private mdAllData As New MdtaData

	<NonSerialized()> _
	Public Shared Lookup As New MdtaLookup()

	''' <summary>
	''' Holds the last record that GetRecord read successfully; LoadRecord reads readings from it
	''' right after calling GetRecord.
	''' </summary>
	<NonSerialized()> _
	Private mrRecord As MdtaRecordV502

	<NonSerialized()> _
	Private mtTranslator As Babel.MdtaTranslator

#End Region 'Fields

#Region "Properties"

	Public ReadOnly Property Header() As MdtaHeader
		Get
			Return mhHeader
		End Get
	End Property

	Public Property Data() As MdtaData
		Get
			Return mdAllData
		End Get
		Set(ByVal Value As MdtaData)
			mdAllData = Value
		End Set
	End Property

	Public ReadOnly Property LightDarkTable() As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))
		Get
			Return C.LightDarkTable
		End Get
	End Property

#End Region 'Properties

#Region "Constructors"

	Public Sub New(ByVal Parent As DataFileCollection)
		MyBase.New(Parent)
		strExtension = ".MDTA"
	End Sub

#End Region 'Constructors

#Region "Methods"

	Protected Overrides Sub CalculateRecords()
		' Comparing CInt(sngVersion * 100) avoids Single rounding: 5.02 stored as 5.0199999 gives
		' 501.99999, which CInt rounds to 502, whereas comparing sngVersion with 5.02 directly
		' could fail.
		If CInt(sngVersion * 100) >= 502 Then
			intRecordSize = 3264
		ElseIf sngVersion >= 4.11 Then
			intRecordSize = 1984
		Else
			intRecordSize = 2048
		End If
		'max number of records
		intRecordCount = Math.Floor(FileLen(strFilename) / intRecordSize) - 1
	End Sub

	Private Sub ReadEnabledMeasurements()

		Dim mdmeMeas As MdtaMeasurementsEnum

		' Only non-empty labels found in Lookup.Labels become measurements, each with the unit at
		' the same array index; nothing is registered when UBound is 0 or less.
		If mhHeader.EnvironmentLabel.UBound > 0 Then
			Dim intElement As Integer
			For intElement = LBound(mhHeader.EnvironmentLabel.Label) To UBound(mhHeader.EnvironmentLabel.Label)
				If IsNothing(mhHeader.EnvironmentLabel.Label(intElement).Label) = False Then
					'This try/catch block is used to skip over Enabled==false measurements.


					'If the label exists, then enable in the Data class, or skip if not found
					If Lookup.Labels.TryGetValue(mhHeader.EnvironmentLabel.Label(intElement).Label, mdmeMeas) Then
						'If the label as written in the file is in the dictionary, attempt to enable
						Try
							mdAllData.AddMeasurement(mdmeMeas, mhHeader.EnvironmentLabel.Units(intElement))
						Catch ex As Exception

						End Try

					End If
				End If
			Next
		End If

	End Sub

	''' <summary>
	''' Returns load progress as a percentage. For example, record 25 of 200 gives 12.5. On a failed
	''' read it returns -1 and lowers intRecordCount to the last index before the failure, so
	''' callers stop there.
	''' </summary>
	Public Overrides Function LoadRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Single

		Dim intCage As Integer

		With mdAllData
			If Me.GetRecord(intRecord, FileNumber) Then
				'process it here
				For Each intCage In .Subjects

					'Bad timestamp
					If mrRecord.DateTime(intCage) = #12/30/1899# Then
						'Discard this data.  For some reason, the timestamps
						're not all as synced as they should be, so having blank values
						're prefered instead of random samples
					Else
						'Good timestamp, capture data
						.AddTimestamp(intCage, intRecord, mrRecord.DateTime(intCage))
						' Each reading is kept only if ReadEnabledMeasurements registered its
						' measurement; the others are dropped inside AddValue.
						.AddValue(mrRecord.AmbientLight(intCage), MdtaMeasurementsEnum.AmbientLight, intCage, intRecord)
						.AddValue(mrRecord.BarometricPressure(intCage), MdtaMeasurementsEnum.BarometricPressure, intCage, intRecord)

						.AddValue(mrRecord.RelativeHumidity.Sample(intCage), MdtaMeasurementsEnum.RelativeHumidity_Sample, intCage, intRecord)
						.AddValue(mrRecord.RelativeHumidity.Reference(intCage), MdtaMeasurementsEnum.RelativeHumidity_Reference, intCage, intRecord)
						.AddValue(mrRecord.RelativeHumidity.Purge(intCage), MdtaMeasurementsEnum.RelativeHumidity_Purge, intCage, intRecord)
						.AddValue(mrRecord.RelativeHumidity.Ambient(intCage), MdtaMeasurementsEnum.RelativeHumidity_Ambient, intCage, intRecord)

						.AddValue(mrRecord.Temperature.Sample(intCage), MdtaMeasurementsEnum.Temperature_Sample, intCage, intRecord)
						.AddValue(mrRecord.Temperature.Reference(intCage), MdtaMeasurementsEnum.Temperature_Reference, intCage, intRecord)
						.AddValue(mrRecord.Temperature.Purge(intCage), MdtaMeasurementsEnum.Temperature_Purge, intCage, intRecord)
						.AddValue(mrRecord.Temperature.Ambient(intCage), MdtaMeasurementsEnum.Temperature_Ambient, intCage, intRecord)

						.AddValue(mrRecord.DewPointTemp.Sample(intCage), MdtaMeasurementsEnum.DewPointTemp_Sample, intCage, intRecord)
						.AddValue(mrRecord.DewPointTemp.Reference(intCage), MdtaMeasurementsEnum.DewPointTemp_Reference, intCage, intRecord)
						.AddValue(mrRecord.DewPointTemp.Purge(intCage), MdtaMeasurementsEnum.DewPointTemp_Purge, intCage, intRecord)
						.AddValue(mrRecord.DewPointTemp.Ambient(intCage), MdtaMeasurementsEnum.DewPointTemp_Ambient, intCage, intRecord)

						.AddValue(mrRecord.CIBus(intCage), MdtaMeasurementsEnum.CIBus, intCage, intRecord)

						.AddValue(mrRecord.EnclosureTemp(intCage), MdtaMeasurementsEnum.EnclosureTemp, intCage, intRecord)
						.AddValue(mrRecord.EnclosureSetpoint(intCage), MdtaMeasurementsEnum.EnclosureSetPoint, intCage, intRecord)
						.AddValue(mrRecord.EnclosureHue(intCage), MdtaMeasurementsEnum.EnclosureHue, intCage, intRecord)
						.AddValue(mrRecord.EnclosureSaturation(intCage), MdtaMeasurementsEnum.EnclosureSaturation, intCage, intRecord)
						.AddValue(mrRecord.EnclosureLightness(intCage), MdtaMeasurementsEnum.EnclosureLightness, intCage, intRecord)
					End If
				Next

			Else
				'Bad record
				intRecordCount = intRecord - 1
				Return -1
			End If
		End With

		Return intRecord * 100 / intRecordCount
	End Function

	''' <summary>
	''' Reads into a fresh newest-layout record. mrRecord and intCurrentRecord change only on
	''' success, and every failure returns False.
	''' </summary>
	Protected Overrides Function GetRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Boolean

		Dim mrTempRecord402 As MdtaRecordV402
		Dim mrTempRecord420 As MdtaRecordV420
		Dim mrTempRecord502 As MdtaRecordV502
		mrTempRecord402 = New MdtaRecordV402(True)
		mrTempRecord420 = New MdtaRecordV420(True)
		mrTempRecord502 = New MdtaRecordV502(True)

		If boolValidFile = True Then
			With mrTempRecord502

				Try
					' These version thresholds must match CalculateRecords, which sets
					' intRecordSize for the same three layouts.
					If CInt(sngVersion * 100) >= 502 Then
						' Random-mode record numbers start at 1, so index 0 is read from record 1.
						FileGet(FileNumber, mrTempRecord502, intRecord + 1)
					ElseIf sngVersion >= 4.11 Then
						FileGet(FileNumber, mrTempRecord420, intRecord + 1)
						mrTempRecord502.ConvertV420(mrTempRecord420)

					Else
						FileGet(FileNumber, mrTempRecord402, intRecord + 1)
						mrTempRecord502.ConvertV402(mrTempRecord402)
					End If
				Catch eEnd As EndOfStreamException 'attempt to read an entire lost record with the pad file trick
					Dim strPadFile As String
					Dim intPadFile As Integer
					strPadFile = PadFile(strFilename, intRecordSize)
					intPadFile = FreeFile()
					FileOpen(intPadFile, strPadFile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockWrite, intRecordSize)
					If CInt(sngVersion * 100) >= 502 Then
						FileGet(intPadFile, mrTempRecord502, intRecord + 1)
					ElseIf sngVersion >= 4.11 Then
						FileGet(intPadFile, mrTempRecord420, intRecord + 1)
						mrTempRecord502.ConvertV420(mrTempRecord420)
					Else
						FileGet(intPadFile, mrTempRecord402, intRecord + 1)
						mrTempRecord502.ConvertV402(mrTempRecord402)
					End If
					FileClose(intPadFile)
					File.Delete(strPadFile)
				Catch ex As Exception
					Return False
				End Try

				mrRecord = mrTempRecord502
				mrTempRecord402 = Nothing
				mrTempRecord420 = Nothing
				intCurrentRecord = intRecord
				Return True
			End With
		Else
			intCurrentRecord = -1
			Return False
		End If


	End Function

	''' <summary>
	''' The name, validity flag and count are cleared first, so leaving early for a missing or empty
	''' file leaves the object invalid, while the previous data stays until the checks pass.
	''' </summary>
	Public Overrides Sub SetFile(ByVal strFilename As String)
		Dim fiFile As New FileInfo(strFilename)
		Dim intFile As Integer
		Dim boolSuccess As Boolean

		Dim intSubject As Integer

		Me.strFilename = ""
		boolValidFile = False
		intRecordCount = 0
		If Not fiFile.Exists Then Exit Sub
		If FileLen(strFilename) = 0 Then Exit Sub
		Me.strFilename = strFilename
		mdAllData = New MdtaData

		strFileKey = modGlobals.MakeFileKey(fiFile.Name)

		mtTranslator = New Babel.MdtaTranslator()
		' The version is set before translation because CalculateRecords and every later GetRecord
		' choose the record layout from it.
		sngVersion = C.Version

		boolSuccess = mtTranslator.Translate(strFilename)
		If boolSuccess = True Then
			'Open up the given file
			intFile = FreeFile()
			' The header comes from the translator's temporary file, which is removed once the
			' header is read; later record reads use the file number the caller passes in.
			FileOpen(intFile, mtTranslator.TempFile, OpenMode.Binary, OpenAccess.[Read], OpenShare.LockWrite, -1)
			'Read the header
			FileGet(intFile, mhHeader, -1)
			'Close the file
			Dim fnums(0 To 0) As Integer
			fnums(0) = intFile
			FileClose(fnums)
			If mtTranslator.IsTempAlive Then
				mtTranslator.KillTemp()
			End If


			' CalculateRecords measures the original file, not the temporary one, and the file
			' counts as valid only if it yields at least one record.
			CalculateRecords()
			If intRecordCount > 0 Then boolValidFile = True
		Else
			boolValidFile = False
			Me.strFilename = ""
			' On failure no measurements or subjects are set up, so nothing can be loaded.
			MsgBox(strFilename + ControlChars.CrLf + ControlChars.CrLf + "The MDTA you have selected cannot be opened by CLAX." + ControlChars.CrLf + "CLAX can only open files Version 3.xx or greater." + ControlChars.CrLf + ControlChars.CrLf + "Error Information: " & mtTranslator.[Error].ToString() + ", " & mtTranslator.ErrorDescription, MsgBoxStyle.Exclamation, "Cannot open file")
			Exit Sub
		End If



		'determine what measurements are going to be examined for thise file
		ReadEnabledMeasurements()

		' Measurements are registered before subjects are added, because AddSubject only fills
		' measurements that already exist. The list is assigned by reference, so both holders
		' share one list.
		mdAllData.Subjects = C.Data.Subjects

		For Each intSubject In mdAllData.Subjects
			mdAllData.AddSubject(intSubject)
		Next

	End Sub
#End Region 'Methods
End Class
