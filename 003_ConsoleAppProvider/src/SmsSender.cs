/*
 * Sends one text message through an ASmsCtrl DialUp object and reports the outcome. The object is
 * given fixed port, recipient, sender and provider settings before Send runs. LastError then
 * chooses between printing the provider's response and printing the error code with its
 * description.
 */
using System;
using ASmsCtrl;

namespace ConsoleAppProvider
{
	class SmsSender
	{
		[STAThread]
		static void Main(string[] args)
		{
			ASmsCtrl.DialUp mDialup = new ASmsCtrl.DialUp();
			ASmsCtrl.Constants mConstants = new ASmsCtrl.Constants();

			mDialup.Device = "COM1";
			mDialup.DeviceSpeed = 9600;
			mDialup.DeviceSettings = 0;
			mDialup.MessageRecipient = "0600000001";
			mDialup.MessageSender = "0612345678";
			mDialup.MessageData = "Hello World !";
			// The Constants instance supplies both this provider type and the success code that
			// LastError is compared with below.
			mDialup.ProviderType = mConstants.asPROVIDERTYPE_UCP;
			mDialup.ProviderDialString = "0653141414";
			mDialup.ProviderPassword = "";
			mDialup.LogFile = "C:\\SMSLog.txt";

			mDialup.Send();

			Console.WriteLine("");
			// LastError is read only after Send has returned; any value other than asERR_SUCCESS
			// takes the failure branch.
			if (mDialup.LastError == mConstants.asERR_SUCCESS)
			{
				Console.WriteLine("Message send successfully, response from provider :\n\n");
				Console.WriteLine(mDialup.ProviderResponse);
				Console.WriteLine("");
			}
			else
			{
				Console.WriteLine("Sending message failed, Error code = {0} ( {1} )\n", mDialup.LastError.ToString(), mDialup.GetErrorDescription(mDialup.LastError));
				Console.WriteLine("");
			}
		}
	}
}
