''' <summary>
''' Drives the list forms for locations and statuses, the options form, the licence form and the
''' About box by raising their handlers and answering their dialogs. Add and edit dialogs are filled
''' in by WhenShown, and delete confirmations are answered Yes by MsgBoxAnswers. Results are read
''' back from the tables, from the INI file through ReadINIfile, or from the forms' own controls.
''' </summary>
Public Class FormsTests

    <Fact>
    Public Sub LocationsAreAddedEditedAndDeleted()
        FreshWorkFolder()
        ' A label set in config replaces AF1's name in the grid header and the dialog; AF2, which
        ' has no label set, shows its own name.
        config.AF1 = "Region"
        Using frm As New frmEditLocations, boxes As New MsgBoxAnswers(DialogResult.Yes)
            frm.Show()
            Assert.Equal("Region", frm.dgGrid.Columns("AF1").HeaderText)
            Using New WhenShown(Of frmAddEditLocations)(Sub(f)
                                                            Assert.Equal("Region", f.lblAF1.Text)
                                                            Assert.Equal("AF2", f.lblAF2.Text)
                                                            f.tbLocationCode.Text = "L1"
                                                            f.tbAF1.Text = "North"
                                                            Raise(f, "btnOk_Click")
                                                        End Sub)
                Raise(frm, "btnAddNew_Click")
            End Using
            Using New WhenShown(Of frmAddEditLocations)(Sub(f)
                                                            ' The edit dialog loads the stored row, so the AF1
                                                            ' entered on add shows again.
                                                            Assert.Equal("North", f.tbAF1.Text)
                                                            f.tbDescription.Text = "Front door"
                                                            f.tbAF4.Text = "Gate"
                                                            Raise(f, "btnOk_Click")
                                                        End Sub)
                Raise(frm, "btnEdit_Click")
            End Using
            Assert.Equal("L1|Front door|North|Gate", Rows("SELECT LocationCode || '|' || Description || '|' || AF1 || '|' || AF4 FROM Locations"))
            ' No row is selected by the test; the single row left after the edit is the one
            ' removed.
            Raise(frm, "btnDelete_Click")
            Assert.Equal(0, frm.dgGrid.Rows.Count)
        End Using
        Assert.Equal("", Rows("SELECT LocationCode FROM Locations"))
    End Sub

    <Fact>
    Public Sub StatusesAreAddedEditedAndDeleted()
        FreshWorkFolder()
        Using frm As New frmEditStatus, boxes As New MsgBoxAnswers(DialogResult.Yes)
            frm.Show()
            Using New WhenShown(Of frmAddEditStatus)(Sub(f)
                                                         f.tbStatusCode.Text = "OK"
                                                         Raise(f, "btnOk_Click")
                                                     End Sub)
                Raise(frm, "btnAddNew_Click")
            End Using
            Using New WhenShown(Of frmAddEditStatus)(Sub(f)
                                                         Assert.Equal("OK", f.tbStatusCode.Text)
                                                         f.tbDescription.Text = "Fine"
                                                         Raise(f, "btnOk_Click")
                                                     End Sub)
                Raise(frm, "btnEdit_Click")
            End Using
            Assert.Equal("OK|Fine", Rows("SELECT StatusCode || '|' || Description FROM Status"))
            Raise(frm, "btnDelete_Click")
        End Using
        Assert.Equal("", Rows("SELECT StatusCode FROM Status"))
    End Sub

    <Fact>
    Public Sub OptionsOkWritesTheIniAndCancelChangesNothing()
        FreshWorkFolder()
        Using frm As New frmOptions
            frm.Show()
            Assert.False(frm.gbDatabase.Enabled)
            frm.tbAF1.Text = "Region"
            frm.ckbAsk4Ref.Checked = True
            frm.tbPrinterPort.Text = "\\pc\zebra"
            ' OK writes the settings to the INI file. A new ConfigStructure followed by
            ' ReadINIfile shows that they were saved, not just kept in memory.
            Raise(frm, "btnOk_Click")
        End Using
        config = New ConfigStructure
        ReadINIfile()
        Assert.Equal({"Region", "\\pc\zebra"}, {config.AF1, config.PrinterPort})
        Assert.True(config.Ask4Ref)

        Using frm As New frmOptions
            frm.Show()
            frm.tbAF1.Text = "Zone"
            Raise(frm, "btnCancel_Click")
        End Using
        ' Cancel leaves the reloaded value in config unchanged.
        Assert.Equal("Region", config.AF1)
    End Sub

    <Fact>
    Public Sub LicenceShowsDemoAndRefusesAnInvalidReleaseCode()
        FreshWorkFolder()
        Using frm As New frmLicence, boxes As New MsgBoxAnswers
            frm.Show()
            Assert.Equal("DEMO", frm.lblStatus.Text)
            Using New WhenShown(Of frmNewReleaseCode)(Sub(f)
                                                          f.tbReleaseCode.Text = "0000-0000-0000"
                                                          ' The refused code raises the only box. Cancel is
                                                          ' raised as well, so the dialog ends whether or not
                                                          ' the refused OK closed it.
                                                          Raise(f, "btnOK_Click")
                                                          Raise(f, "btnCancel_Click")
                                                      End Sub)
                Raise(frm, "btnNewReleaseCode_Click")
            End Using
            Assert.Equal("Invalid release code!", boxes.All)
            Assert.Equal("DEMO", frm.lblStatus.Text)
        End Using
        ' The licence stays in DEMO after the failed code.
        Assert.True(LicenceInfo.Demo)
    End Sub

    <Fact>
    Public Sub AboutShowsContinueAndItClosesTheBox()
        Dim continueShown As Boolean, box As AboutBox1 = Nothing
        Using frm As New frmMain, about As New WhenShown(Of AboutBox1)(Sub(f)
                                                                           box = f
                                                                           ' Read inside the action while the box is showing;
                                                                           ' afterwards, the click is expected to hide it.
                                                                           continueShown = f.cmdContinue.Visible
                                                                           Raise(f, "cmdContinue_Click")
                                                                       End Sub)
            Raise(frm, "AboutToolStripMenuItem_Click")
        End Using
        Assert.True(continueShown)
        Assert.False(box.Visible)
    End Sub

End Class
