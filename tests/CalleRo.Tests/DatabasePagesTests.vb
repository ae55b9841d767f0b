''' <summary>
''' Inserts rows straight into the database and checks that public pages show them.
''' </summary>
Public Class DatabasePagesTests

    <Fact>
    Public Sub DispatchLineShowsTheNewestOfTwoRecordings()
        ' Two recordings one second apart, dated far ahead so they are newer than any others; the
        ' page must show station 3's later one.
        Db.Scalar("INSERT INTO Recording (stationID, recording) VALUES (3, '2031-02-03 04:05:06'), (4, '2031-02-03 04:05:05')")
        Dim site As New Site()
        site.Get("/aatest2.aspx")
        Assert.Contains(">North Ridge Fire #12 - 02/03/2031 04:05:06</span>", site.Body)
        ' The link carries station and time form-encoded: # as %23, / as %2f and : as %3a.
        Assert.Contains("station=North+Ridge+Fire+%2312&timestamp=02%2f03%2f2031+04%3a05%3a06", site.Body)
    End Sub

    <Fact>
    Public Sub IxriliaListsTheDrivingDirections()
        Db.Scalar("INSERT INTO DrivingDirections (destination, instruction, miles) VALUES (@p0, 'South on Elm', 3.5)", "Test Station 99")
        Dim site As New Site()
        site.Get("/ixrilia.aspx")
        Assert.Contains("<td>Test Station 99</td><td>South on Elm</td><td>3.5</td>", site.Body)
    End Sub
End Class
