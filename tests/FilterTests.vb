''' <summary>The four filters: Convert picks a text file and a place to save, and writes the .dly.</summary>
Public Class FilterTests

    Private Shared Function Convert(ByVal makeForm As Func(Of Form), ByVal text As String) As String()
        Dim folder As String = NewFolder()
        File.WriteAllText(folder & "in.txt", text)
        UI.Run(Sub()
                   Dim f As Form = makeForm()
                   f.Show()
                   Click(f, "cmdStart")
                   f.Close()
               End Sub, folder & "in.txt", folder & "out.dly")
        Return If(File.Exists(folder & "out.dly"), File.ReadAllLines(folder & "out.dly"), Nothing)
    End Function

    <Fact>
    Public Sub NoaaConvertsItsFile()
        Dim lines = Convert(Function() Started(Function() New NOAAFIlter.Main()),
            "STATION,STATION_NAME,DATE,PRCP,TMAX,TMIN" & vbCrLf &
            "GHCND:USW00012918,HOUSTON HOBBY AIRPORT TX US,20200102,0.50,77,59" & vbCrLf &
            "GHCND:USW00012918,HOUSTON HOBBY AIRPORT TX US,20200101,0.00,68,50" & vbCrLf &
            "GHCND:USW00012918,HOUSTON HOBBY AIRPORT TX US,20200103,-9999,-9999,41" & vbCrLf)
        Assert.Equal({"  2020   1   1   0.0 20.00 10.00  0.00  0.00  0.00",
                      "  2020   1   2   0.0 25.00 15.00 12.70  0.00  0.00",
                      "  2020   1   3   0.0 10.00  5.00999.00  0.00  0.00"}, lines)
        Assert.Contains("SUCCESSFULLY IMPORTED", Messages.Last())
    End Sub

    <Fact>
    Public Sub NoaaRefusesAnotherHeader()
        Dim lines = Convert(Function() Started(Function() New NOAAFIlter.Main()), "STATION,NAME,DATE,PRCP,TMAX,TMIN" & vbCrLf & "X,Y,20200101,0,60,50" & vbCrLf)
        Assert.Equal({" The File you seleced is not a valued NOAA txt File"}, Messages)
        Assert.Null(lines)
    End Sub
End Class
