Partial Public Class FrmSalesReports
    ''' <summary>
    ''' Class-level Dim makes these fields private to the class; numbers start at zero.
    ''' </summary>
    Dim RowSet As Integer
    Dim DataFind As Boolean, StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String, StrInsert As String
    ''' <summary>
    ''' Each of these flags starts False until set.
    ''' </summary>
    Dim BooBranch As Boolean, BooPCounter As Boolean, BooProName As Boolean, BooSubProName As Boolean, BooTagtype As Boolean

End Class
