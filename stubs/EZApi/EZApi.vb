' Stand-in for the EZApi smart-card reader SDK: the members frmMain calls, working against a
' stand-in of the hardware, a folder named by the environment variable EZAPI_READERS. Each of its
' subfolders is a reader, and a reader that holds files holds a card. A MyKad holds data.txt (its
' fields, one "label: value" line each, in reading order) and photo.jpg (the holder's photo).
Public Class EZApi
    Private Const SCARD_E_NO_SERVICE As Integer = &H8010001D
    Private Const SCARD_E_NO_READERS_AVAILABLE As Integer = &H8010002E

    Public Shared IsAuthenticated As Boolean

    Private Shared cardFolder As String
    Private Shared fields As String()
    Private Shared nextField As Integer

    Public Shared Function GetReaderList(ByRef readerList As Char()()) As Integer
        Dim service As String = Environment.GetEnvironmentVariable("EZAPI_READERS")
        If String.IsNullOrEmpty(service) OrElse Not Directory.Exists(service) Then Return SCARD_E_NO_SERVICE
        Dim readers As String() = Directory.GetDirectories(service)
        If readers.Length = 0 Then Return SCARD_E_NO_READERS_AVAILABLE
        readerList = readers.Select(Function(reader) Path.GetFileName(reader).ToCharArray()).ToArray()
        Return 0
    End Function

    Public Shared Function OpenSmartCardReader(ByVal readerName As String) As Boolean
        Dim reader As String = Path.Combine(Environment.GetEnvironmentVariable("EZAPI_READERS"), readerName)
        If Not Directory.Exists(reader) OrElse Directory.GetFiles(reader).Length = 0 Then Return False
        cardFolder = reader
        Dim data As String = Path.Combine(reader, "data.txt")
        fields = If(File.Exists(data), File.ReadAllLines(data), New String() {})
        nextField = 0
        Return True
    End Function

    Public Shared Function AuthenticateMyKad() As Boolean
        If Not IsAuthenticated Then IsAuthenticated = File.Exists(Path.Combine(cardFolder, "data.txt"))
        Return IsAuthenticated
    End Function

    Public Shared Function GetMyKadData(ByVal demo As String) As String
        If nextField >= fields.Length Then Return ""
        nextField += 1
        Return fields(nextField - 1)
    End Function

    Public Shared Sub GetPhoto(ByVal ms As MemoryStream)
        Dim photo As Byte() = File.ReadAllBytes(Path.Combine(cardFolder, "photo.jpg"))
        ms.Write(photo, 0, photo.Length)
        ms.Position = 0
    End Sub
End Class
