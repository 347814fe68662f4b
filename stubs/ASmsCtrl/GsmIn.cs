// Stand-in for the ASmsCtrl SMS toolkit: GsmIn receives the messages of a GSM modem, the files in
// <root>/<device>/in of the spool (see Spool.cs).
namespace ASmsCtrl
{
    public class GsmIn : DeviceObject
    {
        public int Storage { get; set; }
        public int DeleteAfterReceive { get; set; }

        public void Receive()
        {
            int code = Exists(Device) ? 0 : NotFound;
            if (code == 0) Load(Device, "", DeleteAfterReceive != 0);
            Done("Receive", code);
        }
    }
    public class GsmInClass : GsmIn { }
}
