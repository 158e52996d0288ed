' Creates an Outlook Application object through COM and checks whether an add-in described as
' "rsmaileraddin2" is loaded and connected, warning the user when it is not.
Imports Microsoft.Office.Interop.Outlook
Public Class CheckAddIn

    Public Function IsAddInPresent() As Boolean

        Dim objOutlook As Microsoft.Office.Interop.Outlook.Application = Nothing
        Try
            objOutlook = New Microsoft.Office.Interop.Outlook.Application

            ' COM add-in collections are 1-based, so the loop runs from 1 to Count; the first
            ' matching add-in decides the result.
            For Count = 1 To objOutlook.COMAddIns.Count

                Dim description As String = objOutlook.COMAddIns.Item(Count).Description
                Dim isConnected As Boolean = objOutlook.COMAddIns.Item(Count).Connect

                ' Only the description is lowercased, so the literal must stay lowercase to match.
                If String.Equals(description.ToLower, "rsmaileraddin2") Then

                    If isConnected = False Then
                        MessageBox.Show("RS mailer add-in is present but not active")
                        Return False
                    Else
                        Return True
                    End If


                End If
            Next

            MessageBox.Show("RS mailer add-in is not installed/not active")
            Return False
        Catch ex As System.Exception
            MessageBox.Show("Outlook did not respond - Check Outlook is open and the RS Outlook mailer add-in is present and active")
            ' A COM failure still returns True after the warning, so the caller carries on.
            Return True
        Finally
            objOutlook = Nothing
        End Try


    End Function

End Class
