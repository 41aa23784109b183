' Own code: the members DieselOilExpenses uses that none of its parts declare:
' the designer's components and Dispose, the fields its handlers share, and DOPRate, which its rate boxes call.
Imports System.Data.SqlClient
Partial Public Class DieselOilExpenses
    Private components As System.ComponentModel.IContainer
    Private EntMode As Integer
    Private StrKM, StrColumn, StrInsert As String
    Private Intervel As Double
    Private TRANS As SqlTransaction

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>The day's rate of DIESEL, OIL, PETROL or GAS (DOPRateMaster, the day's last rate group); "" when none is entered.</summary>
    Private Function DOPRate(ByVal RateDate As String, ByVal DOP As String) As String
        Using con As New SqlConnection(MainStr)
            Dim cmd As New SqlCommand("select top 1 Rate from DOPRateMaster where isnull(De,'')<>'Y' and IDate=@IDate and DOP=@DOP order by RateGroup desc", con)
            cmd.Parameters.AddWithValue("@IDate", CDate(RateDate))
            cmd.Parameters.AddWithValue("@DOP", DOP)
            con.Open()
            Dim rate As Object = cmd.ExecuteScalar()
            Return IIf(rate Is Nothing OrElse rate Is DBNull.Value, "", Format(Val(rate & ""), "0.00"))
        End Using
    End Function
End Class
