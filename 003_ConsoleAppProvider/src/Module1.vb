Option Explicit
Option Strict

Imports ASmsCtrl

Namespace ConsoleAppProvider
  Module Module1
    Sub Main()

      Dim oDialUp As New ASmsCtrl.DialUp
      Dim oConstants As New ASmsCtrl.Constants

      ' the target SMS provider
      oDialUp.Device = "COM1"
      oDialUp.DeviceSpeed = 9600
      oDialUp.DeviceSettings = 0
      oDialUp.MessageRecipient = "0611111111"

      ' the message details
      oDialUp.MessageSender = "0612345678"
      oDialUp.MessageData = "Hello World !"

      ' local provider dial up settings
      oDialUp.ProviderType = oConstants.asPROVIDERTYPE_UCP
      oDialUp.ProviderDialString = "0653141414"
      oDialUp.ProviderPassword = ""

      ' log the interaction to a log file
      oDialUp.LogFile = "C:\SMSLog.txt"

      ' send the message

      Console.WriteLine("")
      oDialUp.Send()


      ' The outcome is read from LastError after Send. Zero is treated as accepted, and the
      ' provider's reply is printed only in that case.
      If oDialUp.LastError = 0 Then

        ' message has been accepted and has been placed in the providers SMS queue
        Console.WriteLine("")
        Console.WriteLine("Your message was delivered successfully, reponse from provider:")
        Console.WriteLine("")
        Console.WriteLine(oDialUp.ProviderResponse)
        Console.WriteLine("")
      Else

        ' an error occurred and message could not be send
        Console.WriteLine("")
        ' The same LastError value is passed to GetErrorDescription, so the printed text matches
        ' the printed code.
        Console.WriteLine("Sending message failed, Error code = {0} ( {1} )", oDialUp.LastError.ToString(), oDialUp.GetErrorDescription(oDialUp.LastError))
        Console.WriteLine("")
      End If

    End Sub
  End Module

End Namespace
