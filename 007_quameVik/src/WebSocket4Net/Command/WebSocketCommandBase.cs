/*
 * Abstract base for WebSocket commands under the client engine's ICommand contract: each subclass
 * supplies a Name and an ExecuteCommand that acts on the WebSocket session using the parsed
 * command info.
 */
using SuperSocket.ClientEngine.Protocol;

namespace WebSocket4Net.Command
{
    public abstract class WebSocketCommandBase : ICommand<WebSocket, WebSocketCommandInfo>
    {
        #region Constructors

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        protected WebSocketCommandBase()
        {
        }

        #endregion

        #region Properties

        /// <summary>
        /// Subclasses must supply the name that identifies the command.
        /// </summary>
        public abstract string Name { get; }

        #endregion

        #region Member Functions

        public abstract void ExecuteCommand(WebSocket session, WebSocketCommandInfo commandInfo);

        #endregion
    }
}
