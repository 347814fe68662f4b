' Sends one SMS through a GSM device with the ASmsCtrl component, then prints either a success
' line or the error code and its description.
Namespace ConsoleAppGSM
Module Module1

    Sub Main()
        Dim GSM As ASmsCtrl.GsmOut = New ASmsCtrl.GsmOutClass

        GSM.Device = "COM1"
        GSM.MessageRecipient = "31600000000"
        GSM.MessageData = "Hello World !"
        GSM.LogFile = "C:\SMSLog.txt"

        Console.WriteLine("")
        ' Device, recipient, text and log file are all set before this call.
        GSM.Send()

        ' The result is read from LastError: zero counts as success, and any other value is looked
        ' up with GetErrorDescription.
        If GSM.LastError = 0 Then
            Console.WriteLine("")
            Console.WriteLine("Your message was delivered successfully")
            Console.WriteLine("")
        Else
            Console.WriteLine("")
            Console.WriteLine("Sending message failed, Error code = {0} ( {1} )", GSM.LastError.ToString(), GSM.GetErrorDescription(GSM.LastError))
            Console.WriteLine("")
        End If

    End Sub

End Module
End Namespace
