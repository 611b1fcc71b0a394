<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ProgrammTests

    <Fact>
    Public Sub Erster_Start_zeigt_leere_Tabellen()
        Ausfuehren(Sub()
                       Assert.True(Haupt.Visible)
                       Assert.Equal(-1, Haupt.CanDbId)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Open_CANdb_ueber_das_Menue()
        Dim strOrdner As String = Ordner()
        Dim titel = Antworten.Bei(Sub()
                                      Haupt.OpenFileDialog.FileName = Path.Combine(strOrdner, "Fahrzeug.dbc")
                                      Haupt.mnuCANdbLaden.PerformClick()
                                  End Sub, "")
        Ausfuehren(Sub() Assert.Equal(1, Haupt.tCANdb.Select("CANdbName LIKE '*" & Path.GetFileName(strOrdner) & "*'").Length))
    End Sub

End Class
