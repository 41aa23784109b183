' Declares the form-level state shared by this partial class: two SqlClient transactions, entry
' counters and identifiers, and a Resizer, with no methods or initialization here.
Imports System.Data.SqlClient
Imports ADODB
Partial Public Class FrmFinanceLoanMaster
    Dim RecTotal As Double
    Dim R As Integer
    Dim Currow As Integer
    Dim b As String
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim PagNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double
    Dim hCap As Integer
    Dim VehUpStaff As Double
    Dim PictSavname As String
    ''' <summary>
    ''' Dim at class level is also private in Visual Basic, so every field here is private to the
    ''' form.
    ''' </summary>
    Private resizes As Resizer
    Dim NB As String, FindResult As String
End Class
