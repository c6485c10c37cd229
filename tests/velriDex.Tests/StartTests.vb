' Jobs S1–S8: start, trial, licence, schema update, backup and restore.
<Collection("app")>
Public Class StartTests
    Public Sub New(f As AppFixture)
    End Sub

    <Fact>
    Public Sub S1_FirstStartCreatesFoldersDatabaseAtVersion75AndOpensTheTrialMainWindow()
        Dim data = Environment.GetEnvironmentVariable("VELRIDEX_DATA")
        Assert.True(File.Exists(data & "dbWellness.sqlite"))
        For Each d In {"report", "img", "iscritti", "tmp", "log", "backup"}
            Assert.True(Directory.Exists(data & d), d)
        Next
        Assert.Equal(75, CInt(Scalar("SELECT Ver FROM Updates ORDER BY Ver DESC LIMIT 1")))
        Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name = 'LogsScadenze'")))
        Assert.Equal(10L, CLng(Scalar("SELECT COUNT(*) FROM Settings")))
        Assert.Equal("lanneVex Wellness v0.75 (VERSIONE DIMOSTRATVA)", Ui(Function() MainForm.Text))
    End Sub
End Class
