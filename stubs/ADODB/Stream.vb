' Stand-in for ADO's Stream: collects bytes and saves them to a file.
<ProgId("ADODB.Stream")>
Public Class Stream
    Private Buffer As System.IO.MemoryStream
    Public Property Type As StreamTypeEnum

    Public Sub Open()
        Buffer = New System.IO.MemoryStream
    End Sub

    Public Sub Write(ByVal Data() As Byte)
        Buffer.Write(Data, 0, Data.Length)
    End Sub

    ' adSaveCreateOverWrite replaces a file; adSaveCreateNotExist refuses one that exists.
    Public Sub SaveToFile(ByVal FileName As String, Optional ByVal Options As SaveOptionsEnum = SaveOptionsEnum.adSaveCreateNotExist)
        Dim Mode As System.IO.FileMode = If(Options = SaveOptionsEnum.adSaveCreateOverWrite, System.IO.FileMode.Create, System.IO.FileMode.CreateNew)
        Using File As New System.IO.FileStream(FileName, Mode)
            Buffer.WriteTo(File)
        End Using
    End Sub

    Public Sub Close()
        Buffer = Nothing
    End Sub

    Public ReadOnly Property State As ObjectStateEnum
        Get
            Return If(Buffer Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property
End Class
