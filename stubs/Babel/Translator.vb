' Stand-in for the instrument maker's data-file translator library, which is not part of this
' repository. It does the translator's work for plain files: Translate copies the header (the
' file's first record slot) into a temp file that the caller reads, and reports a missing or
' too short file through Error and ErrorDescription.

''' <summary>
''' Translates the header of a data file into TempFile.
''' </summary>
Public MustInherit Class Translator

    Private strTempFile As String = ""
    Private intError As Integer
    Private strErrorDescription As String = ""

    ''' <summary>
    ''' Length of the header: the file's first record slot.
    ''' </summary>
    Protected MustOverride ReadOnly Property HeaderLength As Integer

    Public ReadOnly Property TempFile As String
        Get
            Return strTempFile
        End Get
    End Property

    Public ReadOnly Property IsTempAlive As Boolean
        Get
            Return strTempFile <> "" AndAlso IO.File.Exists(strTempFile)
        End Get
    End Property

    ''' <summary>
    ''' 0 after a good translation, 1 for a missing file, 2 for a file too short for a header.
    ''' </summary>
    Public ReadOnly Property [Error] As Integer
        Get
            Return intError
        End Get
    End Property

    Public ReadOnly Property ErrorDescription As String
        Get
            Return strErrorDescription
        End Get
    End Property

    Public Function Translate(ByVal FileName As String) As Boolean
        KillTemp()
        intError = 0
        strErrorDescription = ""
        If Not IO.File.Exists(FileName) Then
            intError = 1
            strErrorDescription = "File not found"
            Return False
        End If
        Dim bytHeader(HeaderLength - 1) As Byte
        Using stream As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            If stream.Length < HeaderLength Then
                intError = 2
                strErrorDescription = "File too short to hold a header"
                Return False
            End If
            stream.Read(bytHeader, 0, HeaderLength)
        End Using
        strTempFile = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(strTempFile, bytHeader)
        Return True
    End Function

    Public Sub KillTemp()
        If IsTempAlive Then IO.File.Delete(strTempFile)
        strTempFile = ""
    End Sub

End Class

''' <summary>
''' CDTA files: the header is the first 10544-byte record slot.
''' </summary>
Public Class CdtaTranslator
    Inherits Translator

    Protected Overrides ReadOnly Property HeaderLength As Integer
        Get
            Return 10544
        End Get
    End Property
End Class

''' <summary>
''' MDTA files: the header lies in the first record slot, of which the smallest is 1984 bytes.
''' </summary>
Public Class MdtaTranslator
    Inherits Translator

    Protected Overrides ReadOnly Property HeaderLength As Integer
        Get
            Return 1984
        End Get
    End Property
End Class
