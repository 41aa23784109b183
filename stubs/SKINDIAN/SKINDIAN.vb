' Stand-in for the maker's SKINDIAN COM component (interface _SKINDIANFORMAT, class SKINDIANFORMAT): its licence and
' its Indian number format. Written from what the code calls: SKPerMision / RetComP (frmSKSUNMAIN.FormLoad.vb, conset.RetCompany)
' and NoToWord (FrmPurchase.ReceiptReport.vb, FrmVoucher.VoucherPrint.vb).
' The licence stays in force: SKPerMision grants nothing and RetComP is always "" (never "DEMO"), so every licence
' query refuses. NoToWord does its real work: an amount in words the Indian way (thousand, lakh, crore, paise).
Namespace Global.SKINDIAN

    Public Interface _SKINDIANFORMAT
        Sub SKPerMision(ByVal CompCode As String)
        ReadOnly Property RetComP As String
        Function NoToWord(ByVal Amount As Double) As String
    End Interface

    Public Class SKINDIANFORMAT
        Implements _SKINDIANFORMAT

        ''' <summary>Asks for the licence of a company code. No key is held here, so nothing is granted.</summary>
        Public Sub SKPerMision(ByVal CompCode As String) Implements _SKINDIANFORMAT.SKPerMision
        End Sub

        ''' <summary>The licensed company code: none.</summary>
        Public ReadOnly Property RetComP As String Implements _SKINDIANFORMAT.RetComP
            Get
                Return ""
            End Get
        End Property

        Private Shared ReadOnly Ones As String() = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten",
            "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
        Private Shared ReadOnly Tens As String() = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

        ''' <summary>Words for 0..99 ("" for 0).</summary>
        Private Shared Function Below100(ByVal n As Long) As String
            If n < 20 Then Return Ones(CInt(n))
            Return Trim(Tens(CInt(n \ 10)) & " " & Ones(CInt(n Mod 10)))
        End Function

        ''' <summary>Words for a whole number in the Indian grouping: crore (10^7), lakh (10^5), thousand, hundred.
        ''' Above 99 crore the crore count is itself worded ("One Hundred Crore").</summary>
        Private Shared Function Whole(ByVal n As Long) As String
            Dim parts As New System.Collections.Generic.List(Of String)
            Dim crore As Long = n \ 10000000L
            n = n Mod 10000000L
            If crore > 0 Then parts.Add(Whole(crore) & " Crore")
            Dim lakh As Long = n \ 100000L
            n = n Mod 100000L
            If lakh > 0 Then parts.Add(Below100(lakh) & " Lakh")
            Dim thousand As Long = n \ 1000L
            n = n Mod 1000L
            If thousand > 0 Then parts.Add(Below100(thousand) & " Thousand")
            Dim hundred As Long = n \ 100L
            n = n Mod 100L
            If hundred > 0 Then parts.Add(Ones(CInt(hundred)) & " Hundred")
            If n > 0 Then parts.Add(Below100(n))
            Return String.Join(" ", parts)
        End Function

        ''' <summary>The amount in words, e.g. 123456.5 gives "Rupees One Lakh Twenty Three Thousand Four Hundred Fifty Six
        ''' and Fifty Paise Only ". The sign is ignored and the amount is rounded to paise. The words end with one space, which
        ''' FrmVoucher.VoucherPrint.vb cuts off (it drops the last character) and FrmPurchase.ReceiptReport.vb trims.</summary>
        Public Function NoToWord(ByVal Amount As Double) As String Implements _SKINDIANFORMAT.NoToWord
            Dim paiseTotal As Long = CLng(Math.Round(Math.Abs(Amount) * 100, MidpointRounding.AwayFromZero))
            Dim rupees As Long = paiseTotal \ 100
            Dim paise As Long = paiseTotal Mod 100
            Dim words As String = "Rupees " & If(rupees = 0, "Zero", Whole(rupees))
            If paise > 0 Then words &= " and " & Below100(paise) & " Paise"
            Return words & " Only "
        End Function

    End Class

End Namespace
