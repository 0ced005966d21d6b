''' <summary>
''' The state that Frm_Import shares between its steps.
''' </summary>
Module Globals
    ''' <summary>
    ''' The folder under My Documents that the opened archive was extracted into.
    ''' </summary>
    Public ExportPath As String
    ''' <summary>
    ''' "", "True" or "False": whether CheckTribeExistanse found the tribe in the register.
    ''' </summary>
    Public Duplicate As String = ""
    ''' <summary>
    ''' The connection string of the main application's tribe register, Tribes.db in the program's
    ''' folder.
    ''' </summary>
    Public connection2 As String = String.Format("Data Source={0};Version=3;Pooling=True;Synchronous=Off;journal mode=Memory;", Application.StartupPath & "\Tribes.db")
End Module
