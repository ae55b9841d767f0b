' Example: the site's SOAP client of the alert service, CalleRo.tones.tones, against the started
' stack (./site.sh start), where stubs/Tones answers at the URL of the CalleRo_tones_tones setting.
Module Program
    Sub Main()
        Dim service As New CalleRo.tones.tones()
        Console.WriteLine("Alert service: " & service.Url)

        service.SendSMS(12, "Structure fire, 4th and Main", 0)
        Console.WriteLine("Last SMS to station 12: " & service.GetLastSMS(12))

        Dim id As Integer = CInt(service.UploadFile_NonPost(Encoding.ASCII.GetBytes("tone audio"), "tone12.wav", 12, "key", 1))
        Console.WriteLine("Recording " & id & ": " & service.GetRecordingFile(id) & " = """ & Encoding.ASCII.GetString(service.GetRecordingAudio(id)) & """")

        For Each row As Data.DataRow In service.ListStations().Rows
            Console.WriteLine("Station " & row("StationID").ToString() & ": " & row("Pages").ToString() & " pages")
        Next

        Dim done As New Threading.ManualResetEvent(False)
        AddHandler service.GetLastSMSCompleted,
            Sub(sender As Object, e As CalleRo.tones.GetLastSMSCompletedEventArgs)
                Console.WriteLine("GetLastSMSAsync completed: " & e.Result)
                done.Set()
            End Sub
        service.GetLastSMSAsync(12)
        done.WaitOne()
    End Sub
End Module
