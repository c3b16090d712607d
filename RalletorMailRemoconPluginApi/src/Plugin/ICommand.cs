using System.Security;

namespace Ralletor.MailRemocon.Plugin
{
    public interface ICommand
    {
        string Name { get; }
        string Description { get; }

        bool UseParameterControl { get; }
        CommandParameterControl CreateParameterControl();

        void Execute(CommandParameter param);
        bool CanExecute(CommandParameter param);
        /// <summary>
        /// Returns a string, unlike Execute; its meaning is left to each implementation.
        /// </summary>
        string TryExecute(CommandParameter param);
    }
}
