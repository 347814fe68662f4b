// Stand-in for the ASmsCtrl SMS toolkit: DialUp sends a message through a provider's dial-up line
// (UCP or TAP); the provider is the spool folder of the device, see Spool.cs.
namespace ASmsCtrl
{
    public class DialUp : DeviceObject
    {
        public int DeviceSettings { get; set; }
        public string MessageRecipient { get; set; } = "";
        public int ProviderType { get; set; }
        public string ProviderDialString { get; set; } = "";
        public string ProviderPassword { get; set; } = "";
        public string ProviderResponse { get; private set; } = "";

        public void Send()
        {
            var c = new Constants();
            string via = ProviderType == c.asPROVIDERTYPE_UCP ? "UCP" : ProviderType == c.asPROVIDERTYPE_TAP_DEFAULT ? "TAP" : null;
            int code = !Exists(Device) ? NotFound : string.IsNullOrEmpty(MessageRecipient) ? NoRecipient
                : string.IsNullOrEmpty(MessageData) ? NoData : via == null ? BadProvider
                : string.IsNullOrEmpty(ProviderDialString) ? NoDialString : 0;
            ProviderResponse = "";
            if (code == 0)
            {
                Put(Device, MessageRecipient, $"Provider: {via} {ProviderDialString}\n");
                ProviderResponse = $"{via} {ProviderDialString}: message for {MessageRecipient} accepted ({MessageData.Length} characters)";
            }
            Done("Send", code);
        }
    }
}
