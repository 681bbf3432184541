/*
 * Carries input-event data in two plain EventArgs types. ActionArgs holds an action with its
 * control, button, touch, keyboard and wheel details. ActionPara bundles the same kinds of input
 * with cursor-mode and send-position flags for one action.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public class ActionArgs : EventArgs
    {
        public EventAction Action;
        public EventControl Control;
        public EventButton Button;
        public EventTouch TouchType;
        public Point TouchLocation;
        public Size SizeScreen;
        public EventKeyboard KeyType;
        public scEventKeyArgs KeyEvent;
        public int WheelDelta;
        /// <summary>
        /// Internal, so only code in this assembly can set or read whether an event was handled.
        /// </summary>
        internal bool Handled;
    }

    public class ActionPara : EventArgs
    {
        public scActionType actionType;
        public Keys inputKeyData;
        public KeyCode inputKeyCode;
        public bool inputKeyCodeFromMacOS;
        public EventKeyboard inputKeyType;
        public int inputWheel;
        public EventButton button;
        public EventTouch touchType;
        public Point touchLocation;
        public Size sizeScreenOnComputer;
        public bool forceByClick;
        public bool cursorMode;
        public long passTime;
        public int index;
        public bool updateLastSendMovePosition;
        public bool updateLastSendMovePositionOnly;

        /// <summary>
        /// Keeps the current touchType and only changes the mode and the move flag.
        /// </summary>
        public void setAsCursorMode(bool isTouchMove)
        {
            this.setAsCursorMode(isTouchMove, this.touchType);
        }

        /// <summary>
        /// Turns on cursor mode, sets the touch type and makes updateLastSendMovePosition follow
        /// isTouchMove. It leaves updateLastSendMovePositionOnly unchanged.
        /// </summary>
        public void setAsCursorMode(bool isTouchMove, EventTouch touchType)
        {
            this.cursorMode = true;
            this.touchType = touchType;
            this.updateLastSendMovePosition = isTouchMove;
        }
    }
}
