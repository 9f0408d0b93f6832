Imports StoryPlannerMethods
Imports StoryPlannerToolsAddin_2015.StoryPlannerTools

''' <summary>
''' Shown while no purchase is registered. Register asks the purchase-registration service whether the
''' customer code was sold for this computer; Continue goes on evaluating.
''' </summary>
Public Class StillEvaluation
    Inherits Form

    ''' <summary>
    ''' Register writes an accepted code through this library, and the form never creates one, so it
    ''' must be set before Register is clicked. If it is left Nothing, an accepted code throws
    ''' inside the Try and the label shows "The registration failed:".
    ''' </summary>
    Public ToolsLibrary As StoryPlannerLibrary

    ''' <summary>
    ''' Register overwrites this label with the prompt, the refusal or the error, so only the latest
    ''' outcome is shown.
    ''' </summary>
    Friend lblMessage As New Label With {.Text = "This copy of Story Planner Tools is being evaluated. Enter your customer code to register your purchase.", .Bounds = New Drawing.Rectangle(12, 12, 360, 40)}
    Friend txtCustomerCode As New TextBox With {.Bounds = New Drawing.Rectangle(12, 60, 360, 20)}
    Friend WithEvents btnRegister As New Button With {.Text = "Register", .Bounds = New Drawing.Rectangle(216, 92, 75, 25)}
    Friend WithEvents btnContinue As New Button With {.Text = "Continue", .Bounds = New Drawing.Rectangle(297, 92, 75, 25)}

    Public Sub New()
        Text = "Story Planner Tools Evaluation"
        ClientSize = New Drawing.Size(384, 129)
        Controls.AddRange({lblMessage, txtCustomerCode, btnRegister, btnContinue})
    End Sub

    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnContinue.Click
        Close()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.Click
        ' Only an exactly empty box is stopped here, before any client is built, so no request is
        ' sent; a code of spaces still goes to the service.
        If txtCustomerCode.Text = "" Then
            lblMessage.Text = "Please enter your customer code."
            Exit Sub
        End If

        Try
            Dim objClient As New RegisterPurchaseSoapClient()
            ' Only the row count is read, not the rows' contents: one row or more accepts the
            ' code. The computer name is sent with it, so the same code can be answered
            ' differently on another machine.
            If objClient.IsUserCodeDefined(txtCustomerCode.Text, Environment.MachineName).Rows.Count > 0 Then
                ' The code is stored before the form closes. A refusal or an error leaves the form
                ' open, and Continue is the other way out.
                ToolsLibrary.PurchasedCustomerCode = txtCustomerCode.Text
                Close()
            Else
                lblMessage.Text = "The customer code " & txtCustomerCode.Text & " is not registered."
            End If
        Catch Ex As Exception
            ' Errors from building the client, the call or storing the code all end here, and the
            ' form stays open.
            lblMessage.Text = "The registration failed: " & Ex.Message
        End Try
    End Sub
End Class
