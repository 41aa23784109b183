Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles keys on the DataProduct grid shown inside FrameView. Escape hides the frame. Enter
    ''' loads the selected row's order into the form's editing controls. Ctrl+P writes slips for the
    ''' grid rows to a text file and sends that file to the printer through a batch file. Any other
    ''' key does nothing here.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        With DataProduct
            ' Escape only hides the frame; no control on the form is changed.
            If e.KeyCode = Keys.Escape Then
                FrameView.Visible = False : Exit Sub
            ElseIf e.KeyCode = Keys.Enter Then
                Dim CurRowId As Integer
                ' The row index is captured once, so every cell read below comes from the same row
                ' even though the handlers called in between may change the form.
                CurRowId = .CurrentRow.Index
                CboOrderNo.Text = Trim(.Item("OrderNo", CurRowId).Value)
                ' A row with a blank OrderNo is ignored and the frame stays open; the frame is
                ' hidden only after a non-blank order has been loaded.
                If Trim(CboOrderNo.Text) <> "" Then
                    ' The driver box is emptied before the order's own handlers run and is filled
                    ' again at the end. The driver shown afterwards therefore comes from this grid
                    ' row when the row has one.
                    CboDriver.Text = ""
                    ' Calling the combo's KeyDown handler and then FillDetails reuses the form's
                    ' normal order-loading path rather than repeating it here.
                    CboOrderNo_KeyDown(CboOrderNo, E1)
                    FillDetails()
                    Dim Rs As SqlClient.SqlDataReader
                    ' Sums the signed outstanding entries for this order: rows marked 'R' add
                    ' their amount and all other rows subtract it. Rows flagged de='Y' are
                    ' skipped, and a null de counts as not flagged. Single quotes in the order
                    ' number are doubled so they stay inside the SQL literal.
                    Rs = SKDATA("select isnull((Case when reciss='R' then amount else -amount end),0) Amount from Outstanding where isnull(de,'')<>'Y' and projectcode=9 and OrderNo='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "'", TranCon)
                    TxtAdvance.Text = ""
                    ' Val of the empty box is 0, so the sum starts from zero. For example, an 'R'
                    ' row of 500 and another row of 200 leave 300 in TxtAdvance. With no matching
                    ' rows the box stays empty.
                    While (Rs.Read())
                        TxtAdvance.Text = Val(TxtAdvance.Text) + Val(Trim(Rs("amount") & ""))
                    End While
                    Rs.Close()
                    ' The advance box's KeyDown handler runs after the total is in place, so
                    ' anything it computes uses the new advance.
                    TxtAdvance_KeyDown(TxtAdvance, E1)
                    ' A blank driver name, or a code that is zero or non-numeric, sends focus to
                    ' the driver box for manual entry. Otherwise the box gets the name and the
                    ' numeric code joined by a backtick; a row with code 14 gives "name`14".
                    If Trim(.Item("DriverName", CurRowId).Value & "") = "" Or Val(Trim(.Item("DriverCode", CurRowId).Value & "")) = 0 Then CboDriver.Focus() Else CboDriver.Text = Trim(.Item("DriverName", CurRowId).Value) & "`" & Val(Trim(.Item("DriverCode", CurRowId).Value))
                    FrameView.Visible = False
                End If
            ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then

                ' The inner With names the same grid, so .Item here still reads DataProduct cells.
                With DataProduct
                    ' Any runtime error from here on jumps to FileErr1, which reports it and
                    ' passes file number 1 to SKFileClose.
                    On Error GoTo FileErr1
                    Dim lines(5) As String
                    Dim num As Double
                    Dim PAmount, Total, Advance, balance As Double
                    Dim keyword1 As String
                    ' Output mode truncates SupTravels.txt, so each print replaces the previous
                    ' slip file in SKCurDir.
                    FileOpen(1, SKCurDir & "\SupTravels.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' Three specific company codes print a fixed heading; every other company
                    ' prints the COM value.
                    If UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Then
                        keyword1 = "STAR TRAVELS"
                    Else
                        keyword1 = COM
                    End If
                    ' Yes chooses the 80-column layout and No the 40-column layout. Cancel closes
                    ' the still-empty file and stops before anything is sent to the printer.
                    Dim printOption As String = MsgBox("PRINT 80Col [YES]     40Col [NO]     CANCEL [CANCEL]", MsgBoxStyle.YesNoCancel, "R.Mohan")
                    If printOption = vbCancel Then
                        FileClose(1) : Exit Sub
                    ElseIf printOption = vbYes Then
                        PrintLine(1, Chr(27) + Chr(18))
                        ' Centres the heading on an 80-column line; a 12-character heading gets
                        ' (80 - 12) / 2 = 34 leading spaces.
                        PrintLine(1, Space(CInt(Format((80 - Len(Trim(keyword1))) / 2, "0"))) + Trim(keyword1))
                        lines(1) = "Order Driver Slip Report"
                        PrintLine(1, lines(1))
                        ' From here on, keyword1 holds divider text; the heading has already been
                        ' printed.
                        keyword1 = "--------------------------------------------------------------------------------"
                        PrintLine(1, keyword1)
                        Dim Count As Integer
                        lines(0) = LSet("OrderNo", 16)
                        lines(1) = LSet("Order_Details", 30)
                        lines(2) = ""
                        keyword1 = "--------------------------------------------------------------------------------"
                        ' The loop stops one row before Rows.Count, so the grid's final row is not
                        ' printed. With only one row in the grid, nothing is printed between the
                        ' header and the form feed.
                        For Count = 0 To DataProduct.Rows.Count - 2
                            ' Each row becomes four label-colon-value lines followed by a divider.
                            ' LSet pads or cuts each part to its width, and the Trim inside
                            ' PrintLine strips the value's padding. Values are therefore cut at 64
                            ' characters but not padded, while the 15-character labels keep their
                            ' spaces so the colons line up.
                            lines(0) = LSet(Trim((.Item("Veh_No", Count).Value & "")), 15)
                            lines(1) = LSet(Trim(.Item("VehicleName", Count).Value & "") & "-" & Trim(.Item("DriverName", Count).Value & ""), 64)
                            PrintLine(1, lines(0) + ":" + Trim(lines(1)))
                            lines(0) = LSet("TIMING", 15)
                            lines(1) = LSet(Trim(.Item("StartDateTime", Count).Value & "") & " To " & Trim(.Item("EndDateTime", Count).Value & ""), 64)
                            lines(2) = ""
                            PrintLine(1, lines(0) + ":" + Trim(lines(1)))
                            lines(0) = LSet("PLACE", 15)
                            lines(1) = LSet(Trim(.Item("StartPlace", Count).Value & "") & " To " & Trim(.Item("EndPlace", Count).Value & ""), 64)
                            lines(2) = ""
                            PrintLine(1, lines(0) + ":" + Trim(lines(1)))
                            ' Only the part of OrderNo before the first hyphen is printed. For
                            ' example, "1234-2" has its hyphen at position 5 and prints "1234"; an
                            ' order number with no hyphen is printed whole.
                            If InStr(Trim((.Item("OrderNo", Count).Value & "")), "-") > 0 Then
                                lines(0) = LSet(Trim(Mid(Trim((.Item("OrderNo", Count).Value & "")), 1, InStr(Trim((.Item("OrderNo", Count).Value & "")), "-") - 1)), 15)
                            Else
                                lines(0) = LSet(Trim((.Item("OrderNo", Count).Value & "")), 15)
                            End If
                            lines(1) = LSet(Trim(.Item("CusName", Count).Value & "") & " - " & Trim(.Item("Cell", Count).Value & ""), 64)
                            PrintLine(1, lines(0) + ":" + Trim(lines(1)))
                            keyword1 = "--------------------------------------------------------------------------------"
                            PrintLine(1, keyword1)
                        Next Count
                        ' Chr(12) is the ASCII form feed, which ends the 80-column output after
                        ' all rows.
                        PrintLine(1, Chr(12))
                    Else
                        ' The 40-column layout starts with a run of printer escape sequences and
                        ' two blank lines before the heading.
                        PrintLine(1, Chr(27) + "C" + Chr(17)) '17 page length
                        PrintLine(1, Chr(27) + Chr(18))
                        PrintLine(1, Chr(27) + "j" + Chr(180))
                        PrintLine(1, Chr(27) + "j" + Chr(180))
                        PrintLine(1, Chr(27) + "jZ")
                        PrintLine(1, Chr(27) + "jZ")
                        PrintLine(1, Chr(27) + "jZ")
                        PrintLine(1, "")
                        PrintLine(1, "")
                        ' Division binds before subtraction here, so the pad is 18 minus half the
                        ' heading length. A 12-character heading gets 18 - 6 = 12 spaces, and
                        ' Math.Max turns the -2 from a 40-character heading into no padding. The
                        ' heading sits between two escape sequences.
                        PrintLine(1, Space(Math.Max(0, CInt(Format(18 - Len(Trim(keyword1)) / 2, "0")))) + Chr(27) + "!" + Chr(32) + Trim(keyword1) + Chr(27) + "!" + Chr(2))
                        lines(1) = "Order Driver Slip Report"
                        ' In this layout, every content line is wrapped in the same pair of escape
                        ' sequences, ESC G before and ESC H after.
                        PrintLine(1, Chr(27) + "G" + lines(1) + Chr(27) + "H")
                        keyword1 = "------------------------------------------------------------"
                        PrintLine(1, Chr(27) + "G" + keyword1 + Chr(27) + "H")
                        Dim Count As Integer
                        lines(1) = LSet("Order_Details", 24)
                        lines(0) = LSet("OrderNo", 12)
                        lines(2) = LSet("VehicleName", 24)
                        keyword1 = "------------------------------------------------------------"
                        ' No prints only the row under the current cell; Yes prints every row
                        ' through the loop below. Both branches write identical slip text, so a
                        ' layout change must be made in both.
                        If MsgBox("All Records", MsgBoxStyle.YesNo, "R.Mohan") = vbNo Then
                            Count = DataProduct.CurrentCell.RowIndex
                            ' Labels are padded to 11 characters and values cut to 36. With ": "
                            ' between them, a labelled line is at most 11 + 2 + 36 = 49
                            ' characters, the same width used for the unlabelled address and
                            ' message lines and for the divider.
                            lines(0) = LSet("VEHICLE", 11)
                            lines(1) = LSet(Trim(.Item("Veh_No", Count).Value & "") & " - " & Trim(.Item("VehicleName", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            lines(0) = LSet("DRIVER", 11)
                            lines(1) = LSet(Trim(.Item("DriverName", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            lines(0) = LSet("TIME FROM", 11)
                            lines(1) = LSet(Trim(.Item("StartDateTime", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            lines(0) = LSet("TIME TO", 11)
                            lines(1) = LSet(Trim(.Item("EndDateTime", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            lines(0) = LSet("PLACE FROM", 11)
                            lines(1) = LSet(Trim(.Item("StartPlace", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            lines(0) = LSet("PLACE TO", 11)
                            lines(1) = LSet(Trim(.Item("EndPlace", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            If InStr(Trim((.Item("OrderNo", Count).Value & "")), "-") > 0 Then
                                lines(0) = LSet(Trim(Mid(Trim((.Item("OrderNo", Count).Value & "")), 1, InStr(Trim((.Item("OrderNo", Count).Value & "")), "-") - 1)), 11)
                            Else
                                lines(0) = LSet(Trim((.Item("OrderNo", Count).Value & "")), 11)
                            End If
                            ' The order line uses the order-number prefix as its label. It shows
                            ' the total with two decimals, then the advance right-aligned in 12
                            ' characters, with NIL when the advance is zero or blank. For example,
                            ' Total "1500" and a blank Advance give "1500.00", then "  ADVANCE :
                            ' ", then NIL right-aligned.
                            lines(1) = LSet(Format(Val(Trim(.Item("Total", Count).Value & "")), "0.00"), 12) & "  ADVANCE : " & RSet(IIf(Val(Trim(.Item("ADVANCE", Count).Value & "")) = 0, "NIL", Format(Val(Trim(.Item("ADVANCE", Count).Value & "")), "0.00")), 12)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            lines(0) = LSet("CUSTOMER", 11)
                            lines(1) = LSet(Trim(.Item("CusName", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            lines(0) = LSet("CELL NO", 11)
                            lines(1) = LSet(Trim(.Item("Cell", Count).Value & ""), 36)
                            PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            ' The ADDRESS label is always printed: with the door number when there
                            ' is one, and empty otherwise. Every slip therefore has the same run
                            ' of labelled lines.
                            If Trim(.Item("DOORNO", Count).Value & "") <> "" Then
                                lines(0) = LSet("ADDRESS", 11)
                                lines(1) = LSet((Trim(.Item("DOORNO", Count).Value & "")), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                            Else
                                lines(0) = LSet("ADDRESS", 11)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Chr(27) + "H")
                            End If
                            ' The remaining address parts and the phone are printed only when
                            ' non-blank, each on its own unlabelled line cut to 49 characters, so
                            ' slip length varies with the address.
                            If Trim(.Item("ADD1", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("ADD1", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            If Trim(.Item("ADD2", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("ADD2", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            If Trim(.Item("ADD3", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("ADD3", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            If Trim(.Item("AREA", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("AREA", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            If Trim(.Item("CITY", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("CITY", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            If Trim(.Item("PHONE", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("PHONE", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")

                            End If

                            ' The DRIVER MESSAGE header, preceded by a blank line, appears only
                            ' when at least one of the three messages has text. Each message is
                            ' then printed on its own line when non-blank.
                            If Trim(.Item("DriverMsg1", Count).Value & "") <> "" Or Trim(.Item("DriverMsg2", Count).Value & "") <> "" Or Trim(.Item("DriverMsg3", Count).Value & "") <> "" Then
                                PrintLine(1, "")
                                PrintLine(1, "DRIVER MESSAGE")
                                keyword1 = "-------------------------------------------------"
                            End If
                            If Trim(.Item("DriverMsg1", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("DriverMsg1", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            If Trim(.Item("DriverMsg2", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("DriverMsg2", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            If Trim(.Item("DriverMsg3", Count).Value & "") <> "" Then
                                lines(0) = LSet(Trim(.Item("DriverMsg3", Count).Value & ""), 49)
                                PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                            End If
                            ' The closing 49-dash divider separates this slip from the lines
                            ' written after it.
                            keyword1 = "-------------------------------------------------"
                            PrintLine(1, Chr(27) + "G" + keyword1 + Chr(27) + "H")
                        Else

                            ' Uses the same bound as the 80-column loop, so the last grid row is
                            ' left out. Each other row gets the single-record slip, one after
                            ' another, with a divider after each.
                            For Count = 0 To DataProduct.Rows.Count - 2
                                lines(0) = LSet("VEHICLE", 11)
                                lines(1) = LSet(Trim(.Item("Veh_No", Count).Value & "") & " - " & Trim(.Item("VehicleName", Count).Value & ""), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                lines(0) = LSet("DRIVER", 11)
                                lines(1) = LSet(Trim(.Item("DriverName", Count).Value & ""), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                lines(0) = LSet("TIME FROM", 11)
                                lines(1) = LSet(Trim(.Item("StartDateTime", Count).Value & ""), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                lines(0) = LSet("TIME TO", 11)
                                lines(1) = LSet(Trim(.Item("EndDateTime", Count).Value & ""), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                lines(0) = LSet("PLACE FROM", 11)
                                lines(1) = LSet(Trim(.Item("StartPlace", Count).Value & ""), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                lines(0) = LSet("PLACE TO", 11)
                                lines(1) = LSet(Trim(.Item("EndPlace", Count).Value & ""), 36)

                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                If InStr(Trim((.Item("OrderNo", Count).Value & "")), "-") > 0 Then
                                    lines(0) = LSet(Trim(Mid(Trim((.Item("OrderNo", Count).Value & "")), 1, InStr(Trim((.Item("OrderNo", Count).Value & "")), "-") - 1)), 11)
                                Else
                                    lines(0) = LSet(Trim((.Item("OrderNo", Count).Value & "")), 11)
                                End If
                                lines(1) = LSet(Format(Val(Trim(.Item("Total", Count).Value & "")), "0.00"), 12) & "  ADVANCE : " & RSet(IIf(Val(Trim(.Item("ADVANCE", Count).Value & "")) = 0, "NIL", Format(Val(Trim(.Item("ADVANCE", Count).Value & "")), "0.00")), 12)

                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                lines(0) = LSet("CUSTOMER", 11)
                                lines(1) = LSet(Trim(.Item("CusName", Count).Value & ""), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                lines(0) = LSet("CELL NO", 11)
                                lines(1) = LSet(Trim(.Item("Cell", Count).Value & ""), 36)
                                PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                If Trim(.Item("DOORNO", Count).Value & "") <> "" Then
                                    lines(0) = LSet("ADDRESS", 11)
                                    lines(1) = LSet(Trim(.Item("DOORNO", Count).Value & ""), 36)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Trim(lines(1)) + Chr(27) + "H")
                                Else
                                    lines(0) = LSet("ADDRESS", 11)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + ": " + Chr(27) + "H")
                                End If
                                If Trim(.Item("ADD1", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("ADD1", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                If Trim(.Item("ADD2", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("ADD2", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                If Trim(.Item("ADD3", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("ADD3", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                If Trim(.Item("AREA", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("AREA", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                If Trim(.Item("CITY", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("CITY", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                If Trim(.Item("PHONE", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("PHONE", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If

                                If Trim(.Item("DriverMsg1", Count).Value & "") <> "" Or Trim(.Item("DriverMsg2", Count).Value & "") <> "" Or Trim(.Item("DriverMsg3", Count).Value & "") <> "" Then
                                    PrintLine(1, "")
                                    PrintLine(1, "DRIVER MESSAGE")
                                    keyword1 = "-------------------------------------------------"
                                End If
                                If Trim(.Item("DriverMsg1", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("DriverMsg1", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                If Trim(.Item("DriverMsg2", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("DriverMsg2", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                If Trim(.Item("DriverMsg3", Count).Value & "") <> "" Then
                                    lines(0) = LSet(Trim(.Item("DriverMsg3", Count).Value & ""), 49)
                                    PrintLine(1, Chr(27) + "G" + lines(0) + Chr(27) + "H")
                                End If
                                keyword1 = "-------------------------------------------------"
                                PrintLine(1, Chr(27) + "G" + keyword1 + Chr(27) + "H")

                            Next Count

                        End If
                        ' Nine space-only lines and a single dot follow the last slip, ahead of a
                        ' final escape sequence. They are written in both the single-record and
                        ' all-records modes.
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, " ")
                        PrintLine(1, ".")
                        PrintLine(1, Chr(27) + "i")
                    End If
                    ' The slip file must be closed before the batch step reuses file number 1 and
                    ' before the printer command reads the file.
                    FileClose(1)
                    ' The batch file is written only when it does not yet exist, and an existing
                    ' one is run unchanged, so changing its contents needs the old file removed.
                    ' It copies SupTravels.txt to the PRN device with type and then exits.
                    If Dir(SKCurDir & "\SupTravelsPrint.Bat") = "" Then
                        FileOpen(1, SKCurDir & "\SupTravelsPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                        PrintLine(1, "type """ & SKCurDir & "\SupTravels.txt"">Prn")
                        PrintLine(1, "Exit")
                        FileClose(1)
                    End If
                    ' Shell starts the batch minimized and returns without waiting, so this
                    ' handler can finish while the copy to the printer is still running.
                    Shell("""" & SKCurDir & "\SupTravelsPrint.Bat""", vbMinimizedFocus)

                    ' Exit Sub keeps a successful print from falling into the error handler below.
                    Exit Sub
                    ' Handle errors.
FileErr1:
                    ' The error text is shown in a message box. SKFileClose is then given file
                    ' number 1, which may still be open if the failure came while the slip file or
                    ' batch file was being written.
                    MsgBox(Err.Description)
                    Err.Description = ""
                    SKFileClose(1)
                End With
            End If
        End With
    End Sub
End Class
