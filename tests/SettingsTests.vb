Public Class SettingsTests

    <Fact>
    Public Sub IniRoundTripKeepsEverySetting()
        FreshWorkFolder()
        ReadINIfile()
        Assert.Equal(ServerTypes.SQLCE, config.ServerType)
        Assert.False(config.Maximized)

        config.ServerType = ServerTypes.DBENGINE
        config.Maximized = True
        config.AF3 = "Floor"
        config.Ask4Ref = True
        config.LocationPath = "/tmp/locations=1.csv"
        config.PrinterPort = "/tmp/printer"
        Assert.True(WriteINIfile())

        config = New ConfigStructure
        ReadINIfile()
        Assert.Equal(ServerTypes.DBENGINE, config.ServerType)
        Assert.True(config.Maximized)
        Assert.Equal("Floor", config.AF3)
        Assert.True(config.Ask4Ref)
        Assert.Equal("/tmp/locations=1.csv", config.LocationPath)
        Assert.Equal("/tmp/printer", config.PrinterPort)
        Assert.Equal("AF1", config.AF1)
    End Sub

    <Fact>
    Public Sub MissingOrBadLicenceMeansDemo()
        FreshWorkFolder()
        Assert.False(ReadLicence())
        CreateFileWorkspace()
        File.WriteAllText(WorkPath() & "/BRAVONIA.lic", "not a licence")
        Assert.False(ReadLicence())
        File.WriteAllText(WorkPath() & "/BRAVONIA.lic", Crypto.encrypt("1|2|3"))
        Assert.False(ReadLicence())
        Assert.Null(LicenceInfo.KeyCode)
    End Sub

    <Fact>
    Public Sub ReleaseCodeForAnotherKeyIsRefused()
        FreshWorkFolder()
        Using frm As New frmNewReleaseCode, boxes As New MsgBoxAnswers
            Raise(frm, "frmNewReleaseCode_Load")
            frm.tbReleaseCode.Text = "12"
            Raise(frm, "btnOK_Click")
            frm.tbReleaseCode.Text = "0000-0000-0000"
            Raise(frm, "btnOK_Click")
            Assert.Equal({"Invalid release code!", "Invalid release code!"}, boxes.Texts)
        End Using
        Assert.False(File.Exists(WorkPath() & "/BRAVONIA.lic"))
        Assert.False(ReadLicence())
    End Sub

End Class
