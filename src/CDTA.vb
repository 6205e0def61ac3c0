' Reads one instrument data file, made of fixed-size binary records followed by a text trailer,
' into the shared data model. SetFile runs the steps in a fixed order: it has the translator make
' a temporary copy to read the record information from, reads the trailer's EXP, INI and STARTUP
' blocks through ReadTrailer and ReadHeader, then builds the measurement and subject lists and the
' balance settings from that header. LoadRecord is then called once per record: GetRecord reads
' the layout that matches the file version and converts it to the V558 layout in crRecord, and
' LoadRecord copies each enabled subject's fields into cdAllData under an adjusted dataset index.
' ReadLightDarkTable later labels every stored dataset as light or dark, either from a user
' schedule or from the other file's ambient light values. chHeader, cdAllData and crRecord are
' shared by these steps, and the Shared Lookup carries lick columns from ReadEnabledMeasurements
' to HandleLicks.
Imports System.IO

<Serializable()>
Public Class CDTA
  Inherits DataFile

  ''' <summary>
  ''' Shared by every CDTA instance. Labels maps header label text to a measurement, and LickColumns
  ''' is written by ReadEnabledMeasurements and read by HandleLicks, so loading a second file
  ''' overwrites the entries it sets and keeps the ones it does not set.
  ''' </summary>
  <NonSerialized()>
  Public Shared Lookup As New CdtaLookup()

#Region "Declarations"

  ''' <summary>
  ''' Used only inside SetFile, to produce and then remove the temporary copy from which the record
  ''' information is read.
  ''' </summary>
  <NonSerialized()>
  Private ctTranslator As Babel.CdtaTranslator

  ''' <summary>
  ''' The record being processed, always held in the V558 layout whatever the file version.
  ''' GetRecord sets it, and LoadRecord and HandleLicks read it afterwards.
  ''' </summary>
  <NonSerialized()>
  Private crRecord As CdtaRecordV558

  ''' <summary>
  ''' Filled in two stages: SetFile creates the 32 cage slots before anything is read, then
  ''' ReadHeader fills the settings, labels, units and cage configuration from the trailer's EXP and
  ''' INI blocks.
  ''' </summary>
  Private chHeader As CdtaHeader

  ''' <summary>
  ''' Receives measurements, subjects, timestamps, values and events. SetFile replaces it on every
  ''' call, so data from a previously set file is not kept.
  ''' </summary>
  Private cdAllData As CdtaData

  ''' <summary>
  ''' Trailer fields read line by line in a fixed order by ReadTrailer. Only StartTime has a prefix
  ''' removed; every other field is kept exactly as read.
  ''' </summary>
  Private datInfo As CdtaInfo

  ''' <summary>
  ''' Channel count, group size and the Oxymax flag from the INI block. NumberOfChannels bounds the
  ''' cage loop in ReadHeader, and GroupSize feeds every BuildID call.
  ''' </summary>
  Private iniInfo As IniMiscInfo

  ''' <summary>
  ''' Text of the EXP block with a newline after each line. When the trailer start marker is missing
  ''' it holds an error message instead.
  ''' </summary>
  Private strExp As String

  ''' <summary>
  ''' Text of the INI block, built the same way as strExp. ReadEquipment writes it back out to a
  ''' temporary file so it can be queried by key.
  ''' </summary>
  Private strIni As String

  ''' <summary>
  ''' Text of the optional STARTUP block. It stays unset when the block is absent.
  ''' </summary>
  Private strStartup As String

  Private strStatus As String

#End Region

#Region "Properties"

  Public ReadOnly Property TrailerInfo() As CdtaInfo
    Get
      Return datInfo
    End Get
  End Property

  Public ReadOnly Property Header() As CdtaHeader
    Get
      Return chHeader
    End Get
  End Property

  Public ReadOnly Property Data() As CdtaData
    Get
      Return cdAllData
    End Get
  End Property

  ''' <summary>
  ''' Raw INI text, which ReadEquipment reuses after ReadTrailer has deleted its own INI temporary
  ''' file.
  ''' </summary>
  Public ReadOnly Property INI() As String
    Get
      Return strIni
    End Get
  End Property

  Public ReadOnly Property EXP() As String
    Get
      Return strExp
    End Get
  End Property

  Public ReadOnly Property STARTUP() As String
    Get
      Return strStartup
    End Get
  End Property

  Public ReadOnly Property HARDWARESTATUS() As String
    Get
      Return strStatus
    End Get
  End Property

  Public ReadOnly Property MiscINI() As IniMiscInfo
    Get
      Return iniInfo
    End Get
  End Property

  ''' <summary>
  ''' Chooses which branch of ReadLightDarkTable runs. Set it before calling that method, because
  ''' the table is built only once per call.
  ''' </summary>
  Public Property LightDarkSource() As LightDark
    Get
      Return ldSource
    End Get
    Set(ByVal Value As LightDark)
      ldSource = Value
    End Set
  End Property
  ''' <summary>
  ''' An Integer-based enum field starts at 0, so a new instance uses the User schedule until this
  ''' is changed.
  ''' </summary>
  Private ldSource As LightDark

  ''' <summary>
  ''' ReadLightDarkTable uses only its Ticks, as the moment a light phase begins. Datasets before
  ''' this moment are placed by counting back through whole schedule cycles.
  ''' </summary>
  Public Property LightStart() As Date
    Get
      Return Me.dateLightStart
    End Get
    Set(ByVal value As Date)
      Me.dateLightStart = value
    End Set
  End Property
  Private dateLightStart As Date

  ''' <summary>
  ''' Only Hour and Minute are read, so the time of day of this Date is the length of the light
  ''' phase. The constructor's Today plus 12 hours reads as 12 hours, and a length of 24 hours or
  ''' more cannot be expressed.
  ''' </summary>
  Public Property LightDuration() As Date
    Get
      Return Me.timeLightDuration
    End Get
    Set(ByVal value As Date)
      Me.timeLightDuration = value
    End Set
  End Property
  Private timeLightDuration As Date

  ''' <summary>
  ''' Read the same way as LightDuration: the time of day is the length of the dark phase, and
  ''' seconds are ignored.
  ''' </summary>
  Public Property DarkDuration() As Date
    Get
      Return Me.timeDarkDuration
    End Get
    Set(ByVal value As Date)
      Me.timeDarkDuration = value
    End Set
  End Property
  Private timeDarkDuration As Date

  ''' <summary>
  ''' Maps a subject to its datasets, each labelled light or dark. ReadLightDarkTable rebuilds it,
  ''' and SetFile replaces it with an empty dictionary.
  ''' </summary>
  Public Property LightDarkTable() As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))
    Get
      Return ldTable
    End Get
    Set(ByVal value As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum)))
      Me.ldTable = value
    End Set
  End Property
  Private ldTable As Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))

  ''' <summary>
  ''' User builds the table from the LightStart, LightDuration and DarkDuration schedule. MDTA
  ''' copies the stored ambient light values instead.
  ''' </summary>
  Public Enum LightDark As Integer
    User = 0
    MDTA = 1
  End Enum

#End Region

  ''' <summary>
  ''' A new file starts on the default schedule of 12 hours light and 12 hours dark.
  ''' </summary>
  Public Sub New(ByVal Parent As DataFileCollection)
    MyBase.New(Parent)
    strExtension = ".CDTA"
    ' Only the time of day is used later, so these two lines set the default 12 hours for each
    ' phase.
    timeLightDuration = Today.AddHours(12)
    timeDarkDuration = Today.AddHours(12)
  End Sub

  ''' <summary>
  ''' Reads the file's header record (a RecordInfo with version and record count, through the
  ''' translator), its trailer, measurements, subjects (which get a slot in each measurement) and
  ''' balances; records are read later by LoadRecord. A file that cannot be translated or has no
  ''' trailer stays invalid.
  ''' </summary>
  Public Overrides Sub SetFile(ByVal strFilename As String)
    Dim intFile As Integer
    Dim intCage As Integer
    ' State is reset before the first exit point, so a file that fails to load leaves an empty
    ' data set and boolValidFile False.
    Me.strFilename = strFilename
    Me.strFileKey = MakeFileKey(New FileInfo(strFilename).Name)
    Me.boolValidFile = False
    Me.cdAllData = New CdtaData(Me.dataFiles)
    Me.ldTable = New Dictionary(Of Integer, SortedList(Of Integer, AmbientLightEnum))
    ' The 32 cage slots exist before any read. ReadHeader, ReadEnabledSubjects and LoadRecord
    ' index them from 0 to 31 even when the trailer cannot be parsed.
    ReDim Me.chHeader.CageConfig(31)
    For intCage = 0 To 31
      Me.chHeader.CageConfig(intCage) = New CageConfig(True)
    Next
    Me.ctTranslator = New Babel.CdtaTranslator
    ' When translation fails, SetFile returns at once and the file stays invalid with no header or
    ' data.
    If Not Me.ctTranslator.Translate(strFilename) Then Exit Sub
    intFile = FreeFile()
    ' Reads a single RecordInfo structure from the start of the translated copy. The copy is
    ' deleted as soon as it has been read, because only version and record count are needed from
    ' it.
    FileOpen(intFile, Me.ctTranslator.TempFile, OpenMode.Binary, OpenAccess.Read)
    FileGet(intFile, Me.recInfo)
    FileClose(intFile)
    Me.ctTranslator.KillTemp()
    Me.sngVersion = Me.recInfo.Version
    ' CalculateRecords sets the record size and estimates a count from the file length. The next
    ' line replaces that count with NumRecords from the record information, so only the size
    ' survives, and ReadTrailer needs that size.
    Me.CalculateRecords()
    Me.intRecordCount = Me.recInfo.NumRecords
    ' Set before ReadTrailer because ReadTrailer only ever clears the flag, which it does when the
    ' trailer start marker is missing.
    Me.boolValidFile = True
    Me.ReadTrailer()
    If Not Me.boolValidFile Then Exit Sub
    ' Must follow ReadTrailer, since the label and unit arrays it walks are filled by ReadHeader.
    Me.ReadEnabledMeasurements()
    ' Subjects come from the CageConfig ENA values that ReadHeader sets, so this also depends on
    ' the trailer having been read.
    Me.ReadEnabledSubjects()
    ' A fresh equipment entry for this file key is stored before ReadEquipment adds balances.
    ' ReadEquipment needs strIni from the trailer and the subjects added just above.
    Me.dataFiles.Equipment(Me.strFileKey) = New cEquipment(Me.dataFiles, Me.strFileKey)
    Me.ReadEquipment()
  End Sub

  Private Sub ReadTrailer()
    Dim boolHasStartup As Boolean = False
    ' Opens the original file, not the translated copy, because the trailer text follows the
    ' binary records in the original.
    Dim trailerFile As FileStream = New FileStream(Me.strFilename, FileMode.Open, FileAccess.Read)
    Dim trailerReader As StreamReader = New StreamReader(trailerFile)
    Dim strBuffer As String
    Dim lngTrailerPos As Long
    ' CInt rounds Version times 100 to the nearest integer, so a Single such as 4.11 compares as
    ' 411 and is not cut down by a representation error.
    If (CInt(Me.sngVersion * 100) > 411) Then
      ' The trailer begins right after the records. Versions above 4.11 skip two records beyond
      ' intRecordCount, older ones skip one. Example: 100 records of 10544 bytes at version 5
      ' gives (102 * 10544) + 1 = 1075489. intRecordCount is the record count of the file's
      ' record information, read by SetFile.
      lngTrailerPos = ((Me.intRecordCount + 2) * Me.intRecordSize) + 1
    Else
      ' Example for versions up to 4.11: 100 records of 10544 bytes gives (101 * 10544) + 1 =
      ' 1064945.
      lngTrailerPos = ((Me.intRecordCount + 1) * Me.intRecordSize) + 1
    End If
    ' The seek happens before the StreamReader has read anything, so the reader's buffer starts at
    ' this offset. Reading through the reader first would leave stale buffered text.
    trailerFile.Seek(lngTrailerPos, SeekOrigin.Begin)
    Dim strTempStartupFilename As String
    Dim strTempIniFilename As String
    Dim outputFile As FileStream
    Dim strTempExpFilename As String
    ' When the seek position falls just before a line break, the first ReadLine returns an empty
    ' line, so one more line is read before the marker check.
    strBuffer = trailerReader.ReadLine
    If (strBuffer = "") Then
      strBuffer = trailerReader.ReadLine
    End If
    ' This marker alone decides whether the trailer is usable. Any other text sends control to the
    ' Else branch, which marks the file invalid.
    If (strBuffer = ":TRAILER START:") Then
      ' The line after the start marker is skipped. The seven fields that follow must appear in
      ' exactly this order, because they are taken by position and not by key.
      strBuffer = trailerReader.ReadLine
      Me.datInfo.Version = trailerReader.ReadLine
      Me.datInfo.ExpFilename = trailerReader.ReadLine
      Me.datInfo.IniFilename = trailerReader.ReadLine
      Me.datInfo.StartTime = trailerReader.ReadLine
      ' Only StartTime has its key prefix removed. Example: a line STARTTIME=text becomes text.
      Me.datInfo.StartTime = Replace(Me.datInfo.StartTime, "STARTTIME=", "")
      Me.datInfo.CalInfo = trailerReader.ReadLine
      Me.datInfo.NumChannels = trailerReader.ReadLine
      Me.datInfo.GroupSize = trailerReader.ReadLine
      ' Skips ahead to the EXP block. Reaching end of stream in this loop, or in any later one,
      ' returns at once, leaving the file valid but with no header values read.
      Do
        strBuffer = trailerReader.ReadLine
        If trailerReader.EndOfStream Then
          trailerReader.Close()
          trailerFile.Close()
          Return
        End If
      Loop While strBuffer <> ":EXP START:"
      ' The block is copied to a temporary file because INIGetString reads settings from a file
      ' path, not from a string.
      strTempExpFilename = FileIO.FileSystem.GetTempFileName()
      outputFile = New FileStream(strTempExpFilename, FileMode.Create)
      Dim outputWriter As StreamWriter = New StreamWriter(outputFile)
      ' The first content line is read before the loop, and each pass stores one line and then
      ' reads the next. The loop stops when the line just read is the end marker, so the marker
      ' itself is neither stored nor written.
      strBuffer = trailerReader.ReadLine
      Do
        Me.strExp = (Me.strExp & strBuffer & ControlChars.NewLine)
        outputWriter.WriteLine(strBuffer)
        strBuffer = trailerReader.ReadLine
        If trailerReader.EndOfStream Then
          trailerReader.Close()
          outputWriter.Close()
          trailerFile.Close()
          outputFile.Close()
          Return
        End If
      Loop While strBuffer <> ":EXP END:"
      ' The writer is closed before ReadHeader opens the file, so all buffered text is on disk by
      ' the time it is queried.
      outputWriter.Close()
      outputFile.Close()
      outputWriter = Nothing
      outputFile = Nothing
      ' Scans from the EXP end marker to the INI start marker, skipping any lines between them.
      Do
        strBuffer = trailerReader.ReadLine
        If trailerReader.EndOfStream Then
          trailerReader.Close()
          trailerFile.Close()
          Return
        End If
      Loop While strBuffer <> ":INI START:"
      ' The INI copy is built the same way as the EXP copy and is also handed to ReadHeader.
      strTempIniFilename = FileIO.FileSystem.GetTempFileName()
      outputFile = New FileStream(strTempIniFilename, FileMode.Create)
      outputWriter = New StreamWriter(outputFile)
      strBuffer = trailerReader.ReadLine
      Do
        outputWriter.WriteLine(strBuffer)
        Me.strIni = (Me.strIni & strBuffer & ControlChars.NewLine)
        strBuffer = trailerReader.ReadLine
        If trailerReader.EndOfStream Then
          trailerReader.Close()
          outputWriter.Close()
          trailerFile.Close()
          outputFile.Close()
          FileIO.FileSystem.DeleteFile(strTempExpFilename)
          FileIO.FileSystem.DeleteFile(strTempIniFilename)
          Return
        End If
      Loop While strBuffer <> ":INI END:"
      outputWriter.Close()
      outputFile.Close()
      outputWriter = Nothing
      outputFile = Nothing
      ' Unlike the earlier scans, reaching end of stream here only leaves the loop after closing
      ' the reader and the file. This lets a trailer without a STARTUP block still reach
      ' ReadHeader, and the second Close at the end of the method is allowed by .NET streams.
      Do
        strBuffer = trailerReader.ReadLine
        If trailerReader.EndOfStream Then
          trailerReader.Close()
          trailerFile.Close()
          Exit Do
        End If
      Loop While strBuffer <> ":STARTUP START:"
      ' The STARTUP block is optional. If its marker never appears, boolHasStartup stays False
      ' and the header is still read.
      If (strBuffer = ":STARTUP START:") Then
        boolHasStartup = True
      End If
      If boolHasStartup Then
        ' The STARTUP copy goes to strTempStartupFilename. The EXP copy is in strTempExpFilename,
        ' which ReadHeader receives as ExpFile.
        strTempStartupFilename = FileIO.FileSystem.GetTempFileName()
        outputFile = New FileStream(strTempStartupFilename, FileMode.Create)
        outputWriter = New StreamWriter(outputFile)
        strBuffer = trailerReader.ReadLine
        Do
          Me.strStartup = (Me.strStartup & strBuffer & ControlChars.NewLine)
          outputWriter.WriteLine(strBuffer)
          strBuffer = trailerReader.ReadLine
          If trailerReader.EndOfStream Then
            trailerReader.Close()
            outputWriter.Close()
            trailerFile.Close()
            outputFile.Close()
            Return
          End If
        Loop While strBuffer <> ":STARTUP END:"
        outputWriter.Close()
        outputFile.Close()
      End If
      ' Needs both temporary files, so it must run before the deletes below. ReadHeader reads only
      ' the copies, not strExp or strIni.
      Me.ReadHeader(strTempExpFilename, strTempIniFilename)
      ' A failed delete is ignored, so a locked temporary file does not stop the load, whose
      ' header is already read.
      Try
        FileIO.FileSystem.DeleteFile(strTempExpFilename)
        FileIO.FileSystem.DeleteFile(strTempIniFilename)
        If boolHasStartup Then FileIO.FileSystem.DeleteFile(strTempStartupFilename)
      Catch ex As Exception
      End Try
    Else
      ' SetFile checks this flag right after ReadTrailer returns and stops, so no measurements,
      ' subjects or equipment are read for this file. The two messages take the place of the block
      ' text.
      Me.boolValidFile = False
      Me.strExp = "Unable to read EXP File"
      Me.strIni = "Unable to read INI File"
    End If
    trailerReader.Close()
    trailerFile.Close()
  End Sub

  Private Sub ReadHeader(ByVal ExpFile As String, ByVal IniFile As String)
    ' Label and Units are parallel arrays in which the same index names the same group. A new
    ' group needs an entry in both and matching cases in StoreLabel and StoreUnits.
    Dim Label() As String = New String() {"METLABELS", "FEEDLABELS", "URINELABELS", "DRINKLABELS", "ACTIVITYLABELS", "TEMPERATURELABELS", "UDTLABELS"}
    Dim Units() As String = New String() {"METUNITS", "FEEDUNITS", "URINEUNITS", "DRINKUNITS", "ACTIVITYUNITS", "TEMPERATUREUNITS", "UDTUNITS"}
    Dim strTemp As String
    Dim intGroupCount As Integer
    Dim intLabel As Integer
    Dim intChannel As Integer
    ' Both INI values default to 32 when missing. CageConfig has only 32 slots (0 to 31), so the
    ' channel loop below requires NUMBEROFCHANNELS to be at most 32.
    Me.iniInfo.NumberOfChannels = CShort(INIGetString(IniFile, "MISC", "NUMBEROFCHANNELS", 32))
    Me.iniInfo.GroupSize = CShort(INIGetString(IniFile, "MISC", "GROUPSIZE", 32))
    Me.iniInfo.OxymaxEnabled = INIGetString(IniFile, "MISC", "OXYMAXENA", "NO")
    Me.chHeader.Name = Me.datInfo.ExpFilename
    ' Every setting has a default for a missing key. CInt, CShort and CSng throw an
    ' InvalidCastException on text that is not numeric, and ReadHeader does not catch it.
    Me.chHeader.MiscConfig.Intervals = CInt(INIGetString(ExpFile, "PARAMETERS", "INTERVALS", 0))
    Me.chHeader.MiscConfig.RefSettle = CInt(INIGetString(ExpFile, "PARAMETERS", "REFSETTLE", 60))
    Me.chHeader.MiscConfig.RefMeasure = CInt(INIGetString(ExpFile, "PARAMETERS", "REFMEASURE", 30))
    Me.chHeader.MiscConfig.CageMeasure = CInt(INIGetString(ExpFile, "PARAMETERS", "CAGEMEASURE", 30))
    Me.chHeader.MiscConfig.CageSettle = CInt(INIGetString(ExpFile, "PARAMETERS", "CAGESETTLE", 60))
    Me.chHeader.MiscConfig.RefMethod = INIGetString(ExpFile, "PARAMETERS", "REFMETHOD", "EVERYN")
    Me.chHeader.MiscConfig.RefN = CShort(INIGetString(ExpFile, "PARAMETERS", "REFN", 1))
    Me.chHeader.MiscConfig.VolUnits = INIGetString(ExpFile, "PARAMETERS", "VOLUNITS", "ML")
    Me.chHeader.MiscConfig.MassUnits = INIGetString(ExpFile, "PARAMETERS", "MASSUNITS", "KG")
    Me.chHeader.MiscConfig.TimeUnits = INIGetString(ExpFile, "PARAMETERS", "TIMEUNITS", "HR")
    Me.chHeader.MiscConfig.SubjectMassUnits = INIGetString(ExpFile, "PARAMETERS", "SUBJECTMASS_UNITS", "G")
    Me.chHeader.MiscConfig.Heat = INIGetString(ExpFile, "PARAMETERS", "HEAT", "STD")
    Me.chHeader.MiscConfig.K1 = CSng(INIGetString(ExpFile, "PARAMETERS", "K1", 0))
    Me.chHeader.MiscConfig.K2 = CSng(INIGetString(ExpFile, "PARAMETERS", "K2", 0))
    Me.chHeader.MiscConfig.K3 = CSng(INIGetString(ExpFile, "PARAMETERS", "K3", 0))
    Me.chHeader.MiscConfig.AccUnits = INIGetString(ExpFile, "PARAMETERS", "ACCUNITS", "L")
    Me.chHeader.MiscConfig.EffMass = CSng(INIGetString(ExpFile, "PARAMETERS", "EFFMASS", 1.0))
    Me.chHeader.MiscConfig.PrintIt = INIGetString(ExpFile, "PARAMETERS", "FEEDFREQ", 0)
    Me.chHeader.MiscConfig.ActFreq = CInt(INIGetString(ExpFile, "PARAMETERS", "ACTFREQ", 0))
    Me.chHeader.MiscConfig.CountWindowsStart = CInt(INIGetString(ExpFile, "PARAMETERS", "COUNTWINDOWSTART", 0))
    Me.chHeader.MiscConfig.CountWindowDuration = CInt(INIGetString(ExpFile, "PARAMETERS", "COUNTWINDOWDURATION", 0))
    ' Indexes 0 to 3 of each group are fixed keys. StoreLabel keeps only values with exactly four
    ' comma-separated parts, so the single-part defaults used here (0, CHANNEL, or an empty
    ' string) leave those label slots unset, while units are always stored.
    For intGroupCount = LBound(Label) To UBound(Label)
      Me.StoreLabel(Label(intGroupCount), 0, INIGetString(ExpFile, Label(intGroupCount), "INT", 0))
      Me.StoreLabel(Label(intGroupCount), 1, INIGetString(ExpFile, Label(intGroupCount), "CHAN", "CHANNEL"))
      Me.StoreLabel(Label(intGroupCount), 2, INIGetString(ExpFile, Label(intGroupCount), "DATE", ""))
      Me.StoreLabel(Label(intGroupCount), 3, INIGetString(ExpFile, Label(intGroupCount), "TIME", ""))
      Me.StoreUnits(Units(intGroupCount), 0, INIGetString(ExpFile, Units(intGroupCount), "INT", "#"))
      Me.StoreUnits(Units(intGroupCount), 1, INIGetString(ExpFile, Units(intGroupCount), "CHAN", "#"))
      Me.StoreUnits(Units(intGroupCount), 2, INIGetString(ExpFile, Units(intGroupCount), "DATE", ""))
      Me.StoreUnits(Units(intGroupCount), 3, INIGetString(ExpFile, Units(intGroupCount), "TIME", ""))
      ' Numbered keys LAB1, LAB2 and so on go to index 4 onward, so LABn lands at index n + 3.
      intLabel = 4
      Do
        ' The sentinel text EMPTY marks a missing key. The first missing LABn ends the group.
        strTemp = INIGetString(ExpFile, Label(intGroupCount), ("LAB" & (intLabel - 3)), "EMPTY")
        If (strTemp = "EMPTY") Then
          Exit Do
        Else
          ' The label is stored before its units are checked. Example: with LAB1 and LAB2 present
          ' but UNITS2 missing, label index 5 exists while Units ends at index 4, which is why
          ' ReadEnabledMeasurements checks the Units bounds.
          Me.StoreLabel(Label(intGroupCount), intLabel, strTemp)
          strTemp = INIGetString(ExpFile, Units(intGroupCount), ("UNITS" & (intLabel - 3)), "EMPTY")
          If (strTemp = "EMPTY") Then
            Exit Do
          Else
            Me.StoreUnits(Units(intGroupCount), intLabel, strTemp)
            intLabel = (intLabel + 1)
          End If
        End If
      Loop While (intLabel <= 31)
    Next intGroupCount
    For intChannel = 0 To (Me.iniInfo.NumberOfChannels - 1)
      ' The section name for each channel comes from BuildID with the group size and -1, and is
      ' used for all the keys read below.
      strTemp = BuildID("CAGE", intChannel, Me.iniInfo.GroupSize, -1)
      ' Kept as the raw text. ReadEnabledSubjects and the urine setup in LoadRecord treat a cage
      ' as enabled only when this is exactly YES.
      Me.chHeader.CageConfig(intChannel).ENA = INIGetString(ExpFile, strTemp, "ENA", "NO")
      Me.chHeader.CageConfig(intChannel).SubjectID = INIGetString(ExpFile, strTemp, "SUBJECTID", "")
      Me.chHeader.CageConfig(intChannel).SubjectMass = CSng(INIGetString(ExpFile, strTemp, "SUBJECTMASS", 0))
      Me.chHeader.CageConfig(intChannel).Flow = CSng(INIGetString(ExpFile, strTemp, "FLOW", 0.6))
      ' Keys are numbered from 1, so array index 0 reads LAB1 and INFO1. A missing key is stored
      ' as an empty string.
      For intGroupCount = LBound(Me.chHeader.CageConfig(intChannel).Label) To UBound(Me.chHeader.CageConfig(intChannel).Label)
        Me.chHeader.CageConfig(intChannel).Label(intGroupCount) = INIGetString(ExpFile, strTemp, ("LAB" & (intGroupCount + 1)), "")
        Me.chHeader.CageConfig(intChannel).Info(intGroupCount) = INIGetString(ExpFile, strTemp, ("INFO" & (intGroupCount + 1)), "")
      Next intGroupCount
    Next intChannel
  End Sub

  Private Sub ReadEquipment()
    Dim strTempIniFilename As String
    Dim outputFile As FileStream
    Dim outputWriter As StreamWriter
    Dim strTemp As String
    Dim strKey As String
    ' strIni is written back out as a temporary INI file because ReadTrailer has already deleted
    ' its own copy and INIGetString needs a path.
    strTempIniFilename = FileIO.FileSystem.GetTempFileName()
    outputFile = New FileStream(strTempIniFilename, FileMode.Create)
    outputWriter = New StreamWriter(outputFile)
    outputWriter.Write(Me.INI)
    outputWriter.Close()
    outputFile.Close()
    outputWriter = Nothing
    outputFile = Nothing
    Dim intSubject As Integer
    Dim intCounter As Integer
    ' Only enabled subjects are searched. For each one, balance numbers 1 to 16 are tried, and a
    ' section is taken as present when its TYPE key does not return the FAIL sentinel.
    For Each intSubject In Me.Data.Subjects
      For intCounter = 1 To 16
        strKey = BuildID("BALANCE", intSubject, Me.MiscINI.GroupSize, intCounter)
        strTemp = INIGetString(strTempIniFilename, strKey, "TYPE", "FAIL")
        If (strTemp <> "FAIL") Then
          ' The dictionary key is the last six characters of the section name. Sections whose
          ' names end the same way share one entry, and the last one read sets its fields.
          strTemp = Right(strKey, 6)
          If Not (Equipment.Balance.ContainsKey(strTemp)) Then
            ' The balance is created only once per key, and the With block then overwrites its
            ' fields on every match.
            Equipment.Balance.Add(strTemp, New EquipBalance(strTemp, Me.MiscINI.GroupSize))
          End If
          With Equipment.Balance(strTemp)
            .Type = INIGetString(strTempIniFilename, strKey, "TYPE", "Unknown")
            ' Missing numeric keys become -1. Non-numeric text makes CInt or CSng throw, which
            ' ends ReadEquipment and leaves the temporary file in place.
            .Address = CInt(INIGetString(strTempIniFilename, strKey, "ADR", "-1"))
            .MinWeight = CSng(INIGetString(strTempIniFilename, strKey, "MINWEIGHT", "-1"))
            .MinIdleTime = CInt(INIGetString(strTempIniFilename, strKey, "MINIDLETIME", "-1"))
            .FeederAddress = CInt(INIGetString(strTempIniFilename, strKey, "FADR", "-1"))
            .FeederChannel = CInt(INIGetString(strTempIniFilename, strKey, "FCHAN", "-1"))
          End With
        End If
      Next intCounter
    Next intSubject
    ' A failed delete is ignored so a locked temporary file does not interrupt loading.
    Try
      FileIO.FileSystem.DeleteFile(strTempIniFilename)
    Catch ignore As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Clearing first lets the table be rebuilt after LightDarkSource or the schedule changes,
  ''' without Add failing on subjects already present. It iterates cdAllData.Timestamps, so call it
  ''' only after the records are loaded.
  ''' </summary>
  Public Sub ReadLightDarkTable()
    Me.ldTable.Clear()
    Dim subjectID As Integer
    Dim datasetID As Integer
    Dim lngSinceStart As Int64
    Dim lngPhase As Int64
    ' Copies, for each stored dataset, the ambient light value that M.Data holds for the same
    ' subject and dataset number. Datasets or subjects missing there get no entry.
    If LightDarkSource = LightDark.MDTA Then
      For Each subjectID In Me.cdAllData.Subjects
        ldTable.Add(subjectID, New SortedList(Of Integer, AmbientLightEnum))
        For Each datasetID In Me.cdAllData.Timestamps(subjectID).Keys
          If M.Data.Measurement(MdtaMeasurementsEnum.AmbientLight).Subject.ContainsKey(subjectID) Then
            If M.Data.Measurement(MdtaMeasurementsEnum.AmbientLight).Subject(subjectID).Record.ContainsKey(datasetID) Then
              ldTable(subjectID).Add(datasetID, M.Data.Measurement(MdtaMeasurementsEnum.AmbientLight).Subject(subjectID).Record(datasetID))
            End If
          End If
        Next
      Next
    ElseIf LightDarkSource = LightDark.User Then
      ' Only hours and minutes enter the schedule. With the 12-hour defaults the cycle is 24
      ' hours, or 864,000,000,000 ticks.
      Dim tsDurationDark As New TimeSpan(Me.DarkDuration.Hour, Me.DarkDuration.Minute, 0)
      Dim tsDurationLight As New TimeSpan(Me.LightDuration.Hour, Me.LightDuration.Minute, 0)
      ' A schedule whose two durations are both 0:00 gives a length of zero, and Mod on Int64 by
      ' zero throws a DivideByZeroException.
      Dim lngScheduleLength As Int64 = tsDurationDark.Ticks + tsDurationLight.Ticks
      For Each subjectID In Me.cdAllData.Subjects
        ldTable.Add(subjectID, New SortedList(Of Integer, AmbientLightEnum))
        For Each datasetID In Me.cdAllData.Timestamps(subjectID).Keys
          ' Negative for datasets before LightStart. VB's Mod keeps the sign of the dividend, so
          ' lngPhase lies strictly between minus and plus the cycle length, and the two tests
          ' below cover each value in that range.
          lngSinceStart = Me.cdAllData.Timestamps(subjectID)(datasetID).Ticks - Me.LightStart.Ticks
          lngPhase = lngSinceStart Mod lngScheduleLength

          ' Forward from LightStart each cycle is light first and then dark. Counting backward,
          ' the last dark duration before the start is dark and the part earlier than that is
          ' light. Example with 12 and 12 hours and a start of 08:00: 19:00 gives +11 h (light),
          ' 21:00 gives +13 h (dark), 07:00 gives -1 h (dark), and 19:00 the day before gives -13
          ' h (light).
          If (lngPhase >= 0 And lngPhase < tsDurationLight.Ticks) Or (lngPhase < 0 - tsDurationDark.Ticks And lngPhase >= 0 - lngScheduleLength) Then
            ldTable(subjectID).Add(datasetID, AmbientLightEnum.Light)
          ElseIf (lngPhase < 0 And lngPhase >= 0 - tsDurationDark.Ticks) Or (lngPhase >= tsDurationLight.Ticks And lngPhase < lngScheduleLength) Then
            ldTable(subjectID).Add(datasetID, AmbientLightEnum.Dark)
          End If
        Next
      Next
    End If
  End Sub

  ''' <summary>
  ''' Values are split into label text, column, format and width. Anything that does not have
  ''' exactly four parts is ignored, and a non-numeric column or width makes CShort throw.
  ''' </summary>
  Private Sub StoreLabel(ByVal Section As String, ByVal Index As Integer, ByVal Data As String)
    Dim strTemp() As String
    strTemp = Split(Data, ",")
    If (UBound(strTemp) <> 3) Then
    Else
      Select Case Section
        Case "METLABELS"
          ' ReDim Preserve grows the array to Index and keeps earlier entries. Indexes arrive in
          ' ascending order within a group, so UBound ends as the highest stored index, and any
          ' skipped indexes in between stay empty.
          ReDim Preserve Me.chHeader.MetabolicLabel.Label(Index)
          Me.chHeader.MetabolicLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.MetabolicLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.MetabolicLabel.Label(Index).Format = strTemp(2)
          Me.chHeader.MetabolicLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.MetabolicLabel.UBound = CShort(Index)
        Case "FEEDLABELS"
          ReDim Preserve Me.chHeader.FeedLabel.Label(Index)
          Me.chHeader.FeedLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.FeedLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.FeedLabel.Label(Index).Format = strTemp(2)
          ' A TIME column in the feed group whose width is given as 0 gets width 5 instead.
          If (strTemp(0) = "TIME") AndAlso (strTemp(3) = "0") Then
            strTemp(3) = "5"
          End If
          Me.chHeader.FeedLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.FeedLabel.UBound = CShort(Index)
        Case "URINELABELS"
          ReDim Preserve Me.chHeader.UrineLabel.Label(Index)
          Me.chHeader.UrineLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.UrineLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.UrineLabel.Label(Index).Format = strTemp(2)
          Me.chHeader.UrineLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.UrineLabel.UBound = CShort(Index)
        Case "DRINKLABELS"
          ReDim Preserve Me.chHeader.DrinkLabel.Label(Index)
          Me.chHeader.DrinkLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.DrinkLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.DrinkLabel.Label(Index).Format = strTemp(2)
          Me.chHeader.DrinkLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.DrinkLabel.UBound = CShort(Index)
        Case "ACTIVITYLABELS"
          ReDim Preserve Me.chHeader.ActivityLabel.Label(Index)
          Me.chHeader.ActivityLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.ActivityLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.ActivityLabel.Label(Index).Format = strTemp(2)
          Me.chHeader.ActivityLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.ActivityLabel.UBound = CShort(Index)
        Case "TEMPERATURELABELS"
          ReDim Preserve Me.chHeader.TemperatureLabel.Label(Index)
          Me.chHeader.TemperatureLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.TemperatureLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.TemperatureLabel.Label(Index).Format = strTemp(2)
          Me.chHeader.TemperatureLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.TemperatureLabel.UBound = CShort(Index)
        Case "UDTLABELS"
          ReDim Preserve Me.chHeader.UDTLabel.Label(Index)
          Me.chHeader.UDTLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.UDTLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.UDTLabel.Label(Index).Format = strTemp(2)
          Me.chHeader.UDTLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.UDTLabel.UBound = CShort(Index)
        ' ReadHeader's Label list has no ENVMONLABELS, so ReadHeader never reaches this case.
        Case "ENVMONLABELS"
          ReDim Preserve Me.chHeader.UDTLabel.Label(Index)
          Me.chHeader.UDTLabel.Label(Index).Label = strTemp(0)
          Me.chHeader.UDTLabel.Label(Index).Column = CShort(strTemp(1))
          Me.chHeader.UDTLabel.Label(Index).Format = strTemp(2)
          Me.chHeader.UDTLabel.Label(Index).ColWidth = CShort(strTemp(3))
          Me.chHeader.UDTLabel.UBound = CShort(Index)
      End Select
    End If
  End Sub

  ''' <summary>
  ''' Unlike StoreLabel, the whole value is stored without splitting, so single-part defaults such
  ''' as # are kept. A section name not listed here is ignored.
  ''' </summary>
  Private Sub StoreUnits(ByVal Section As String, ByVal Index As Integer, ByVal Data As String)
    Select Case Section
      Case "METUNITS"
        ReDim Preserve Me.chHeader.MetabolicLabel.Units(Index)
        Me.chHeader.MetabolicLabel.Units(Index) = Data
      Case "FEEDUNITS"
        ReDim Preserve Me.chHeader.FeedLabel.Units(Index)
        Me.chHeader.FeedLabel.Units(Index) = Data
      Case "URINEUNITS"
        ReDim Preserve Me.chHeader.UrineLabel.Units(Index)
        Me.chHeader.UrineLabel.Units(Index) = Data
      Case "DRINKUNITS"
        ReDim Preserve Me.chHeader.DrinkLabel.Units(Index)
        Me.chHeader.DrinkLabel.Units(Index) = Data
      Case "ACTIVITYUNITS"
        ReDim Preserve Me.chHeader.ActivityLabel.Units(Index)
        Me.chHeader.ActivityLabel.Units(Index) = Data
      Case "TEMPERATUREUNITS"
        ReDim Preserve Me.chHeader.TemperatureLabel.Units(Index)
        Me.chHeader.TemperatureLabel.Units(Index) = Data
      Case "UDTUNITS"
        ReDim Preserve Me.chHeader.UDTLabel.Units(Index)
        Me.chHeader.UDTLabel.Units(Index) = Data
    End Select
  End Sub

  Protected Overrides Sub CalculateRecords()
    ' The record size is fixed at 10544 bytes for every version. Example: a 1,100,000-byte file
    ' gives Floor(104.32...) = 104. SetFile overwrites this count with the one from the record
    ' information.
    Me.intRecordSize = 10544
    Me.intRecordCount = CInt(Math.Floor((FileLen(Me.strFilename) / Me.intRecordSize)))
  End Sub

  Private Sub ReadEnabledSubjects()
    Dim intSubject As Integer
    ' The subject number is the cage index, 0 to 31. String.Compare without an ignore-case flag is
    ' case-sensitive, so yes or Yes does not enable a cage.
    For intSubject = LBound(Me.chHeader.CageConfig) To UBound(Me.chHeader.CageConfig)
      If String.Compare(Me.chHeader.CageConfig(intSubject).ENA, "YES") = 0 Then
        Me.cdAllData.AddSubject(intSubject)
      End If
    Next intSubject
  End Sub

  ''' <summary>
  ''' Each group is scanned the same way. A label becomes a measurement only when its text is
  ''' non-empty, its column is above 0 and the text is a key in Lookup.Labels.
  ''' </summary>
  Private Sub ReadEnabledMeasurements()
    Dim cmeci As CdtaMeasurementsEnum
    Dim intCounter As Integer
    ' A UBound above 0 means StoreLabel allocated this group's Label array, so LBound and UBound
    ' below do not meet an unallocated array. A group whose only stored label is index 0 is
    ' skipped.
    If Me.chHeader.MetabolicLabel.UBound > 0 Then
      For intCounter = LBound(Me.chHeader.MetabolicLabel.Label) To UBound(Me.chHeader.MetabolicLabel.Label)
        If Not IsNothing(Me.chHeader.MetabolicLabel.Label(intCounter).Label) AndAlso (Me.chHeader.MetabolicLabel.Label(intCounter).Column > 0 And CDTA.Lookup.Labels.TryGetValue(Me.chHeader.MetabolicLabel.Label(intCounter).Label, cmeci)) Then
          ' Units can end before Labels (see ReadHeader), so an index past the Units array gets a
          ' default unit: an empty string here, and GRAMS in the feed group.
          If intCounter >= LBound(Me.chHeader.MetabolicLabel.Units) And intCounter <= UBound(Me.chHeader.MetabolicLabel.Units) Then
            Me.cdAllData.AddMeasurement(cmeci, Me.chHeader.MetabolicLabel.Units(intCounter))
          Else
            Me.cdAllData.AddMeasurement(cmeci, "")
          End If
        End If
      Next intCounter
    End If
    If Me.chHeader.FeedLabel.UBound > 0 Then
      For intCounter = LBound(Me.chHeader.FeedLabel.Label) To UBound(Me.chHeader.FeedLabel.Label)
        If Not IsNothing(Me.chHeader.FeedLabel.Label(intCounter).Label) AndAlso (Me.chHeader.FeedLabel.Label(intCounter).Column > 0 And CDTA.Lookup.Labels.TryGetValue(Me.chHeader.FeedLabel.Label(intCounter).Label, cmeci)) Then
          If intCounter >= LBound(Me.chHeader.FeedLabel.Units) And intCounter <= UBound(Me.chHeader.FeedLabel.Units) Then
            Me.cdAllData.AddMeasurement(cmeci, Me.chHeader.FeedLabel.Units(intCounter))
          Else
            Me.cdAllData.AddMeasurement(cmeci, "GRAMS")
          End If
        End If
      Next intCounter
    End If
    If Me.chHeader.DrinkLabel.UBound > 0 Then
      For intCounter = LBound(Me.chHeader.DrinkLabel.Label) To UBound(Me.chHeader.DrinkLabel.Label)
        If Not IsNothing(Me.chHeader.DrinkLabel.Label(intCounter).Label) AndAlso (Me.chHeader.DrinkLabel.Label(intCounter).Column > 0 And CDTA.Lookup.Labels.TryGetValue(Me.chHeader.DrinkLabel.Label(intCounter).Label, cmeci)) Then
          If intCounter >= LBound(Me.chHeader.DrinkLabel.Units) And intCounter <= UBound(Me.chHeader.DrinkLabel.Units) Then
            Me.cdAllData.AddMeasurement(cmeci, Me.chHeader.DrinkLabel.Units(intCounter))
          Else
            Me.cdAllData.AddMeasurement(cmeci, "")
          End If
          ' For the four lick measurements, the 1-based column (index + 1) is recorded in the
          ' Shared Lookup. Example: a lick label at index 6 is stored as column 7, which
          ' HandleLicks reads from Drink Weight(1).
          Select Case cmeci
            Case CdtaMeasurementsEnum.Drink_Licks_1, CdtaMeasurementsEnum.Drink_Licks_2, CdtaMeasurementsEnum.Drink_Licks_Acc_1, CdtaMeasurementsEnum.Drink_Licks_Acc_2
              If Lookup.LickColumns.ContainsKey(cmeci) Then
                Lookup.LickColumns(cmeci) = intCounter + 1
              Else
                Lookup.LickColumns.Add(cmeci, intCounter + 1)
              End If
          End Select
        End If
      Next intCounter
    End If
    If Me.chHeader.UrineLabel.UBound > 0 Then
      For intCounter = LBound(Me.chHeader.UrineLabel.Label) To UBound(Me.chHeader.UrineLabel.Label)
        If Not IsNothing(Me.chHeader.UrineLabel.Label(intCounter).Label) AndAlso (Me.chHeader.UrineLabel.Label(intCounter).Column > 0 And CDTA.Lookup.Labels.TryGetValue(Me.chHeader.UrineLabel.Label(intCounter).Label, cmeci)) Then
          If intCounter >= LBound(Me.chHeader.UrineLabel.Units) And intCounter <= UBound(Me.chHeader.UrineLabel.Units) Then
            Me.cdAllData.AddMeasurement(cmeci, Me.chHeader.UrineLabel.Units(intCounter))
          Else
            Me.cdAllData.AddMeasurement(cmeci, "")
          End If
        End If
      Next intCounter
    End If
    If Me.chHeader.ActivityLabel.UBound > 0 Then
      For intCounter = LBound(Me.chHeader.ActivityLabel.Label) To UBound(Me.chHeader.ActivityLabel.Label)
        If Not IsNothing(Me.chHeader.ActivityLabel.Label(intCounter).Label) AndAlso (Me.chHeader.ActivityLabel.Label(intCounter).Column > 0 And CDTA.Lookup.Labels.TryGetValue(Me.chHeader.ActivityLabel.Label(intCounter).Label, cmeci)) Then
          If intCounter >= LBound(Me.chHeader.ActivityLabel.Units) And intCounter <= UBound(Me.chHeader.ActivityLabel.Units) Then
            Me.cdAllData.AddMeasurement(cmeci, Me.chHeader.ActivityLabel.Units(intCounter))
          Else
            Me.cdAllData.AddMeasurement(cmeci, "")
          End If
        End If
      Next intCounter
    End If
    If Me.chHeader.TemperatureLabel.UBound > 0 Then
      For intCounter = LBound(Me.chHeader.TemperatureLabel.Label) To UBound(Me.chHeader.TemperatureLabel.Label)
        If Not IsNothing(Me.chHeader.TemperatureLabel.Label(intCounter).Label) AndAlso (Me.chHeader.TemperatureLabel.Label(intCounter).Column > 0 And CDTA.Lookup.Labels.TryGetValue(Me.chHeader.TemperatureLabel.Label(intCounter).Label, cmeci)) Then
          If intCounter >= LBound(Me.chHeader.TemperatureLabel.Units) And intCounter <= UBound(Me.chHeader.TemperatureLabel.Units) Then
            Me.cdAllData.AddMeasurement(cmeci, Me.chHeader.TemperatureLabel.Units(intCounter))
          Else
            Me.cdAllData.AddMeasurement(cmeci, "")
          End If
        End If
      Next intCounter
    End If
    If Me.chHeader.UDTLabel.UBound > 0 Then
      For intCounter = LBound(Me.chHeader.UDTLabel.Label) To UBound(Me.chHeader.UDTLabel.Label)
        If Not IsNothing(Me.chHeader.UDTLabel.Label(intCounter).Label) AndAlso (Me.chHeader.UDTLabel.Label(intCounter).Column > 0 And CDTA.Lookup.Labels.TryGetValue(Me.chHeader.UDTLabel.Label(intCounter).Label, cmeci)) Then
          If intCounter >= LBound(Me.chHeader.UDTLabel.Units) And intCounter <= UBound(Me.chHeader.UDTLabel.Units) Then
            Me.cdAllData.AddMeasurement(cmeci, Me.chHeader.UDTLabel.Units(intCounter))
          Else
            Me.cdAllData.AddMeasurement(cmeci, "")
          End If
        End If
      Next intCounter
    End If
  End Sub

  ''' <summary>
  ''' Returns the progress percentage for a stored record, or -1 when the record cannot be read or
  ''' no enabled subject has a timestamp in it. Values are stored under the adjusted index, but
  ''' events keep the raw record number.
  ''' </summary>
  Public Overrides Function LoadRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Single
    Dim intSubject As Integer
    Dim boolHasData As Boolean = False
    Dim intAdjustedRecord As Integer
    Dim datInformation As CdtaData
    Dim intCounter As Integer
    ' A Static local in an instance method keeps one counter per instance across calls. It counts
    ' the records skipped so far, so intAdjustedRecord stays contiguous. If record 1 of records 0
    ' to 2 is skipped, record 2 is stored as dataset 1. This only holds when each record is loaded
    ' once, in ascending order. It has no initializer: that would add a flag object which Mono
    ' cannot serialize, and Integer starts at 0 anyway.
    Static recordCount As Integer

    Dim sngPercentage As Single
    Dim strTempString As String
    Dim dateNothing As Date

    Dim lstDeleteSubjects As List(Of Integer)
    lstDeleteSubjects = New List(Of Integer)

    ' Marks an empty timestamp. A subject whose time equals this value has no sample in the record
    ' and is skipped.
    dateNothing = #12/30/1899#
    intAdjustedRecord = intRecord - recordCount
    datInformation = Me.cdAllData
    ' GetRecord fills crRecord. A failed read is counted as a skipped record in the Else branch.
    If Me.GetRecord(intRecord, FileNumber) Then
      For Each intSubject In datInformation.Subjects
        If (Me.crRecord.DateTime(intSubject) = dateNothing) Then
        Else
          boolHasData = True
          datInformation.AddTimestamp(intSubject, intAdjustedRecord, Me.crRecord.DateTime(intSubject))
          ' Marker slot 0 applies to every subject and is added once for each subject that has
          ' data. Slot intSubject + 1 belongs to that subject only. Line breaks are removed so
          ' each description stays on one line.
          If Me.crRecord.Marker(0).Interval > 0 Then
            strTempString = Me.crRecord.Marker(0).Description.Replace(ControlChars.Lf, "").Replace(ControlChars.Cr, "")
            datInformation.AddEvent(intSubject, Me.chHeader.CageConfig(intSubject).SubjectID, intRecord, Me.crRecord.Marker(0).TimeStamp, strTempString)
          End If
          If Me.crRecord.Marker(intSubject + 1).Interval > 0 Then
            strTempString = Me.crRecord.Marker(intSubject + 1).Description.Replace(ControlChars.Lf, "").Replace(ControlChars.Cr, "")
            datInformation.AddEvent(intSubject, Me.chHeader.CageConfig(intSubject).SubjectID, intRecord, Me.crRecord.Marker(intSubject + 1).TimeStamp, strTempString)
          End If
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).AccCH4, CdtaMeasurementsEnum.Meta_AccCH4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).AccCO2, CdtaMeasurementsEnum.Meta_AccCO2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).AccO2, CdtaMeasurementsEnum.Meta_AccO2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CH4In, CdtaMeasurementsEnum.Meta_CH4In, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CH4Out, CdtaMeasurementsEnum.Meta_CH4Out, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CO2In, CdtaMeasurementsEnum.Meta_CO2In, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CO2Out, CdtaMeasurementsEnum.Meta_CO2Out, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).DCH4, CdtaMeasurementsEnum.Meta_DCH4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).DCO2, CdtaMeasurementsEnum.Meta_DCO2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).DO2, CdtaMeasurementsEnum.Meta_DO2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).Flow, CdtaMeasurementsEnum.Meta_Flow, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).Heat, CdtaMeasurementsEnum.Meta_Heat, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).O2In, CdtaMeasurementsEnum.Meta_O2In, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).O2Out, CdtaMeasurementsEnum.Meta_O2Out, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).RER, CdtaMeasurementsEnum.Meta_RER, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).VCH4, CdtaMeasurementsEnum.Meta_VCH4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).VCO2, CdtaMeasurementsEnum.Meta_VCO2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).VO2, CdtaMeasurementsEnum.Meta_VO2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).Pressure, CdtaMeasurementsEnum.Meta_Pressure, intSubject, intAdjustedRecord)
          ' The methane fields also feed the CH4H2 and CH4H2H2S measurements, so whichever of the
          ' three the header enables receives the same values.
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).AccCH4, CdtaMeasurementsEnum.Meta_AccCH4H2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CH4In, CdtaMeasurementsEnum.Meta_CH4H2In, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CH4Out, CdtaMeasurementsEnum.Meta_CH4H2Out, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).DCH4, CdtaMeasurementsEnum.Meta_DCH4H2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).VCH4, CdtaMeasurementsEnum.Meta_VCH4H2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).AccCH4, CdtaMeasurementsEnum.Meta_AccCH4H2H2S, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CH4In, CdtaMeasurementsEnum.Meta_CH4H2H2SIn, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).CH4Out, CdtaMeasurementsEnum.Meta_CH4H2H2SOut, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).DCH4, CdtaMeasurementsEnum.Meta_DCH4H2H2S, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).VCH4, CdtaMeasurementsEnum.Meta_VCH4H2H2S, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).AccH2, CdtaMeasurementsEnum.Meta_AccH2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).H2In, CdtaMeasurementsEnum.Meta_H2In, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).H2Out, CdtaMeasurementsEnum.Meta_H2Out, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).DH2, CdtaMeasurementsEnum.Meta_DH2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Metabolic(intSubject).VH2, CdtaMeasurementsEnum.Meta_VH2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Weight(0), CdtaMeasurementsEnum.Feed_Weight_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Weight(1), CdtaMeasurementsEnum.Feed_Weight_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Weight(2), CdtaMeasurementsEnum.Feed_Weight_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Weight(3), CdtaMeasurementsEnum.Feed_Weight_4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Accumulated(0), CdtaMeasurementsEnum.Feed_Accumulated_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Accumulated(1), CdtaMeasurementsEnum.Feed_Accumulated_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Accumulated(2), CdtaMeasurementsEnum.Feed_Accumulated_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Feed(intSubject).Accumulated(3), CdtaMeasurementsEnum.Feed_Accumulated_4, intSubject, intAdjustedRecord)
          ' Only when the record number is 1, and only for subjects with data, are the urine
          ' measurements added or removed according to whether this subject's Status(n) is
          ' Nothing. The block runs once per such subject, so the last one in Subjects decides.
          ' New measurements get a value slot for every cage whose ENA is YES.
          If (intRecord = 1) Then
            If Not IsNothing(Me.crRecord.Urine(intSubject).Status(0)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_1) = False Then
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Weight_1, "grams")
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_1, "grams")
              For intCounter = LBound(Me.chHeader.CageConfig) To UBound(Me.chHeader.CageConfig)
                If String.Compare(Me.chHeader.CageConfig(intCounter).ENA, "YES") = 0 Then
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Weight_1).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Accumulated_1).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                End If
              Next intCounter
            ElseIf IsNothing(Me.crRecord.Urine(intSubject).Status(0)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_1) Then
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Weight_1)
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_1)
            End If
            If Not IsNothing(Me.crRecord.Urine(intSubject).Status(1)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_2) = False Then
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Weight_2, "grams")
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_2, "grams")
              For intCounter = LBound(Me.chHeader.CageConfig) To UBound(Me.chHeader.CageConfig)
                If String.Compare(Me.chHeader.CageConfig(intCounter).ENA, "YES") = 0 Then
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Weight_2).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Accumulated_2).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                End If
              Next intCounter
            ElseIf IsNothing(Me.crRecord.Urine(intSubject).Status(1)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_2) Then
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Weight_2)
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_2)
            End If
            If Not IsNothing(Me.crRecord.Urine(intSubject).Status(2)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_3) = False Then
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Weight_3, "grams")
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_3, "grams")
              For intCounter = LBound(Me.chHeader.CageConfig) To UBound(Me.chHeader.CageConfig)
                If String.Compare(Me.chHeader.CageConfig(intCounter).ENA, "YES") = 0 Then
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Weight_3).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Accumulated_3).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                End If
              Next intCounter
            ElseIf IsNothing(Me.crRecord.Urine(intSubject).Status(2)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_3) Then
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Weight_3)
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_3)
            End If
            If Not IsNothing(Me.crRecord.Urine(intSubject).Status(3)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_4) = False Then
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Weight_4, "grams")
              datInformation.AddMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_4, "grams")
              For intCounter = LBound(Me.chHeader.CageConfig) To UBound(Me.chHeader.CageConfig)
                If String.Compare(Me.chHeader.CageConfig(intCounter).ENA, "YES") = 0 Then
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Weight_4).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                  datInformation.Measurement(CdtaMeasurementsEnum.Urine_Accumulated_4).Subject.Add(intCounter, New CdtaData.CdtaSubjects.CdtaValues(True))
                End If
              Next intCounter
            ElseIf IsNothing(Me.crRecord.Urine(intSubject).Status(3)) And datInformation.Measurement.ContainsKey(CdtaMeasurementsEnum.Urine_Weight_4) Then
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Weight_4)
              datInformation.RemoveMeasurement(CdtaMeasurementsEnum.Urine_Accumulated_4)
            End If
          End If
          ' Runs after the record-1 check, so on that record the values go into any urine
          ' measurements that were just created.
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Weight(0), CdtaMeasurementsEnum.Urine_Weight_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Weight(1), CdtaMeasurementsEnum.Urine_Weight_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Weight(2), CdtaMeasurementsEnum.Urine_Weight_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Weight(3), CdtaMeasurementsEnum.Urine_Weight_4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Accumulated(0), CdtaMeasurementsEnum.Urine_Accumulated_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Accumulated(1), CdtaMeasurementsEnum.Urine_Accumulated_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Accumulated(2), CdtaMeasurementsEnum.Urine_Accumulated_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Urine(intSubject).Accumulated(3), CdtaMeasurementsEnum.Urine_Accumulated_4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Weight(0), CdtaMeasurementsEnum.Drink_Weight_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Weight(1), CdtaMeasurementsEnum.Drink_Weight_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Weight(2), CdtaMeasurementsEnum.Drink_Weight_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Weight(3), CdtaMeasurementsEnum.Drink_Weight_4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Accumulated(0), CdtaMeasurementsEnum.Drink_Accumulated_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Accumulated(1), CdtaMeasurementsEnum.Drink_Accumulated_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Accumulated(2), CdtaMeasurementsEnum.Drink_Accumulated_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Drink(intSubject).Accumulated(3), CdtaMeasurementsEnum.Drink_Accumulated_4, intSubject, intAdjustedRecord)
          ' Lick values come from whichever record field matches the column that
          ' ReadEnabledMeasurements stored. A lick measurement with no stored column adds nothing.
          Me.HandleLicks(CdtaMeasurementsEnum.Drink_Licks_1, intSubject, intAdjustedRecord)
          Me.HandleLicks(CdtaMeasurementsEnum.Drink_Licks_2, intSubject, intAdjustedRecord)
          Me.HandleLicks(CdtaMeasurementsEnum.Drink_Licks_Acc_1, intSubject, intAdjustedRecord)
          Me.HandleLicks(CdtaMeasurementsEnum.Drink_Licks_Acc_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).XAmbulatory, CdtaMeasurementsEnum.Act_XAmbulatory, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).YAmbulatory, CdtaMeasurementsEnum.Act_YAmbulatory, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).ZAmbulatory, CdtaMeasurementsEnum.Act_ZAmbulatory, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).XAmbulatory, CdtaMeasurementsEnum.Act_XYAmbulatory, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).XTotal, CdtaMeasurementsEnum.Act_XTotal, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).YTotal, CdtaMeasurementsEnum.Act_YTotal, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).ZTotal, CdtaMeasurementsEnum.Act_ZTotal, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Activity(intSubject).XTotal, CdtaMeasurementsEnum.Act_XYTotal, intSubject, intAdjustedRecord)
          ' UDT Value(0) and Value(1) feed both the wheel measurements and UDT_Value_1 and
          ' UDT_Value_2.
          datInformation.AddValue(Me.crRecord.UDT(intSubject).Value(0), CdtaMeasurementsEnum.Act_Wheel, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.UDT(intSubject).Value(1), CdtaMeasurementsEnum.Act_WheelAcc, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Temperature(intSubject).Temperature(0), CdtaMeasurementsEnum.Temperature_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Temperature(intSubject).Temperature(1), CdtaMeasurementsEnum.Temperature_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Temperature(intSubject).Temperature(2), CdtaMeasurementsEnum.Temperature_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Temperature(intSubject).Temperature(3), CdtaMeasurementsEnum.Temperature_4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.UDT(intSubject).Value(0), CdtaMeasurementsEnum.UDT_Value_1, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.UDT(intSubject).Value(1), CdtaMeasurementsEnum.UDT_Value_2, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.UDT(intSubject).Value(2), CdtaMeasurementsEnum.UDT_Value_3, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.UDT(intSubject).Value(3), CdtaMeasurementsEnum.UDT_Value_4, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Treadmill(intSubject).Speed, CdtaMeasurementsEnum.Tread_Speed, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Treadmill(intSubject).Odometer, CdtaMeasurementsEnum.Tread_Odometer, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Treadmill(intSubject).NumberOfShocks, CdtaMeasurementsEnum.Shock_Shocks, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Treadmill(intSubject).NumberOfVisits, CdtaMeasurementsEnum.Shock_Visits, intSubject, intAdjustedRecord)
          datInformation.AddValue(Me.crRecord.Treadmill(intSubject).Inclination, CdtaMeasurementsEnum.Tread_Inclination, intSubject, intAdjustedRecord)
        End If
      Next
      ' A record with no timestamped subject still increases recordCount, so the next stored
      ' record takes over this dataset index.
      If Not boolHasData Then
        recordCount += 1
        sngPercentage = -1
      Else
        For Each intSubject In lstDeleteSubjects
          datInformation.RemoveSubject(intSubject)
        Next intSubject
        ' Progress is the raw record number as a percentage of the record count. Example: record
        ' 50 of 200 gives 25. The division is floating-point.
        sngPercentage = ((intRecord * 100) / Me.intRecordCount)
      End If
    Else
      recordCount = recordCount + 1
      For Each intSubject In lstDeleteSubjects
        datInformation.RemoveSubject(intSubject)
      Next intSubject
      sngPercentage = -1
    End If

    Return sngPercentage
  End Function

  ''' <summary>
  ''' Reads the record layout that matches the file version and always returns it converted to the
  ''' V558 layout in crRecord. Returns False, leaving crRecord and intCurrentRecord unchanged, when
  ''' the read throws.
  ''' </summary>
  Protected Overrides Function GetRecord(ByVal intRecord As Integer, ByVal FileNumber As Integer) As Boolean
    Dim cdtaV1 As CdtaRecord
    Dim V4_1 As CdtaRecordV410
    Dim V4_93 As CdtaRecordV493
    Dim V5_58 As CdtaRecordV558
    Dim crResult As CdtaRecordV558
    Dim boolSucceeded As Boolean
    cdtaV1 = Nothing
    V4_1 = Nothing
    V4_93 = Nothing
    V5_58 = Nothing
    If (Me.boolValidFile = True) Then
      Try
        ' Version ranges after rounding: 558 and up are read as V558, 493 to 557 as V493, 410 to
        ' 492 as V410 (whose inner Record is converted), and anything lower as the oldest layout.
        If (CInt(Me.sngVersion * 100) >= 558) Then
          ' FileGet positions count from 1, so dataset 0 is requested as 1.
          FileGet(FileNumber, V5_58, (intRecord + 1))
          crResult = V5_58
        ElseIf (CInt(Me.sngVersion * 100) >= 493) And (CInt(Me.sngVersion * 100) < 558) Then
          FileGet(FileNumber, V4_93, (intRecord + 1))
          crResult = Me.UpdateRecord493(V4_93)
        ElseIf (CInt(Me.sngVersion * 100) >= 410) Then
          FileGet(FileNumber, V4_1, (intRecord + 1))
          crResult = Me.UpdateRecord(V4_1.Record)
        Else
          FileGet(FileNumber, cdtaV1, (intRecord + 1))
          crResult = Me.UpdateRecord(cdtaV1)
        End If
      Catch ex As Exception
        Return False
      End Try
      Me.crRecord = crResult
      cdtaV1 = Nothing
      Me.intCurrentRecord = intRecord
      boolSucceeded = True
    Else
      ' For a file that is not valid, nothing is read and the current record is set to -1.
      Me.intCurrentRecord = -1
      boolSucceeded = False
    End If
    Return boolSucceeded
  End Function

  ''' <summary>
  ''' Copies the oldest layout field by field into a new V558 record for the 32 subjects. Fields
  ''' that the old layout lacks, such as treadmill, hydrogen and pressure, keep the values set by
  ''' the V558 constructor.
  ''' </summary>
  Private Function UpdateRecord(ByVal cRec As CdtaRecord) As CdtaRecordV558
    Dim crRecord As CdtaRecordV558
    Dim intSubCounter As Integer
    crRecord = New CdtaRecordV558(True)
    For intSubCounter = 0 To 31
      crRecord.Activity(intSubCounter).XAmbulatory = cRec.Activity(intSubCounter).XAmbulatory
      crRecord.Activity(intSubCounter).XTotal = cRec.Activity(intSubCounter).XTotal
      crRecord.Activity(intSubCounter).YAmbulatory = cRec.Activity(intSubCounter).YAmbulatory
      crRecord.Activity(intSubCounter).YTotal = cRec.Activity(intSubCounter).YTotal
      crRecord.Activity(intSubCounter).ZAmbulatory = cRec.Activity(intSubCounter).ZAmbulatory
      crRecord.Activity(intSubCounter).ZTotal = cRec.Activity(intSubCounter).ZTotal
      crRecord.DateTime(intSubCounter) = cRec.DateTime(intSubCounter)
      crRecord.Drink(intSubCounter).Accumulated = cRec.Drink(intSubCounter).Accumulated
      crRecord.Drink(intSubCounter).Licks = cRec.Drink(intSubCounter).Licks
      crRecord.Drink(intSubCounter).Weight = cRec.Drink(intSubCounter).Weight
      crRecord.Feed(intSubCounter).Accumulated = cRec.Feed(intSubCounter).Accumulated
      crRecord.Feed(intSubCounter).Weight = cRec.Feed(intSubCounter).Weight
      crRecord.Feed(intSubCounter).Status = cRec.Feed(intSubCounter).Status
      crRecord.Marker(intSubCounter).Description = cRec.Marker(intSubCounter).Description
      crRecord.Marker(intSubCounter).Interval = cRec.Marker(intSubCounter).Interval
      crRecord.Marker(intSubCounter).TimeStamp = cRec.Marker(intSubCounter).TimeStamp
      crRecord.Metabolic(intSubCounter).AccCH4 = cRec.Metabolic(intSubCounter).AccCH4
      crRecord.Metabolic(intSubCounter).AccO2 = cRec.Metabolic(intSubCounter).AccO2
      crRecord.Metabolic(intSubCounter).AccCO2 = cRec.Metabolic(intSubCounter).AccCO2
      crRecord.Metabolic(intSubCounter).CH4In = cRec.Metabolic(intSubCounter).CH4In
      crRecord.Metabolic(intSubCounter).CH4Out = cRec.Metabolic(intSubCounter).CH4Out
      crRecord.Metabolic(intSubCounter).CO2In = cRec.Metabolic(intSubCounter).CO2In
      crRecord.Metabolic(intSubCounter).CO2Out = cRec.Metabolic(intSubCounter).CO2Out
      crRecord.Metabolic(intSubCounter).DCH4 = cRec.Metabolic(intSubCounter).DCH4
      crRecord.Metabolic(intSubCounter).DO2 = cRec.Metabolic(intSubCounter).DO2
      crRecord.Metabolic(intSubCounter).DCO2 = cRec.Metabolic(intSubCounter).DCO2
      crRecord.Metabolic(intSubCounter).Flag = cRec.Metabolic(intSubCounter).Flag
      crRecord.Metabolic(intSubCounter).Flow = cRec.Metabolic(intSubCounter).Flow
      crRecord.Metabolic(intSubCounter).Heat = cRec.Metabolic(intSubCounter).Heat
      crRecord.Metabolic(intSubCounter).O2In = cRec.Metabolic(intSubCounter).O2In
      crRecord.Metabolic(intSubCounter).O2Out = cRec.Metabolic(intSubCounter).O2Out
      crRecord.Metabolic(intSubCounter).RER = cRec.Metabolic(intSubCounter).RER
      crRecord.Metabolic(intSubCounter).VCH4 = cRec.Metabolic(intSubCounter).VCH4
      crRecord.Metabolic(intSubCounter).VCO2 = cRec.Metabolic(intSubCounter).VCO2
      crRecord.Metabolic(intSubCounter).VO2 = cRec.Metabolic(intSubCounter).VO2
      crRecord.Temperature(intSubCounter).Temperature = cRec.Temperature(intSubCounter).Temperature
      crRecord.UDT(intSubCounter).Label = cRec.UDT(intSubCounter).Label
      crRecord.UDT(intSubCounter).Units = cRec.UDT(intSubCounter).Units
      crRecord.UDT(intSubCounter).Value = cRec.UDT(intSubCounter).Value
      crRecord.Urine(intSubCounter).Accumulated = cRec.Urine(intSubCounter).Accumulated
      crRecord.Urine(intSubCounter).Status = cRec.Urine(intSubCounter).Status
      crRecord.Urine(intSubCounter).Weight = cRec.Urine(intSubCounter).Weight
    Next intSubCounter
    Return crRecord
  End Function

  ''' <summary>
  ''' Same copy as UpdateRecord, plus the five treadmill fields, which this layout already has.
  ''' Hydrogen and pressure fields again keep the values set by the constructor.
  ''' </summary>
  Private Function UpdateRecord493(ByVal cRec As CdtaRecordV493) As CdtaRecordV558
    Dim crRecord As CdtaRecordV558
    Dim intSubCounter As Integer
    crRecord = New CdtaRecordV558(True)
    For intSubCounter = 0 To 31
      crRecord.Activity(intSubCounter).XAmbulatory = cRec.Activity(intSubCounter).XAmbulatory
      crRecord.Activity(intSubCounter).XTotal = cRec.Activity(intSubCounter).XTotal
      crRecord.Activity(intSubCounter).YAmbulatory = cRec.Activity(intSubCounter).YAmbulatory
      crRecord.Activity(intSubCounter).YTotal = cRec.Activity(intSubCounter).YTotal
      crRecord.Activity(intSubCounter).ZAmbulatory = cRec.Activity(intSubCounter).ZAmbulatory
      crRecord.Activity(intSubCounter).ZTotal = cRec.Activity(intSubCounter).ZTotal
      crRecord.DateTime(intSubCounter) = cRec.DateTime(intSubCounter)
      crRecord.Drink(intSubCounter).Accumulated = cRec.Drink(intSubCounter).Accumulated
      crRecord.Drink(intSubCounter).Licks = cRec.Drink(intSubCounter).Licks
      crRecord.Drink(intSubCounter).Weight = cRec.Drink(intSubCounter).Weight
      crRecord.Feed(intSubCounter).Accumulated = cRec.Feed(intSubCounter).Accumulated
      crRecord.Feed(intSubCounter).Weight = cRec.Feed(intSubCounter).Weight
      crRecord.Feed(intSubCounter).Status = cRec.Feed(intSubCounter).Status
      crRecord.Marker(intSubCounter).Description = cRec.Marker(intSubCounter).Description
      crRecord.Marker(intSubCounter).Interval = cRec.Marker(intSubCounter).Interval
      crRecord.Marker(intSubCounter).TimeStamp = cRec.Marker(intSubCounter).TimeStamp
      crRecord.Metabolic(intSubCounter).AccCH4 = cRec.Metabolic(intSubCounter).AccCH4
      crRecord.Metabolic(intSubCounter).AccO2 = cRec.Metabolic(intSubCounter).AccO2
      crRecord.Metabolic(intSubCounter).AccCO2 = cRec.Metabolic(intSubCounter).AccCO2
      crRecord.Metabolic(intSubCounter).CH4In = cRec.Metabolic(intSubCounter).CH4In
      crRecord.Metabolic(intSubCounter).CH4Out = cRec.Metabolic(intSubCounter).CH4Out
      crRecord.Metabolic(intSubCounter).CO2In = cRec.Metabolic(intSubCounter).CO2In
      crRecord.Metabolic(intSubCounter).CO2Out = cRec.Metabolic(intSubCounter).CO2Out
      crRecord.Metabolic(intSubCounter).DCH4 = cRec.Metabolic(intSubCounter).DCH4
      crRecord.Metabolic(intSubCounter).DO2 = cRec.Metabolic(intSubCounter).DO2
      crRecord.Metabolic(intSubCounter).DCO2 = cRec.Metabolic(intSubCounter).DCO2
      crRecord.Metabolic(intSubCounter).Flag = cRec.Metabolic(intSubCounter).Flag
      crRecord.Metabolic(intSubCounter).Flow = cRec.Metabolic(intSubCounter).Flow
      crRecord.Metabolic(intSubCounter).Heat = cRec.Metabolic(intSubCounter).Heat
      crRecord.Metabolic(intSubCounter).O2In = cRec.Metabolic(intSubCounter).O2In
      crRecord.Metabolic(intSubCounter).O2Out = cRec.Metabolic(intSubCounter).O2Out
      crRecord.Metabolic(intSubCounter).RER = cRec.Metabolic(intSubCounter).RER
      crRecord.Metabolic(intSubCounter).VCH4 = cRec.Metabolic(intSubCounter).VCH4
      crRecord.Metabolic(intSubCounter).VCO2 = cRec.Metabolic(intSubCounter).VCO2
      crRecord.Metabolic(intSubCounter).VO2 = cRec.Metabolic(intSubCounter).VO2
      crRecord.Temperature(intSubCounter).Temperature = cRec.Temperature(intSubCounter).Temperature
      crRecord.UDT(intSubCounter).Label = cRec.UDT(intSubCounter).Label
      crRecord.UDT(intSubCounter).Units = cRec.UDT(intSubCounter).Units
      crRecord.UDT(intSubCounter).Value = cRec.UDT(intSubCounter).Value
      crRecord.Urine(intSubCounter).Accumulated = cRec.Urine(intSubCounter).Accumulated
      crRecord.Urine(intSubCounter).Status = cRec.Urine(intSubCounter).Status
      crRecord.Urine(intSubCounter).Weight = cRec.Urine(intSubCounter).Weight
      crRecord.Treadmill(intSubCounter).Inclination = cRec.Treadmill(intSubCounter).Inclination
      crRecord.Treadmill(intSubCounter).NumberOfShocks = cRec.Treadmill(intSubCounter).NumberOfShocks
      crRecord.Treadmill(intSubCounter).NumberOfVisits = cRec.Treadmill(intSubCounter).NumberOfVisits
      crRecord.Treadmill(intSubCounter).Odometer = cRec.Treadmill(intSubCounter).Odometer
      crRecord.Treadmill(intSubCounter).Speed = cRec.Treadmill(intSubCounter).Speed
    Next intSubCounter
    Return crRecord
  End Function

  ''' <summary>
  ''' Maps a 1-based column from Lookup.LickColumns to a record field. Columns 5 to 12 alternate
  ''' weight and accumulated for drink channels 0 to 3, and 13 and 14 read UDT values 2 and 3.
  ''' Example: column 8 stores Drink Accumulated(1). Any other column stores nothing.
  ''' </summary>
  Private Sub HandleLicks(ByVal Measurement As CdtaMeasurementsEnum, ByVal Subject As Integer, ByVal Record As Integer)
    Dim intColumn As Integer
    If Lookup.LickColumns.TryGetValue(Measurement, intColumn) Then
      With Me.cdAllData
        Select Case intColumn
          Case 5
            .AddValue(Me.crRecord.Drink(Subject).Weight(0), Measurement, Subject, Record)
          Case 6
            .AddValue(Me.crRecord.Drink(Subject).Accumulated(0), Measurement, Subject, Record)
          Case 7
            .AddValue(Me.crRecord.Drink(Subject).Weight(1), Measurement, Subject, Record)
          Case 8
            .AddValue(Me.crRecord.Drink(Subject).Accumulated(1), Measurement, Subject, Record)
          Case 9
            .AddValue(Me.crRecord.Drink(Subject).Weight(2), Measurement, Subject, Record)
          Case 10
            .AddValue(Me.crRecord.Drink(Subject).Accumulated(2), Measurement, Subject, Record)
          Case 11
            .AddValue(Me.crRecord.Drink(Subject).Weight(3), Measurement, Subject, Record)
          Case 12
            .AddValue(Me.crRecord.Drink(Subject).Accumulated(3), Measurement, Subject, Record)
          Case 13
            .AddValue(Me.crRecord.UDT(Subject).Value(2), Measurement, Subject, Record)
          Case 14
            .AddValue(Me.crRecord.UDT(Subject).Value(3), Measurement, Subject, Record)
        End Select
      End With
    End If
  End Sub

  ''' <summary>
  ''' Changes only the header's DateTime. The trailer's StartTime and the light schedule's
  ''' LightStart are not touched.
  ''' </summary>
  Public Sub SetStartTime(ByVal datNewDateTime As Date)
    Me.chHeader.DateTime = datNewDateTime
  End Sub

End Class
