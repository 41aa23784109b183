' Prints gift vouchers from the rows of Msf, three to a page, each in a bordered block at a fixed
' vertical slot. The PrintPage handler starts at the row held in StartPos and fills the top,
' middle and bottom slots in turn. After the third slot it saves the next row index back into
' StartPos and asks for another page, so the printing framework calls the handler again and it
' resumes where it stopped. Each voucher shows the row's voucher number, the amount in figures and
' in words, and the creation and validity dates, set among fixed shop text.
Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. PageNo is local and starts at 0, so every page begins filling
    ''' from the top slot. Only StartPos carries progress between calls, and it must hold the first
    ''' row to print when printing begins, because the loop starts there.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' Applied to this page's Graphics before any line or text is drawn.
        SKPageSetup(e.Graphics)
        ' Slot index within the current page: 0 is the top slot, 1 the middle one, and anything
        ' else the bottom one.
        Dim PageNo As Integer
        ' One pen for every border line on the page; it is disposed on both exit paths below.
        Dim p As Pen = New Pen(Color.Black, 1)
        Dim Astr As String = ""
        Dim Font As Font
        Dim I As Integer
        PageNo = 0

        ' Created up front so the Dispose at the start of each slot always has a font to release;
        ' every later text item disposes the previous font and makes a new one.
        Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)

        With Msf
            ' Each row fills one slot. After the top or middle slot the loop simply moves on; only
            ' the bottom-slot branch can end the page early.
            For I = StartPos To .Rows.Count - 1
                If PageNo = 0 Then
                    ' Outer border of the top slot, a box from (10,15) to (800,350). The middle
                    ' and bottom slots repeat this whole block shifted down by 355 and by 710.
                    e.Graphics.DrawLine(p, 10, 15, 800, 15)
                    e.Graphics.DrawLine(p, 10, 350, 800, 350)

                    e.Graphics.DrawLine(p, 10, 15, 10, 350)
                    e.Graphics.DrawLine(p, 800, 15, 800, 350)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    ' The voucher number is printed as stored, only trimmed, with no formatting.
                    e.Graphics.DrawString("Voucher No : " & Trim(.Item(I, "VoucherNo")), Font, Brushes.Black, 15, 25)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Phone : 555010", Font, Brushes.Black, 650, 25)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 24, FontStyle.Bold)
                    e.Graphics.DrawString("MAPLE GENERAL STORE", Font, Brushes.Black, 220, 55)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("THE GROCERY SHOP", Font, Brushes.Black, 310, 90)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 13, FontStyle.Bold)
                    e.Graphics.DrawString("12, Example Street, SAMPLETOWN - 600 001.", Font, Brushes.Black, 227, 115)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Monotype Corsiva", 24, FontStyle.Italic)
                    e.Graphics.DrawString("Festivel Gift Voucher", Font, Brushes.Black, 270, 140)

                    ' Box drawn around the title, from (250,140) to (550,185).
                    e.Graphics.DrawLine(p, 250, 140, 550, 140)
                    e.Graphics.DrawLine(p, 250, 185, 550, 185)
                    e.Graphics.DrawLine(p, 250, 140, 250, 185)
                    e.Graphics.DrawLine(p, 550, 140, 550, 185)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Lucida Console", 14, FontStyle.Italic)
                    ' Lucida Console is monospaced, so character counts in the lines below
                    ' translate directly into printed width; the centring and wrapping rules
                    ' depend on that.
                    e.Graphics.DrawString("Issue the bearer the sum of  ", Font, Brushes.Black, 150, 203)
                    ' Centres the figure inside the 200-wide box drawn next by padding it with
                    ' spaces to a 16-character field. Val reads the amount's leading number,
                    ' Format "0" turns it into a whole number, and the label is "Rs." plus that
                    ' number plus " /-". Example: an amount of 1000 gives "Rs.1000 /-", which is
                    ' 10 characters, so (16 - 10) / 2 = 3 leading spaces.
                    e.Graphics.DrawString(Space(CInt(Format((16 - Len("Rs." & Format(Val(.Item(I, "Amount") & ""), "0") & " /-")) / 2, "0"))) & "Rs." & Format(Val(.Item(I, "Amount") & ""), "0") & " /-", Font, Brushes.Black, 505, 203)
                    e.Graphics.DrawLine(p, 500, 195, 700, 195)
                    e.Graphics.DrawLine(p, 500, 230, 700, 230)
                    e.Graphics.DrawLine(p, 500, 195, 500, 230)
                    e.Graphics.DrawLine(p, 700, 195, 700, 230)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Lucida Console", 14, FontStyle.Italic)
                    ' The amount in words comes from conset.SKPer.NoToWord. It is fed the same
                    ' rounded whole number as the figure, so the two agree.
                    Astr = conset.SKPer.NoToWord(Val(Format(Val(.Item(I, "Amount") & ""), "0")))
                    ' Drops the last character of the returned text and then trims it, before its
                    ' length decides the wrapping.
                    Astr = Trim(Mid(Astr, 1, Len(Astr) - 1))
                    ' Chooses how much of the fixed tail " on Purchase of Goods." fits after the
                    ' words on the first line at y 240; whatever does not fit moves to the second
                    ' line at y 270. Shorter words keep more of the tail on line one. Example:
                    ' words of 40 characters fail this test and pass the next one, so line one
                    ' ends "...) on Purchase of" and line two is just "Goods.".
                    If Len(Trim(Astr)) < 38 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase of Goods.", Font, Brushes.Black, 50, 240)
                    ElseIf Len(Trim(Astr)) < 44 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase of", Font, Brushes.Black, 50, 240)
                        e.Graphics.DrawString("Goods.", Font, Brushes.Black, 50, 270)
                    ElseIf Len(Trim(Astr)) < 47 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase", Font, Brushes.Black, 50, 240)
                        e.Graphics.DrawString("of Goods.", Font, Brushes.Black, 50, 270)
                    ElseIf Len(Trim(Astr)) < 56 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on", Font, Brushes.Black, 50, 240)
                        e.Graphics.DrawString("Purchase of Goods.", Font, Brushes.Black, 50, 270)
                    ElseIf Len(Trim(Astr)) < 59 Then
                        ' Words of 56 to 58 characters leave room only for the closing bracket,
                        ' and the whole tail moves to line two.
                        e.Graphics.DrawString("(" & Trim(Astr) & ")", Font, Brushes.Black, 50, 240)
                        e.Graphics.DrawString("on Purchase of Goods.", Font, Brushes.Black, 50, 270)
                    Else
                        ' From 59 characters on, the words themselves are split: the first 57
                        ' characters stay on line one, with no closing bracket there.
                        e.Graphics.DrawString("(" & Mid(Trim(Astr), 1, 57), Font, Brushes.Black, 50, 240)
                        ' Line two takes up to 46 further characters starting at character 58,
                        ' trimmed, then closes the bracket and adds the full tail. Anything past
                        ' character 103 of the words is not printed.
                        e.Graphics.DrawString(Trim(Mid(Trim(Astr), 58, 46)) & ") on Purchase of Goods.", Font, Brushes.Black, 50, 270)
                    End If

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    ' Both dates are printed as stored in the CreateDated and ValidDate columns,
                    ' trimmed but not reformatted.
                    e.Graphics.DrawString("Date : " & Trim(.Item(I, "CreateDated")), Font, Brushes.Black, 15, 315)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Valid Till : " & Trim(.Item(I, "ValidDate")), Font, Brushes.Black, 200, 315)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("For MAPLE GENERAL STORE", Font, Brushes.Black, 500, 315)

                    ' The next row goes to the middle slot of the same page.
                    PageNo += 1

                ElseIf PageNo = 1 Then
                    ' Middle slot: the same layout as the top slot with every y coordinate raised
                    ' by 355. The amount figure sits at 558, three units below its label at 555,
                    ' where the top slot puts both at 203.
                    e.Graphics.DrawLine(p, 10, 370, 800, 370)
                    e.Graphics.DrawLine(p, 10, 705, 800, 705)

                    e.Graphics.DrawLine(p, 10, 370, 10, 705)
                    e.Graphics.DrawLine(p, 800, 370, 800, 705)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Voucher No : " & Trim(.Item(I, "VoucherNo")), Font, Brushes.Black, 15, 380)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Phone : 555010", Font, Brushes.Black, 650, 380)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 24, FontStyle.Bold)
                    e.Graphics.DrawString("MAPLE GENERAL STORE", Font, Brushes.Black, 220, 410)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("THE GROCERY SHOP", Font, Brushes.Black, 310, 445)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 13, FontStyle.Bold)
                    e.Graphics.DrawString("12, Example Street, SAMPLETOWN - 600 001.", Font, Brushes.Black, 227, 470)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Monotype Corsiva", 24, FontStyle.Italic)
                    e.Graphics.DrawString("Festivel Gift Voucher", Font, Brushes.Black, 270, 495)

                    e.Graphics.DrawLine(p, 250, 495, 550, 495)
                    e.Graphics.DrawLine(p, 250, 540, 550, 540)
                    e.Graphics.DrawLine(p, 250, 495, 250, 540)
                    e.Graphics.DrawLine(p, 550, 495, 550, 540)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Lucida Console", 14, FontStyle.Italic)
                    e.Graphics.DrawString("Issue the bearer the sum of  ", Font, Brushes.Black, 150, 555)
                    e.Graphics.DrawString(Space(CInt(Format((16 - Len("Rs." & Format(Val(.Item(I, "Amount") & ""), "0") & " /-")) / 2, "0"))) & "Rs." & Format(Val(.Item(I, "Amount") & ""), "0") & " /-", Font, Brushes.Black, 505, 558)
                    e.Graphics.DrawLine(p, 500, 550, 700, 550)
                    e.Graphics.DrawLine(p, 500, 585, 700, 585)
                    e.Graphics.DrawLine(p, 500, 550, 500, 585)
                    e.Graphics.DrawLine(p, 700, 550, 700, 585)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Lucida Console", 14, FontStyle.Italic)
                    Astr = conset.SKPer.NoToWord(Val(Format(Val(.Item(I, "Amount") & ""), "0")))
                    Astr = Trim(Mid(Astr, 1, Len(Astr) - 1))
                    If Len(Trim(Astr)) < 38 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase of Goods.", Font, Brushes.Black, 50, 595)
                    ElseIf Len(Trim(Astr)) < 44 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase of", Font, Brushes.Black, 50, 595)
                        e.Graphics.DrawString("Goods.", Font, Brushes.Black, 50, 625)
                    ElseIf Len(Trim(Astr)) < 47 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase", Font, Brushes.Black, 50, 595)
                        e.Graphics.DrawString("of Goods.", Font, Brushes.Black, 50, 625)
                    ElseIf Len(Trim(Astr)) < 56 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on", Font, Brushes.Black, 50, 595)
                        e.Graphics.DrawString("Purchase of Goods.", Font, Brushes.Black, 50, 625)
                    ElseIf Len(Trim(Astr)) < 59 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ")", Font, Brushes.Black, 50, 595)
                        e.Graphics.DrawString("on Purchase of Goods.", Font, Brushes.Black, 50, 625)
                    Else
                        e.Graphics.DrawString("(" & Mid(Trim(Astr), 1, 57), Font, Brushes.Black, 50, 595)
                        e.Graphics.DrawString(Trim(Mid(Trim(Astr), 58, 46)) & ") on Purchase of Goods.", Font, Brushes.Black, 50, 625)
                    End If

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Date : " & Trim(.Item(I, "CreateDated")), Font, Brushes.Black, 15, 670)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Valid Till : " & Trim(.Item(I, "ValidDate")), Font, Brushes.Black, 200, 670)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("For MAPLE GENERAL STORE", Font, Brushes.Black, 500, 670)

                    ' The next row goes to the bottom slot.
                    PageNo += 1

                Else
                    ' Bottom slot: the same layout shifted down by 710 from the top slot, ending
                    ' at y 1060.
                    e.Graphics.DrawLine(p, 10, 725, 800, 725)
                    e.Graphics.DrawLine(p, 10, 1060, 800, 1060)

                    e.Graphics.DrawLine(p, 10, 725, 10, 1060)
                    e.Graphics.DrawLine(p, 800, 725, 800, 1060)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Voucher No : " & Trim(.Item(I, "VoucherNo")), Font, Brushes.Black, 15, 735)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Phone : 555010", Font, Brushes.Black, 650, 735)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 24, FontStyle.Bold)
                    e.Graphics.DrawString("MAPLE GENERAL STORE", Font, Brushes.Black, 220, 765)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("THE GROCERY SHOP", Font, Brushes.Black, 310, 800)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 13, FontStyle.Bold)
                    e.Graphics.DrawString("12, Example Street, SAMPLETOWN - 600 001.", Font, Brushes.Black, 227, 825)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Monotype Corsiva", 24, FontStyle.Italic)
                    e.Graphics.DrawString("Festivel Gift Voucher", Font, Brushes.Black, 270, 850)

                    e.Graphics.DrawLine(p, 250, 850, 550, 850)
                    e.Graphics.DrawLine(p, 250, 895, 550, 895)
                    e.Graphics.DrawLine(p, 250, 850, 250, 895)
                    e.Graphics.DrawLine(p, 550, 850, 550, 895)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Lucida Console", 14, FontStyle.Italic)
                    e.Graphics.DrawString("Issue the bearer the sum of  ", Font, Brushes.Black, 150, 913)
                    e.Graphics.DrawString(Space(CInt(Format((16 - Len("Rs." & Format(Val(.Item(I, "Amount") & ""), "0") & " /-")) / 2, "0"))) & "Rs." & Format(Val(.Item(I, "Amount") & ""), "0") & " /-", Font, Brushes.Black, 505, 913)
                    e.Graphics.DrawLine(p, 500, 905, 700, 905)
                    e.Graphics.DrawLine(p, 500, 940, 700, 940)
                    e.Graphics.DrawLine(p, 500, 905, 500, 940)
                    e.Graphics.DrawLine(p, 700, 905, 700, 940)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Lucida Console", 14, FontStyle.Italic)
                    Astr = conset.SKPer.NoToWord(Val(Format(Val(.Item(I, "Amount") & ""), "0")))
                    Astr = Trim(Mid(Astr, 1, Len(Astr) - 1))

                    If Len(Trim(Astr)) < 38 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase of Goods.", Font, Brushes.Black, 50, 950)
                    ElseIf Len(Trim(Astr)) < 44 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase of", Font, Brushes.Black, 50, 950)
                        e.Graphics.DrawString("Goods.", Font, Brushes.Black, 50, 980)
                    ElseIf Len(Trim(Astr)) < 47 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on Purchase", Font, Brushes.Black, 50, 950)
                        e.Graphics.DrawString("of Goods.", Font, Brushes.Black, 50, 980)
                    ElseIf Len(Trim(Astr)) < 56 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ") on", Font, Brushes.Black, 50, 950)
                        e.Graphics.DrawString("Purchase of Goods.", Font, Brushes.Black, 50, 980)
                    ElseIf Len(Trim(Astr)) < 59 Then
                        e.Graphics.DrawString("(" & Trim(Astr) & ")", Font, Brushes.Black, 50, 950)
                        e.Graphics.DrawString("on Purchase of Goods.", Font, Brushes.Black, 50, 980)
                    Else
                        e.Graphics.DrawString("(" & Mid(Trim(Astr), 1, 57), Font, Brushes.Black, 50, 950)
                        e.Graphics.DrawString(Trim(Mid(Trim(Astr), 58, 46)) & ") on Purchase of Goods.", Font, Brushes.Black, 50, 980)
                    End If

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Date : " & Trim(.Item(I, "CreateDated")), Font, Brushes.Black, 15, 1025)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("Valid Till : " & Trim(.Item(I, "ValidDate")), Font, Brushes.Black, 200, 1025)

                    Font.Dispose()
                    Font = New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
                    e.Graphics.DrawString("For MAPLE GENERAL STORE", Font, Brushes.Black, 500, 1025)

                    ' The page is full after three vouchers, so the next call must start at the
                    ' following row. StartPos is the only state that survives between PrintPage
                    ' calls.
                    StartPos = I + 1
                    PageNo = 0
                    ' Another page is requested only when rows remain. If this was the last row,
                    ' the loop ends normally and falls through to HasMorePages = False. Example:
                    ' with StartPos 0 and 7 rows, the pages hold rows 0-2, then 3-5, then row 6
                    ' alone in the top slot.
                    If I < .Rows.Count - 1 Then
                        e.HasMorePages = True
                        ' Releases the current font and the pen here, because this path returns
                        ' and skips the cleanup after the loop.
                        Font.Dispose()
                        p.Dispose()
                        Return
                    End If
                End If
            Next I
        End With
        ' Reached when the rows run out in any slot, or when StartPos is already past the last row
        ' so the loop body never runs. Either way printing stops with this page.
        e.HasMorePages = False
        ' Releases the last font created in the loop, or the initial one if no row was drawn.
        Font.Dispose()
        p.Dispose()
    End Sub

    Private Sub CmbPartyV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbPartyV.SelectedIndexChanged

    End Sub

End Class
