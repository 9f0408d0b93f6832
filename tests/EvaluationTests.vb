Imports StoryPlannerMethods
Imports StoryPlannerToolsAddin_2015

Public Class EvaluationTests
    Shared Sub New()
        Call LicenceServer.Start()
    End Sub

    ''' <summary>
    ''' Returns the form after closing it, so the tests can still read its label and library.
    ''' </summary>
    Private Function Register(ByVal pstrCode As String) As StillEvaluation
        Dim frmEval As New StillEvaluation With {.ToolsLibrary = New StoryPlannerLibrary}
        frmEval.Show()
        frmEval.txtCustomerCode.Text = pstrCode
        frmEval.btnRegister.PerformClick()
        frmEval.Close()
        Return frmEval
    End Function

    <Fact>
    Public Sub RegisterRefusedByTheServerLeavesTheCopyUnpaid()
        Dim frmEval As StillEvaluation = Register("ABC123")
        Assert.Equal("The customer code ABC123 is not registered.", frmEval.lblMessage.Text)
        Assert.Equal("", frmEval.ToolsLibrary.PurchasedCustomerCode)
    End Sub

    <Fact>
    Public Sub RegisterWithAnEmptyBoxSendsNothing()
        ' The count is taken before the click, so an unchanged count shows that the empty box sent
        ' no request.
        Dim intRequests As Integer = LicenceServer.Requests
        Assert.Equal("Please enter your customer code.", Register("").lblMessage.Text)
        Assert.Equal(intRequests, LicenceServer.Requests)
    End Sub
End Class
