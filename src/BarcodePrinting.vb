''' <summary>
''' Builds printer command strings, one label per DataGridViewRow, as text in the brace-delimited
''' command syntax used throughout. Each public builder matches the printer and media strings
''' against the constants below and returns an empty string for any other pair. For the one
''' supported pair it clears the image buffer, lays out lines top to bottom by advancing a running Y
''' offset, and ends with an issue command carrying the copy count. Four combo boxes choose, per
''' label line, nothing, a text field or one of two barcode forms, and GetFieldName maps each choice
''' to the row column whose value is printed; the finish builders instead always print the row's
''' Location Code with a fixed caption.
''' </summary>
Module BarcodePrinting

    ''' <summary>
    ''' Every builder compares PrinterType against this exact string with Select Case, and any value
    ''' that does not match makes the builder return an empty string.
    ''' </summary>
    Public Class PrinterTypes
        Public Const Toshiba_EV4T_GS13_QM_R As String = "Toshiba EV4T-GS13-QM-R"
    End Class

    ''' <summary>
    ''' The only media the builders lay out; the 32 hard-coded in their centering arithmetic is only
    ''' reached when MediaType equals this string.
    ''' </summary>
    Public Class MediaTypes
        Public Const ZSelect_70x32 As String = "Z-Select 70mm x 32mm"
    End Class

    Public Class LabelTypes
        Public Const LocationOnly As String = "Location Only"
        Public Const LocationStartFinish As String = "Location Start & Finish"
        Public Const GlobalStartFinish As String = "Group Start & Finish"
    End Class

    Public Class ModeTypes
        Public Const Location As String = "Locations"
        Public Const Status As String = "Statuses"
    End Class

    Public Const TEXT_HEIGHT As Integer = 3
    Public Const BARCODE_HEIGHT As Integer = 12
    Public Const GAP As Integer = 1

    ''' <summary>
    ''' Builds one label from row r, placing the lines chosen by cbLine1 to cbLine4 in that order,
    ''' so the first combo's line is always highest. RequiredHeight sets the vertical start and
    ''' Copies the issue quantity. It takes no prefix, so barcode data is the bare cell value.
    ''' </summary>
    Public Function ConstructRAWStart(ByVal PrinterType As String, _
                                 ByVal MediaType As String, _
                                 ByVal r As DataGridViewRow, _
                                 ByVal cbLine1 As ComboBox, _
                                 ByVal cbLine2 As ComboBox, _
                                 ByVal cbLine3 As ComboBox, _
                                 ByVal cbLine4 As ComboBox, _
                                 ByVal Copies As Integer, _
                                 ByVal RequiredHeight As Integer) As String

        Dim str_start As Integer = 0
        Dim output As String = ""
        str_start = (32 - RequiredHeight) / 2
        If str_start < 0 Then str_start = 0

        Select Case PrinterType

            Case PrinterTypes.Toshiba_EV4T_GS13_QM_R

                Select Case MediaType

                    Case MediaTypes.ZSelect_70x32

                        'calculation start points
                        str_start = (32 - RequiredHeight) / 2
                        ' Centers the content: half the space left below 32, minus 1.5. str_start
                        ' is an Integer, so each Double result is rounded to the nearest whole
                        ' number, ties going to the even one. RequiredHeight 20 gives 6, then 4.5
                        ' rounds to 4; RequiredHeight 17 gives 7.5, which rounds to 8, then 6.5
                        ' rounds to 6. RequiredHeight 31 or more ends negative, and the next line
                        ' clamps it to 0.
                        str_start = str_start - 1.5
                        If str_start < 0 Then str_start = 0

                        Dim BARCODE_CLIENT_X = 50
                        ' Y is the running vertical offset, ten times str_start at first, so
                        ' RequiredHeight 20 starts it at 40; every placed line pushes it further
                        ' down.
                        Dim BARCODE_CLIENT_Y = str_start * 10

                        ' Text and barcode fields are numbered separately, each from 00, and the
                        ' two-digit number is written into each command, so no two fields of the
                        ' same kind share an index.
                        Dim counter_Line_Text As Integer = 0
                        Dim counter_Line_Bar As Integer = 0

                        output += "{D0340,0700,0320|}" 'imaging
                        output += "{C|}" 'clear all

                        ' SelectedIndex picks what this line draws: 0 draws nothing and leaves Y
                        ' and both counters untouched, 2 and 3 draw one of two barcode commands,
                        ' and any other index, 1 included, draws the cell value as text. The
                        ' column read comes from GetFieldName.
                        Select Case cbLine1.SelectedIndex

                            Case 0
                                'nothing

                            Case 2 'ean128
                                ' The barcode is placed at Y+15 and Y then moves 130, so with Y at
                                ' 40 the code sits at 0055 and the next line starts at 170.
                                ' Value.ToString throws if the cell holds Nothing.
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                ' This second barcode form uses the same placement and 130 step as
                                ' index 2; only the fixed parameter run differs, so both forms
                                ' share counter_Line_Bar.
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                ' Text is placed 30 below Y and advances it by only 40. For
                                ' indexes above 3 the column name is the combo's selected item
                                ' text.
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 2
                        Select Case cbLine2.SelectedIndex

                            ' The second line starts wherever the first left Y: 130 lower after a
                            ' barcode, 40 lower after text, unchanged when the first combo was at
                            ' index 0.
                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 3
                        Select Case cbLine3.SelectedIndex

                            ' Counters carry over from earlier lines, so if the first two lines
                            ' were both barcodes, a barcode here gets index 02.
                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 4
                        Select Case cbLine4.SelectedIndex

                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select
                        ' The issue command closes the label; Copies is zero-padded to four
                        ' digits, and a value above 9999 is written with more digits than that.
                        output += "{XS;I," + Copies.ToString("0000") + ",0002C5211|}" 'select Startup label
                        Return output

                End Select

        End Select
        ' Reached when the printer, or the media under the known printer, has no matching case;
        ' the caller gets an empty string rather than an error.
        Return ""
    End Function

    ''' <summary>
    ''' Same layout as ConstructRAWStart plus a fixed group marker at the top. BarcodePrefix, empty
    ''' by default, is prepended to barcode data only; text lines still print the bare cell value.
    ''' </summary>
    Public Function ConstructRAWGroupStart(ByVal PrinterType As String, _
                                 ByVal MediaType As String, _
                                 ByVal r As DataGridViewRow, _
                                 ByVal cbLine1 As ComboBox, _
                                 ByVal cbLine2 As ComboBox, _
                                 ByVal cbLine3 As ComboBox, _
                                 ByVal cbLine4 As ComboBox, _
                                 ByVal Copies As Integer, _
                                 ByVal RequiredHeight As Integer, _
                                 Optional ByVal BarcodePrefix As String = "") As String

        Dim str_start As Integer = 0
        Dim output As String = ""
        str_start = (32 - RequiredHeight) / 2
        If str_start < 0 Then str_start = 0

        Select Case PrinterType

            Case PrinterTypes.Toshiba_EV4T_GS13_QM_R

                Select Case MediaType

                    Case MediaTypes.ZSelect_70x32

                        'calculation start points
                        str_start = (32 - RequiredHeight) / 2
                        ' Same rounding and clamp as ConstructRAWStart; the marker drawn below
                        ' uses fixed coordinates and does not follow this start point.
                        str_start = str_start - 1.5
                        If str_start < 0 Then str_start = 0

                        Dim BARCODE_CLIENT_X = 50
                        Dim BARCODE_CLIENT_Y = str_start * 10

                        Dim counter_Line_Text As Integer = 0
                        Dim counter_Line_Bar As Integer = 0

                        output += "{D0340,0700,0320|}" 'imaging
                        output += "{C|}" 'clear all
                        ' This line command and the following G text are positioned with
                        ' constants, independent of RequiredHeight and Y.
                        output += "{LC;0640,0000,0680,0040,1,1,000|}" 'draw line for toptext
                        '-Text---------------------------------
                        output += "{PV" + counter_Line_Text.ToString("00") + ";0647,0031,0030,0030,B,00,B=G|}"
                        ' The G marker takes text index 00, so the first text line chosen by a
                        ' combo gets 01. The marker does not move Y, so the selected lines start
                        ' at the same height as in ConstructRAWStart.
                        counter_Line_Text += 1

                        Select Case cbLine1.SelectedIndex

                            Case 0
                                'nothing

                            Case 2 'ean128
                                ' Barcode data is BarcodePrefix followed by the cell value: prefix
                                ' X and cell A1 encode XA1.
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                ' Text lines leave out the prefix, so a text line and a barcode
                                ' line drawn from the same column show different strings whenever
                                ' a prefix is given.
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 2
                        Select Case cbLine2.SelectedIndex

                            ' The remaining three combos repeat the first one's dispatch, each
                            ' starting from the Y and counters the previous line left.
                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 3
                        Select Case cbLine3.SelectedIndex

                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 4
                        Select Case cbLine4.SelectedIndex

                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select
                        output += "{XS;I," + Copies.ToString("0000") + ",0002C5211|}" 'select Startup label
                        Return output

                End Select

        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Maps a combo selection to the name of the row column to read. Index 0 gives an empty name,
    ''' though the builders handle index 0 without calling this.
    ''' </summary>
    Private Function GetFieldName(ByVal cb As ComboBox) As String
        Select Case cb.SelectedIndex
            Case 0 '-nothing-
                Return ""
            ' Indexes 1 to 3 all read a code column picked by Common.config.BLP_Mode, compared as
            ' a string: "1" selects Status Code, while "0" and any other value select Location
            ' Code.
            Case 1, 2, 3 'location
                Select Case Common.config.BLP_Mode
                    Case "0"
                        Return "Location Code"
                    Case "1"
                        Return "Status Code"
                    Case Else
                        Return "Location Code"
                End Select
        End Select
        ' Any other index returns the selected item converted to a string, so the item text must
        ' name a column of the row or the cell lookup in the builders fails.
        Return cb.SelectedItem
    End Function

    ''' <summary>
    ''' Builds a finish label that uses the combos only to choose the barcode form: it always prints
    ''' the row's Location Code as text, then as a barcode, then the caption FINISH LOCATION.
    ''' BLP_Mode is not consulted, so the row needs a Location Code column even when BLP_Mode
    ''' selects Status Code. BarcodePrefix is required here and applies to the barcode only.
    ''' </summary>
    Public Function ConstructRAWFinish(ByVal PrinterType As String, _
                                 ByVal MediaType As String, _
                                 ByVal r As DataGridViewRow, _
                                 ByVal cbLine1 As ComboBox, _
                                 ByVal cbLine2 As ComboBox, _
                                 ByVal cbLine3 As ComboBox, _
                                 ByVal cbLine4 As ComboBox, _
                                 ByVal Copies As Integer, _
                                 ByVal RequiredHeight As Integer, _
                                 ByVal BarcodePrefix As String) As String

        Dim str_start As Integer = 0
        Dim output As String = ""

        str_start = (32 - RequiredHeight) / 2
        If str_start < 0 Then str_start = 0

        Select Case PrinterType

            Case PrinterTypes.Toshiba_EV4T_GS13_QM_R

                Select Case MediaType

                    Case MediaTypes.ZSelect_70x32

                        'calculation start points
                        str_start = (32 - RequiredHeight) / 2
                        ' Same rounding and clamp as ConstructRAWStart, so RequiredHeight 20 again
                        ' starts Y at 40.
                        str_start = str_start - 1.5
                        If str_start < 0 Then str_start = 0

                        Dim BARCODE_CLIENT_X = 50
                        Dim BARCODE_CLIENT_Y = str_start * 10

                        Dim counter_Line_Text As Integer = 0
                        Dim counter_Line_Bar As Integer = 0

                        output += "{D0340,0700,0320|}" 'imaging
                        output += "{C|}" 'clear all
                        '-Text---------------------------------
                        output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells("Location Code").Value.ToString + "|}"
                        ' The Location Code text comes first and consumes 40 of Y, so the barcode
                        ' below starts 40 lower than a first-line barcode in ConstructRAWStart
                        ' would.
                        BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                        counter_Line_Text += 1

                        ' If any combo selects index 3, the finish barcode uses the form the other
                        ' builders emit for index 3; otherwise, including when no combo picks a
                        ' barcode at all, it uses the index-2 form.
                        If cbLine1.SelectedIndex = 3 Or cbLine2.SelectedIndex = 3 Or cbLine3.SelectedIndex = 3 Or cbLine4.SelectedIndex = 3 Then
                            output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells("Location Code").Value.ToString + "|}"
                            BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                            counter_Line_Bar += 1
                        Else
                            output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells("Location Code").Value.ToString + "|}"
                            BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                            counter_Line_Bar += 1
                        End If

                        'text
                        output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 60).ToString("0000") + ",0040,0040,B,00,B=FINISH LOCATION|}"
                        ' The caption sits 60 below Y rather than the 30 used for other text, and
                        ' uses 0040 where other text commands use 0030. With RequiredHeight 20, Y
                        ' runs 40, 80, 210, so the caption is placed at 0270.
                        BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                        counter_Line_Text += 1

                        output += "{XS;I," + Copies.ToString("0000") + ",0002C5211|}" 'select startup label
                        Return output

                End Select

        End Select
        ' Unmatched printer or media returns an empty string, as in the other builders.
        Return ""
    End Function

    ''' <summary>
    ''' Combines the group marker of ConstructRAWGroupStart with the finish layout of
    ''' ConstructRAWFinish and ends with the caption FINISH GROUP. Because the marker takes text
    ''' index 00, the Location Code text here is 01 and the caption 02.
    ''' </summary>
    Public Function ConstructRAWGroupFinish(ByVal PrinterType As String, _
                         ByVal MediaType As String, _
                         ByVal r As DataGridViewRow, _
                         ByVal cbLine1 As ComboBox, _
                         ByVal cbLine2 As ComboBox, _
                         ByVal cbLine3 As ComboBox, _
                         ByVal cbLine4 As ComboBox, _
                         ByVal Copies As Integer, _
                         ByVal RequiredHeight As Integer, _
                         ByVal BarcodePrefix As String) As String

        Dim str_start As Integer = 0
        Dim output As String = ""

        str_start = (32 - RequiredHeight) / 2
        If str_start < 0 Then str_start = 0

        Select Case PrinterType

            Case PrinterTypes.Toshiba_EV4T_GS13_QM_R

                Select Case MediaType

                    Case MediaTypes.ZSelect_70x32

                        'calculation start points
                        str_start = (32 - RequiredHeight) / 2
                        str_start = str_start - 1.5
                        If str_start < 0 Then str_start = 0

                        Dim BARCODE_CLIENT_X = 50
                        Dim BARCODE_CLIENT_Y = str_start * 10

                        Dim counter_Line_Text As Integer = 0
                        Dim counter_Line_Bar As Integer = 0

                        output += "{D0340,0700,0320|}" 'imaging
                        output += "{C|}" 'clear all
                        ' The marker line and G text use fixed coordinates and leave Y unchanged,
                        ' so everything below lands exactly where ConstructRAWFinish puts it.
                        output += "{LC;0640,0000,0680,0040,1,1,000|}" 'draw line for toptext
                        '-Text---------------------------------
                        output += "{PV" + counter_Line_Text.ToString("00") + ";0647,0031,0030,0030,B,00,B=G|}"
                        counter_Line_Text += 1

                        '-Text---------------------------------
                        output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells("Location Code").Value.ToString + "|}"
                        BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                        counter_Line_Text += 1

                        ' Same barcode-form choice as ConstructRAWFinish: any combo at index 3
                        ' picks that form, otherwise the index-2 form is used.
                        If cbLine1.SelectedIndex = 3 Or cbLine2.SelectedIndex = 3 Or cbLine3.SelectedIndex = 3 Or cbLine4.SelectedIndex = 3 Then
                            output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells("Location Code").Value.ToString + "|}"
                            BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                            counter_Line_Bar += 1
                        Else
                            output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells("Location Code").Value.ToString + "|}"
                            BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                            counter_Line_Bar += 1
                        End If

                        'text
                        output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 60).ToString("0000") + ",0040,0040,B,00,B=FINISH GROUP|}"
                        ' Caption placed 60 below Y, as in ConstructRAWFinish; with RequiredHeight
                        ' 20 it again lands at 0270, since the marker did not move Y.
                        BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                        counter_Line_Text += 1

                        output += "{XS;I," + Copies.ToString("0000") + ",0002C5211|}" 'select startup label
                        Return output

                End Select

        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Same layout as ConstructRAWStart with no group marker, but with the optional BarcodePrefix
    ''' prepended to barcode data. With the prefix omitted it is empty, and the output equals
    ''' ConstructRAWStart's for the same arguments.
    ''' </summary>
    Public Function ConstructRAW(ByVal PrinterType As String, _
                               ByVal MediaType As String, _
                               ByVal r As DataGridViewRow, _
                               ByVal cbLine1 As ComboBox, _
                               ByVal cbLine2 As ComboBox, _
                               ByVal cbLine3 As ComboBox, _
                               ByVal cbLine4 As ComboBox, _
                               ByVal Copies As Integer, _
                               ByVal RequiredHeight As Integer, _
                               Optional ByVal BarcodePrefix As String = "") As String

        Dim str_start As Integer = 0
        Dim output As String = ""
        str_start = (32 - RequiredHeight) / 2
        If str_start < 0 Then str_start = 0

        Select Case PrinterType

            Case PrinterTypes.Toshiba_EV4T_GS13_QM_R

                Select Case MediaType

                    Case MediaTypes.ZSelect_70x32

                        'calculation start points
                        str_start = (32 - RequiredHeight) / 2
                        ' RequiredHeight 32 gives 0, then -1.5 rounds to -2 and is clamped, so
                        ' content starts at Y 0 and a first-line barcode sits at 0015.
                        str_start = str_start - 1.5
                        If str_start < 0 Then str_start = 0

                        Dim BARCODE_CLIENT_X = 50
                        Dim BARCODE_CLIENT_Y = str_start * 10

                        Dim counter_Line_Text As Integer = 0
                        Dim counter_Line_Bar As Integer = 0

                        output += "{D0340,0700,0320|}" 'imaging
                        output += "{C|}" 'clear all

                        ' Index 0 skips the line entirely; a label whose four combos are all 0
                        ' still gets the clear and issue commands and prints empty.
                        Select Case cbLine1.SelectedIndex

                            Case 0
                                'nothing

                            Case 2 'ean128
                                ' The prefix is joined to the cell text exactly, with no
                                ' separator, so any needed separator must be part of BarcodePrefix
                                ' itself.
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                ' Text fields are numbered from 00 here, since this builder has no
                                ' marker to take the first index.
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 2
                        Select Case cbLine2.SelectedIndex

                            ' The second combo continues from the Y and counters the first one
                            ' left.
                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 3
                        Select Case cbLine3.SelectedIndex

                            ' A third-line barcode after two text lines still gets barcode index
                            ' 00, because the counters are independent.
                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select

                        'line 4
                        Select Case cbLine4.SelectedIndex

                            ' The fourth combo is the last line; nothing below it adjusts Y or
                            ' checks it against the label.
                            Case 0
                                'nothing

                            Case 2 'ean128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case 3 '128
                                output += "{XB" + counter_Line_Bar.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + BarcodePrefix + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 130
                                counter_Line_Bar += 1

                            Case Else
                                output += "{PV" + counter_Line_Text.ToString("00") + ";0050," + (BARCODE_CLIENT_Y + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "|}"
                                BARCODE_CLIENT_Y = BARCODE_CLIENT_Y + 40
                                counter_Line_Text += 1

                        End Select
                        ' The issue command carries the copy count padded to four digits, the same
                        ' as in every builder.
                        output += "{XS;I," + Copies.ToString("0000") + ",0002C5211|}" 'select Startup label
                        Return output

                End Select

        End Select
        ' An unknown printer or media yields an empty string here too.
        Return ""
    End Function

End Module
