''' <summary>
''' Calls the tones web service through its client class. It sends an SMS and reads it back,
''' round-trips an uploaded recording, waits on the event-based async call and checks that an
''' unreachable URL fails. Each test uses its own station number so that tests do not read each
''' other's messages.
''' </summary>
Public Class TonesTests
    Private ReadOnly service As New Global.CalleRo.tones.tones()

    <Fact>
    Public Sub SmsSentToAStationIsItsLastSms()
        Dim message As String = "Tones " & Guid.NewGuid().ToString()
        Assert.True(service.SendSMS(901, message, 0))
        Assert.Equal(message, service.GetLastSMS(901))
    End Sub

    <Fact>
    Public Sub UploadedFileComesBackAsAudioAndFileName()
        ' The bytes include 0 and 255, so the comparison checks a byte-exact round trip.
        Dim audio As Byte() = {0, 1, 2, 253, 254, 255}
        Dim id As Integer = CInt(service.UploadFile_NonPost(audio, "page902.wav", 902, "k", 1))
        Assert.Equal(audio, service.GetRecordingAudio(id))
        Assert.Equal("page902.wav", service.GetRecordingFile(id))
    End Sub

    <Fact>
    Public Sub AsyncCallRaisesItsCompletedEventWithTheResult()
        service.SendSMS(903, "async", 0)
        Dim result As String = Nothing
        Dim done As New Threading.ManualResetEvent(False)
        AddHandler service.GetLastSMSCompleted, Sub(sender As Object, e As Global.CalleRo.tones.GetLastSMSCompletedEventArgs)
                                                    result = e.Result
                                                    done.Set()
                                                End Sub
        service.GetLastSMSAsync(903)
        ' The completed event fires on another thread, and the ten-second wait keeps a lost
        ' callback from hanging the test.
        Assert.True(done.WaitOne(10000))
        Assert.Equal("async", result)
    End Sub

    <Fact>
    Public Sub CallToAnAddressWhereNothingListensThrows()
        service.Url = "http://127.0.0.1:9/tones/tones.asmx"
        Assert.Throws(Of Net.WebException)(Function() service.GetLastSMS(1))
    End Sub
End Class
