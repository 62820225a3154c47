''' <summary>
''' The program's glue to the USB driver: the driver status, handle and device strings shared by the
''' forms, and the write and wait calls they use.
''' </summary>
Module Ftdriver
    Public FT_Status As Integer
    Public FT_Handle As Integer
    Public FT_RxQ_Bytes As Integer
    Public FT_Serial_Number As String
    Public FT_Description As String

    ''' <summary>
    ''' Hands the text to the driver's write call; FT_Status holds the driver's answer.
    ''' </summary>
    Public Sub Write_Data_String(ByVal text As String)
        Dim written As Integer
        FT_Status = FT_Write_String(FT_Handle, text, Len(text), written)
    End Sub

    Public Sub Sleep(ByVal ms As Integer)
        Threading.Thread.Sleep(ms)
    End Sub
End Module
