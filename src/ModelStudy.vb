''' <summary>
''' Holds one shared Study record of counters, single-precision values and a flag.
''' </summary>
Module ModelStudy

    Public Study As AAA_STUDY
    Structure AAA_STUDY
        Dim nMin As Integer
        Dim nMax As Integer
        Dim jam As Integer
        Dim vMin As Single
        Dim vMax As Single
        Dim vLast As Single
        Dim vOk As Single
        Dim lastMaxMin As Boolean
    End Structure

    ''' <summary>
    ''' Max is False and Min is True, naming the two states of a Boolean such as lastMaxMin.
    ''' </summary>
    Private Const Max As Boolean = False, Min As Boolean = True, STUDY_OK_SUM As Byte = 2

End Module
