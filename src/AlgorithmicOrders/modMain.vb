''' <summary>
''' The program's start: the hidden tray form made with the ICBG types.
''' </summary>
Public Module modMain
    ''' <summary>
    ''' The main form; dlgProfileManager reports its errors through it.
    ''' </summary>
    Public frmMain As frmMainForm

    <STAThread()> _
    Public Sub Main()
        frmMain = New frmMainForm(GetType(ICBG_WorkingOrders), GetType(ICBG_AlgorithmicOrder), _
                                  GetType(ICBG_AlgorithmicOrder.eIcebergType), GetType(dlgProfileManager))
        Application.Run(frmMain)
    End Sub
End Module
