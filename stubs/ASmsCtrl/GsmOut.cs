// Stand-in for the ASmsCtrl SMS toolkit: GsmOut sends a message through a GSM modem, the spool
// folder of the device (see Spool.cs); a file "pin" in that folder holds the SIM PIN.
using System.IO;

namespace ASmsCtrl
{
    public class GsmOut : DeviceObject
    {
        string pin;
        public string MessageRecipient { get; set; } = "";
        public int MessageType { get; set; }

        string SimPin => File.Exists(Path.Combine(Root, Device, "pin")) ? File.ReadAllText(Path.Combine(Root, Device, "pin")).Trim() : null;

        public void EnterPin(string value)
        {
            int code = !Exists(Device) ? NotFound : SimPin != null && SimPin != value ? WrongPin : 0;
            if (code == 0) pin = value;
            Done("EnterPin", code);
        }

        public void Send()
        {
            int code = !Exists(Device) ? NotFound : SimPin != null && SimPin != pin ? PinNeeded
                : string.IsNullOrEmpty(MessageRecipient) ? NoRecipient : string.IsNullOrEmpty(MessageData) ? NoData : 0;
            if (code == 0) Put(Device, MessageRecipient, $"Type: {MessageType}\n");
            Done("Send", code);
        }
    }
    public class GsmOutClass : GsmOut { }
}
