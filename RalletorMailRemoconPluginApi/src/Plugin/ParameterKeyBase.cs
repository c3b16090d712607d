namespace Ralletor.MailRemocon.Plugin
{
    /// <summary>
    /// Shared key names for CommandParameter, so host and plugins agree on spelling; keys are
    /// case-sensitive.
    /// </summary>
    public abstract class ParameterKeyBase
    {
        public static readonly string From = "From";
        public static readonly string To = "To";
        public static readonly string Subject = "Subject";
        public static readonly string Username = "Username";
        public static readonly string SendServer = "SendServer";
        public static readonly string SendPort = "SendPort";
        public static readonly string SendSsl = "SendSsl";
        public static readonly string SendCredentials = "SendCredentials"; 
    }
}
