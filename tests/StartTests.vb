''' <summary>
''' Checks what a start without a licence shows, and that CreateCrystalSchema writes a
''' Transactions.xsd describing the report query.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartWithoutLicenceShowsTheDemoWindow()
        FreshWorkFolder()
        Using frm As New frmMain, boxes As New MsgBoxAnswers
            frm.Show()
            Assert.True(LicenceInfo.Demo)
            Assert.Equal("VALVONIA-JALVIRO - DEMO", frm.Text)
            Assert.True(frm.btnTransferData.Visible)
            ' In DEMO, frmMain shows no About box at start and raises no message boxes.
            Assert.False(Global.BRAVONIA.My.MyProject.Forms.AboutBox1.Visible)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub CrystalSchemaDescribesTheReportQuery()
        FreshWorkFolder()
        Using frm As New frmMain
            frm.CreateCrystalSchema()
        End Using
        Dim xsd As String = File.ReadAllText(Global.BRAVONIA.My.MyProject.Application.Info.DirectoryPath & "/Transactions.xsd")
        Assert.Contains("name=""Transactions""", xsd)
        Assert.Contains("name=""ManualEdit""", xsd)
    End Sub

End Class
