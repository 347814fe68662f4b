/*
 * Sends one SMS through the ASmsCtrl GsmOut component on COM1, then reports the outcome on the
 * console.
 */
using System;

namespace ConsoleAppProvider
{
	class SmsSender
	{
		[STAThread]
		static void Main(string[] args)
		{
			ASmsCtrl.GsmOut smsOut = new ASmsCtrl.GsmOutClass();
			smsOut.Device				= "COM1";
			smsOut.MessageRecipient		= "+31612345678";
			smsOut.MessageData			= "Hello World !";
			smsOut.LogFile				= @"C:\SMSLog.txt";
			smsOut.Send();
			// LastError is read after Send; zero is treated as success, and any other value is
			// printed with its description.
			if(smsOut.LastError == 0)
			{
				Console.WriteLine("");
				Console.WriteLine("Message send successfully");
				Console.WriteLine("");
			}
			else
			{
				Console.WriteLine("");
				Console.WriteLine("Sending message failed, Error code = {0} ( {1} )", smsOut.LastError.ToString(), smsOut.GetErrorDescription(smsOut.LastError));
				Console.WriteLine("");
			}
		}
	}
}
