''' <summary>
''' Records one task run: ids, type codes, status, admin, timing and result text, with nullable end,
''' modification and timestamp fields plus optional generated and handled event counts.
''' </summary>
Public Class TaskResultDto
    Public Property Id As Integer
    Public Property CreatedDate As DateTime
    Public Property LastModifiedDate As DateTime?
    Public Property TaskType As Integer
    Public Property TaskRunType As Integer
    Public Property TaskStatusType As TaskStatusType
    Public Property AdminId As String
    Public Property StartTime As DateTime
    Public Property EndTime As DateTime?
    Public Property Result As String
    Public Property Timestamp As DateTime?
    Public Property AdminName As String
    Public Property GeneratedEvents As Integer?
    Public Property HandledEvents As Integer?

End Class
