// Stand-in for the ASmsCtrl SMS toolkit: Smpp is a receiver session on an SMPP server, the spool
// folder <root>/<Server> (see Spool.cs). Each GetFirstMessage takes the files of <Server>/in whose
// recipient matches AddressRange (a regular expression, empty for all) off the server.
namespace ASmsCtrl
{
    public class Smpp : SpoolObject
    {
        bool connected;
        public string Server { get; set; } = "";
        public int ServerPort { get; set; }
        public string SystemID { get; set; } = "";
        public string SystemPassword { get; set; } = "";
        public string SystemType { get; set; } = "";
        public int ServerKeepAlive { get; set; }
        public int ServerTimeout { get; set; }
        public int SystemMode { get; set; }
        public int SystemDestinationNPI { get; set; }
        public int SystemDestinationTON { get; set; }
        public int SystemSourceNPI { get; set; }
        public int SystemSourceTON { get; set; }
        public string AddressRange { get; set; } = "";

        public void Connect()
        {
            connected = Exists(Server);
            Done("Connect", connected ? 0 : NotFound);
        }

        public void Disconnect()
        {
            connected = false;
            Done("Disconnect", 0);
        }

        public override void GetFirstMessage()
        {
            if (!connected) { Done("GetFirstMessage", NotConnected); return; }
            Load(Server, AddressRange, true);
            base.GetFirstMessage();
        }
    }
    public class SmppClass : Smpp { }
}
