' Fixed-size FIFO queue of objects shared between threads, with each operation holding one mutex
' for its whole body. Write refuses rather than overwrites when full, Read returns Nothing when
' empty, and Peek tells whether Read will find data; with several readers another thread may empty
' the queue between Peek and Read.
Namespace Threading
Public Class daCircularBuffer
    Protected pr_mutex As System.Threading.Mutex
    Protected pr_bufferLength As Integer
    Protected pr_writeIndex As Integer
    Protected pr_readIndex As Integer
    Protected pr_buffer() As Object


    Public Sub New(ByVal pBufferLength As Integer)
        If pBufferLength > 10 Then
            pr_bufferLength = pBufferLength
        Else
            pr_bufferLength = 10
        End If
        ReDim pr_buffer(pr_bufferLength)
        pr_writeIndex = 0
        pr_readIndex = 0
        pr_mutex = New System.Threading.Mutex(False)
    End Sub

    Public Sub Reset()
        pr_mutex.WaitOne()
        pr_writeIndex = 0
        pr_readIndex = 0
        pr_mutex.ReleaseMutex()
    End Sub

    Public Function Write(ByRef pData As Object) As Boolean
        Dim success As Boolean = False
        pr_mutex.WaitOne()

        ' One slot is always left unused so that equal indices mean empty. With length 10 the
        ' buffer holds at most 9 items and is full when the write index sits just behind the read
        ' index, including the wrap from 9 to 0.
        If pr_writeIndex <> pr_readIndex - 1 And Not (pr_writeIndex = pr_bufferLength - 1 And pr_readIndex = 0) Then

            ' non e pieno il buffer
            pr_buffer(pr_writeIndex) = pData
            pr_writeIndex += 1
            If pr_writeIndex >= pr_bufferLength Then pr_writeIndex = 0
            success = True
        End If

        pr_mutex.ReleaseMutex()
        Return success
    End Function

    ' ritorna vero se vi sono dati da prelevare
    Public Function Peek() As Boolean
        pr_mutex.WaitOne()
        Dim ret As Boolean = False

        If pr_writeIndex <> pr_readIndex Then ' buffer non vuoto
            ret = True
        End If
        pr_mutex.ReleaseMutex()
        Return ret
    End Function

    ' legge dalla coda i dati
    Public Function Read() As Object
        pr_mutex.WaitOne()
        Dim ret As Object = Nothing
        If pr_writeIndex <> pr_readIndex Then ' buffer non vuoto
            ret = pr_buffer(pr_readIndex)
            ' Clearing the slot drops the queue's reference to the item once it has been read.
            pr_buffer(pr_readIndex) = Nothing
            pr_readIndex += 1
            If pr_readIndex >= pr_bufferLength Then pr_readIndex = 0

        End If
        pr_mutex.ReleaseMutex()
        Return ret
    End Function

End Class
End Namespace
