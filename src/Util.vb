Namespace Util

    ''' <summary>
    ''' Reading the experiment's INI-format text and naming its cage and balance sections.
    ''' </summary>
    Public Module IniFiles

        ''' <summary>
        ''' The value of Key in [Section] of the INI file at FileName, or Default when the file, the
        ''' section or the key is absent. Section and key names ignore case.
        ''' </summary>
        Public Function INIGetString(ByVal FileName As String, ByVal Section As String, ByVal Key As String, ByVal [Default] As Object) As String
            Dim InSection As Boolean = False
            If IO.File.Exists(FileName) Then
                For Each strLine As String In IO.File.ReadAllLines(FileName)
                    strLine = strLine.Trim
                    If strLine.StartsWith("[") And strLine.EndsWith("]") Then
                        InSection = String.Equals(strLine.Substring(1, strLine.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
                    ElseIf InSection And strLine.Contains("=") Then
                        If String.Equals(strLine.Substring(0, strLine.IndexOf("=")).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                            Return strLine.Substring(strLine.IndexOf("=") + 1).Trim
                        End If
                    End If
                Next
            End If
            Return CStr([Default])
        End Function

        ''' <summary>
        ''' Section name of a cage (Index -1) or of balance Index of a cage, e.g. channel 3 of a
        ''' group of 8 gives "CAGE A04" and its balance 2 "BALANCE A04-02": the group letter, the
        ''' channel in its group, and the balance. The last six characters name a balance.
        ''' </summary>
        Public Function BuildID(ByVal Prefix As String, ByVal Channel As Integer, ByVal GroupSize As Integer, ByVal Index As Integer) As String
            BuildID = Prefix & " " & Chr(Asc("A") + Channel \ GroupSize) & Format(Channel Mod GroupSize + 1, "00")
            If Index >= 0 Then BuildID &= "-" & Format(Index, "00")
        End Function

        ''' <summary>
        ''' The balance number of a balance name such as "A04-02" (2).
        ''' </summary>
        Public Function SensorChannel(ByVal Name As String) As Integer
            Return CInt(Right(Name, 2))
        End Function

        ''' <summary>
        ''' The cage (subject number, from 0) of a balance name such as "A04-02" (3).
        ''' </summary>
        Public Function ChannelToCage(ByVal Name As String, ByVal GroupSize As Integer) As Integer
            Return (Asc(Name.Substring(0, 1)) - Asc("A")) * GroupSize + CInt(Name.Substring(1, 2)) - 1
        End Function

        ''' <summary>
        ''' A temp copy of the file, padded with zeros to one record past its last whole record, so
        ''' that a record cut short at the end can still be read. The caller deletes it.
        ''' </summary>
        Public Function PadFile(ByVal FileName As String, ByVal RecordSize As Integer) As String
            Dim strTemp As String = IO.Path.GetTempFileName()
            Dim bytData As Byte() = IO.File.ReadAllBytes(FileName)
            ReDim Preserve bytData((bytData.Length \ RecordSize + 1) * RecordSize - 1)
            IO.File.WriteAllBytes(strTemp, bytData)
            Return strTemp
        End Function

    End Module

End Namespace
