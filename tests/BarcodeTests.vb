''' <summary>
''' Checks the command text that frmBarcodePrinting sends to the printer. Each test starts from
''' FreshWorkFolder, fills Locations or Status through Sql, shows the form, and sets its grid
''' selection and combo boxes. It then raises the print button's handler through Print. Print points
''' config.PrinterPort at a new temporary file and returns what landed there, so the expected
''' strings are the whole command streams. The tests cover location labels of three label types,
''' status labels, and a print with no port and no chosen rows, where MsgBoxAnswers collects the
''' messages.
''' </summary>
Public Class BarcodeTests

    Private Function Print(frm As frmBarcodePrinting) As String
        ' GetTempFileName makes a new empty file on each call, so one print's output never carries
        ' into the next assertion.
        config.PrinterPort = Path.GetTempFileName
        Raise(frm, "btnPrint_Click")
        Return File.ReadAllText(config.PrinterPort)
    End Function

    <Fact>
    Public Sub LocationLabelsOfEachTypeReachThePrinter()
        FreshWorkFolder()
        Sql("INSERT INTO Locations ([IDX],LocationCode,Description) VALUES ('a','L1','Front door'),('b','L2','Back door')")
        Using frm As New frmBarcodePrinting
            frm.Show()
            frm.dgGrid.ClearSelection()
            ' Only the second row (L2, Back door) is chosen, so every expected label carries L2.
            frm.dgGrid.Rows(1).Selected = True
            ' The copy count shows up as 0002 in the tail's XS command; the status test keeps the
            ' default and gets 0001.
            frm.nudCopies.Value = 2
            ' Lines: code as text, code as Code128, Description: 21 mm high, so Y starts at 40.
            Dim head As String = "{D0340,0700,0320|}{C|}", tail As String = "{XS;I,0002,0002C5211|}"
            Dim g As String = "{LC;0640,0000,0680,0040,1,1,000|}{PV00;0647,0031,0030,0030,B,00,B=G|}"
            Dim start As String = head & "{PV00;0050,0070,0030,0030,B,00,B=L2|}{XB00;0050,0095,9,1,02,0,0098,+0000000000,000,0,00=L2|}{PV01;0050,0240,0030,0030,B,00,B=Back door|}" & tail
            Assert.Equal(start, Print(frm))

            frm.cbLabelType.SelectedItem = LabelTypes.LocationStartFinish
            ' A start-finish label type prints the start label again, then a finish label whose
            ' barcode is "-L2" and whose third line reads FINISH LOCATION.
            Assert.Equal(start & head & "{PV00;0050,0070,0030,0030,B,00,B=L2|}{XB00;0050,0095,9,1,02,0,0098,+0000000000,000,0,00=-L2|}{PV01;0050,0270,0040,0040,B,00,B=FINISH LOCATION|}" & tail, Print(frm))

            frm.cbLabelType.SelectedItem = LabelTypes.GlobalStartFinish
            ' A global label adds the group line g first, which moves the other fields to PV01 and
            ' PV02, and prefixes the barcodes with "/" for start and "$" for finish.
            Assert.Equal(head & g & "{PV01;0050,0070,0030,0030,B,00,B=L2|}{XB00;0050,0095,9,1,02,0,0098,+0000000000,000,0,00=/L2|}{PV02;0050,0240,0030,0030,B,00,B=Back door|}" & tail &
                         head & g & "{PV01;0050,0070,0030,0030,B,00,B=L2|}{XB00;0050,0095,9,1,02,0,0098,+0000000000,000,0,00=$L2|}{PV02;0050,0270,0040,0040,B,00,B=FINISH GROUP|}" & tail, Print(frm))
        End Using
    End Sub

    <Fact>
    Public Sub StatusesPrintPlainLabelsWithTheStatusTag()
        FreshWorkFolder()
        Sql("INSERT INTO Status ([IDX],StatusCode,Description) VALUES ('a','OK','Fine'),('b','BAD','Broken')")
        Using frm As New frmBarcodePrinting
            frm.Show()
            frm.cbLabelType.SelectedItem = LabelTypes.GlobalStartFinish
            frm.cbMode.SelectedItem = ModeTypes.Status
            Assert.False(frm.cbLabelType.Enabled)
            frm.cbLine1.SelectedIndex = 2
            frm.cbLine2.SelectedItem = "Description"
            frm.cbLine3.SelectedIndex = 0
            frm.dgGrid.SelectAll()
            ' Lines: code as EAN128, Description: 17 mm high, so Y starts at 60.
            Dim label As String = "{D0340,0700,0320|}{C|}{XB00;0050,0075,3,1,02,02,05,05,02,0,0098,+0000000000,0,00=%?|}{PV00;0050,0220,0030,0030,B,00,B=?|}{XS;I,0001,0002C5211|}"
            ' With all rows chosen, BAD prints before OK; each label's first line is the code as
            ' an EAN128 barcode with a "%" prefix.
            Assert.Equal(label.Replace("%?", "%BAD").Replace("?", "Broken") & label.Replace("%?", "%OK").Replace("?", "Fine"), Print(frm))
        End Using
    End Sub

    <Fact>
    Public Sub NothingIsSentWithoutAPortOrChosenRows()
        FreshWorkFolder()
        Sql("INSERT INTO Locations ([IDX],LocationCode) VALUES ('a','L1')")
        Using frm As New frmBarcodePrinting, boxes As New MsgBoxAnswers
            frm.Show()
            ' This click comes before any port is set; Print then sets a port with no rows chosen,
            ' so the file stays empty and both messages appear in this order.
            Raise(frm, "btnPrint_Click")
            Assert.Equal("", Print(frm))
            Assert.Equal("No printer port has been set in Tools > Options!" & vbLf & "Select the rows to print!", boxes.All)
        End Using
    End Sub

End Class
