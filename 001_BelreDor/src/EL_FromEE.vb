''' <summary>
''' Event log and auto-zero screen. Only LoadFromEEPROMToolStripMenuItem1_Click, which no control
''' calls, shows it; the "sl", "read" and "z" reply parsers write into its default instance.
''' </summary>
Public Class EL_FromEE
    ''' <summary>
    ''' One event log record as Process_SL_Message stores it.
    ''' </summary>
    Friend Structure ELRecord
        Public EventIndex As String
        Public EL_Date As String
        Public EL_Time As String
        Public EventCode As String
        Public EventDescription As String
    End Structure

    Friend EL_Active As Boolean = False
    Friend DoZeroNow_Active As Boolean = False
    ''' <summary>
    ''' Indexed by the record number of "sl,r,N".
    ''' </summary>
    Friend allELRecords(1023) As ELRecord
End Class
