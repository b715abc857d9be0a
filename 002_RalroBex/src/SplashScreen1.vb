''' <summary>
''' The start form: the main form of My.Application (MyApplication.Designer.vb), kept hidden while
''' the communication settings dialog and the main window run. It does the start-up work that the
''' rest of the program reads: one instance only, the port object, the saved settings, the item
''' table, the channel names and the chart settings.
''' </summary>
Public Class SplashScreen1
    Inherits Form

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim createdNew As Boolean
        objMutex = New Threading.Mutex(True, REGNAME2, createdNew)
        If Not createdNew Then End

        BCSPort = New DorreZo.STDComm
        Comchk.getcomproperty()
        Demo_Flg = (Kidou = 1)
        Connect_Max = PortPr.MaxNo - 1
        ReadDataFile()
        ReadNameFile()
        _graphSystemInfor = New ShinkoTechChart.GraphSystemInfor

        BeginInvoke(Sub()
                        Hide()
                        SubDisp_Com.Show()
                    End Sub)
    End Sub
End Class
