''' <summary>
''' Runs the application's Main with no arguments and cancels the meet list through Button1 once it
''' appears; Main returning with listShown set shows that the list opens first and that cancelling
''' it ends the program.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensMeetListFirstAndCancellingItEndsTheProgram()
        ResetDatabase()
        Dim listShown = False
        OnUiThread(Sub()
                       WhenShown("Main_SelectTaikai", Sub(list)
                                                          listShown = True
                                                          CType(list, Main_SelectTaikai).Button1.PerformClick()
                                                      End Sub)
                       Global.RelayOrderCheckerV6.My.MyApplication.Main(New String() {})
                   End Sub)
        Assert.True(listShown)
    End Sub
End Class
