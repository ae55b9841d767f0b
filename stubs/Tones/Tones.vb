' Plain stand-in for the alert (tones) service that the site's SOAP client CalleRo.tones.tones calls:
' the real one fires stations, sends SMS/MMS and speaks text, commanding other machines, and is not
' rebuilt. This ASMX service has every operation the client calls, under the same namespace, and
' answers from what it has been sent, kept in memory while it runs.
Imports System.Web.Services

''' <summary>A recording, a spoken message or a text message sent to a station.</summary>
Public Class Page
    Public ID As Integer
    Public StationID As Integer
    Public Type As Integer
    Public FileName As String
    Public Audio As Byte()
    Public Text As String
    Public Sent As DateTime
End Class

<WebService(Namespace:="http://belvetra.com/")>
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)>
Public Class tones
    Inherits WebService

    ' Page types: uploads keep the type they are given; these mark what the service made itself.
    Private Const SpokenType As Integer = -1, SmsType As Integer = -2, MmsType As Integer = -3

    Private Shared ReadOnly pages As New List(Of Page)
    Private Shared ReadOnly broadcasts As New Dictionary(Of String, Integer)
    Private Shared ReadOnly calls As New List(Of String)

    Private Shared Function Add(stationID As Integer, type As Integer, fileName As String, audio As Byte(), text As String) As Page
        SyncLock pages
            Dim p As New Page With {.ID = pages.Count + 1, .StationID = stationID, .Type = type, .FileName = fileName, .Audio = audio, .Text = text, .Sent = DateTime.Now}
            pages.Add(p)
            Return p
        End SyncLock
    End Function

    Private Shared Function Find(predicate As Func(Of Page, Boolean)) As List(Of Page)
        SyncLock pages
            Return pages.Where(predicate).ToList()
        End SyncLock
    End Function

    Private Shared Function Describe(list As IEnumerable(Of Page)) As String
        Return String.Join(vbLf, list.Select(Function(p) p.ID & "|" & p.StationID & "|" & p.Type & "|" & If(p.FileName, p.Text) & "|" & p.Sent.ToString("s")))
    End Function

    Private Shared Function Table(name As String, list As IEnumerable(Of Page)) As DataTable
        Dim t As New DataTable(name)
        t.Columns.Add("PageID", GetType(Integer))
        t.Columns.Add("StationID", GetType(Integer))
        t.Columns.Add("Type", GetType(Integer))
        t.Columns.Add("FileName", GetType(String))
        t.Columns.Add("Sent", GetType(DateTime))
        For Each p As Page In list
            t.Rows.Add(p.ID, p.StationID, p.Type, If(p.FileName, p.Text), p.Sent)
        Next
        Return t
    End Function

    <WebMethod>
    Public Function ListPagesByStation(stationID As String, recordingType As Integer) As String
        Return Describe(Find(Function(p) p.StationID.ToString() = stationID AndAlso p.Type = recordingType))
    End Function

    <WebMethod>
    Public Function ListPagesByStation_DataTable(stationID As Integer, qty As Integer) As DataTable
        Return Table("Pages", Find(Function(p) p.StationID = stationID).OrderByDescending(Function(p) p.ID).Take(qty))
    End Function

    <WebMethod>
    Public Function ListPages() As String
        Return Describe(Find(Function(p) True))
    End Function

    <WebMethod>
    Public Function ListStations() As DataTable
        Dim t As New DataTable("Stations")
        t.Columns.Add("StationID", GetType(Integer))
        t.Columns.Add("Pages", GetType(Integer))
        For Each g In Find(Function(p) True).GroupBy(Function(p) p.StationID).OrderBy(Function(s) s.Key)
            t.Rows.Add(g.Key, g.Count())
        Next
        Return t
    End Function

    ''' <summary>Takes the files of a form post (fields stationid, key, type); a SOAP call carries none.</summary>
    <WebMethod>
    Public Function UploadFile() As String
        Dim request = Context.Request
        Dim ids As New List(Of String)
        For i As Integer = 0 To request.Files.Count - 1
            Dim file = request.Files(i)
            Dim audio(file.ContentLength - 1) As Byte
            file.InputStream.Read(audio, 0, audio.Length)
            ids.Add(UploadFile_NonPost(audio, file.FileName, CInt(Val(request.Form("stationid"))), request.Form("key"), CInt(Val(request.Form("type")))))
        Next
        Return If(ids.Count = 0, "No file was posted.", String.Join(",", ids))
    End Function

    <WebMethod>
    Public Function UploadFile_NonPost(f As Byte(), filename As String, stationid As Integer, key As String, type As Integer) As String
        Return Add(stationid, type, filename, f, key).ID.ToString()
    End Function

    <WebMethod>
    Public Function GetRecordingAudio(RecordingID As Integer) As Byte()
        Return Find(Function(p) p.ID = RecordingID).Select(Function(p) p.Audio).FirstOrDefault()
    End Function

    <WebMethod>
    Public Function GetRecordingFile(RecordingID As Integer) As String
        Return Find(Function(p) p.ID = RecordingID).Select(Function(p) p.FileName).FirstOrDefault()
    End Function

    ''' <summary>The phone numbers that the service has called, one per line.</summary>
    <WebMethod>
    Public Function BuildNumbers(stationID As Integer) As String
        SyncLock calls
            Return String.Join(vbLf, calls.Distinct())
        End SyncLock
    End Function

    <WebMethod>
    Public Function TruncateTonesFolder() As String
        SyncLock pages
            Dim removed As Integer = pages.RemoveAll(Function(p) p.Audio IsNot Nothing)
            Return "Removed " & removed & " files."
        End SyncLock
    End Function

    <WebMethod>
    Public Function TextToSpeechByStation(stationID As Integer, Message As String) As String
        Return Add(stationID, SpokenType, Nothing, Nothing, Message).ID.ToString()
    End Function

    <WebMethod>
    Public Function TextToSpeechByPhoneNumber(phoneNumber As String, Message As String) As String
        SyncLock calls
            calls.Add(phoneNumber)
        End SyncLock
        Return "Called " & phoneNumber & ": " & Message
    End Function

    <WebMethod>
    Public Function UpdateBroadcast_OCN(stationID As Integer, broadcastID As String) As String
        SyncLock broadcasts
            broadcasts(broadcastID) = stationID
        End SyncLock
        Return broadcastID
    End Function

    <WebMethod>
    Public Function Get_OCN_BroadcastDetails(broadcastID As String) As String
        SyncLock broadcasts
            Return If(broadcasts.ContainsKey(broadcastID), "Station " & broadcasts(broadcastID), "")
        End SyncLock
    End Function

    <WebMethod>
    Public Function ConvertMP3toWav(MP3FileID As Integer, WavFile As String) As String
        Dim source As Page = Find(Function(p) p.ID = MP3FileID).FirstOrDefault()
        If source Is Nothing Then Return ""
        Return Add(source.StationID, source.Type, WavFile, source.Audio, source.Text).ID.ToString()
    End Function

    <WebMethod>
    Public Function SendSMS(StationID As Integer, Message As String, TimeOffset As Integer) As Boolean
        Add(StationID, SmsType, Nothing, Nothing, Message).Sent = DateTime.Now.AddMinutes(TimeOffset)
        Return True
    End Function

    <WebMethod>
    Public Function SendMMS(StationID As Integer, Message As String, TimeOffset As Integer) As Boolean
        Add(StationID, MmsType, Nothing, Nothing, Message).Sent = DateTime.Now.AddMinutes(TimeOffset)
        Return True
    End Function

    <WebMethod>
    Public Function GetLastSMS(StationID As Integer) As String
        Return Find(Function(p) p.StationID = StationID AndAlso p.Type = SmsType).Select(Function(p) p.Text).LastOrDefault()
    End Function

    ''' <summary>Weather keys are the broadcast ids that UpdateBroadcast_OCN recorded.</summary>
    <WebMethod>
    Public Function GetStationIDByWeatherKey(weatherKey As Integer) As String
        SyncLock broadcasts
            Return If(broadcasts.ContainsKey(weatherKey.ToString()), broadcasts(weatherKey.ToString()).ToString(), "")
        End SyncLock
    End Function
End Class
