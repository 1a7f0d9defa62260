/*
 * Messages turns a MessageID into user-facing text and shows it in a message box. IDToString picks
 * a resource format string with a switch and puts Message in place of {0}. ShowMessage chooses
 * buttons and icon from the MessageType, gets its text from IDToString, and turns the dialog
 * answer into a MessageResult. Every box uses the fixed caption "Easy Setup", and the text comes
 * from Properties.Resources.
 */
using System;
using System.Windows.Forms;
using it.seneca.types;

namespace EasySetup
{
    /// <summary>
    /// Turns a MessageID into resource text. Each resource is a format string, and Message fills
    /// {0}.
    /// </summary>
    class Messages
    {
        /// <summary>
        /// Other braces in a resource must be doubled, or string.Format throws FormatException.
        /// </summary>
        public static string IDToString(MessageID ID, string Message)
        {
            // Each case returns at once, so no case falls through. For example, ERROR_UPDATE_SKIP
            // with Message "v2" gives the ERROR_UPDATE_SKIP text with "v2" in place of {0}. A
            // resource without {0} drops Message. A resource with {1} or higher throws
            // FormatException, because only one argument is passed.
            switch (ID)
            {
                // ERROR_ and MESSAGE_ ids are treated the same way here. The prefix does not
                // choose the icon; the caller's MessageType does.
                case MessageID.ERROR_UPDATE_INCOMPATIBLE:
                    // A null Message is formatted as an empty string, so it does not throw here.
                    return string.Format(Properties.Resources.ERROR_UPDATE_INCOMPATIBLE, Message);
                case MessageID.ERROR_UPDATE_SKIP:
                    return string.Format(Properties.Resources.ERROR_UPDATE_SKIP, Message);
                case MessageID.ERROR_UPDATE_NO_CONNECTION:
                    return string.Format(Properties.Resources.ERROR_UPDATE_NO_CONNECTION, Message);
                case MessageID.ERROR_UPDATE_GENERAL:
                    return string.Format(Properties.Resources.ERROR_UPDATE_GENERAL, Message);
                case MessageID.ERROR_UPDATE_COMPLETE:
                    return string.Format(Properties.Resources.ERROR_UPDATE_COMPLETE, Message);
                case MessageID.ERROR_UPDATE_CANCEL:
                    return string.Format(Properties.Resources.ERROR_UPDATE_CANCEL, Message);
                case MessageID.MESSAGE_UPDATE_ASK_UPDATE:
                    return string.Format(Properties.Resources.MESSAGE_UPDATE_ASK_UPDATE, Message);
                case MessageID.MESSAGE_UPDATE_REBOOT:
                    return string.Format(Properties.Resources.MESSAGE_UPDATE_REBOOT, Message);
                case MessageID.MESSAGE_UPDATE_RESET_DEVICE:
                    return string.Format(Properties.Resources.MESSAGE_UPDATE_RESET_DEVICE, Message);
                case MessageID.MESSAGE_UPDATE_RUNNING:
                    return string.Format(Properties.Resources.MESSAGE_UPDATE_RUNNING, Message);
                case MessageID.MESSAGE_UPDATE_SENDING:
                    return string.Format(Properties.Resources.MESSAGE_UPDATE_SENDING, Message);
                case MessageID.MESSAGE_UPDATE_DONE:
                    return string.Format(Properties.Resources.MESSAGE_UPDATE_DONE, Message);
                // Case order has no effect, because each label can appear only once in a switch,
                // and a duplicate would not compile.
                case MessageID.MESSAGE_MODEL_CONNECTION:
                    return string.Format(Properties.Resources.MESSAGE_MODEL_CONNECTION, Message);
                case MessageID.MESSAGE_MODEL_DONE:
                    return string.Format(Properties.Resources.MESSAGE_MODEL_DONE, Message);
                case MessageID.MESSAGE_MODEL_READING_REGISTERS:
                    return string.Format(Properties.Resources.MESSAGE_MODEL_READING_REGISTERS, Message);
                case MessageID.MESSAGE_MODEL_SENDING_REGISTERS:
                    return string.Format(Properties.Resources.MESSAGE_MODEL_SENDING_REGISTERS, Message);
                case MessageID.MESSAGE_WEB_UPDATER_CHECK:
                    return string.Format(Properties.Resources.MESSAGE_WEB_UPDATER_CHECK, Message);
                case MessageID.MESSAGE_WEB_UPDATER_CHECK_VERSION:
                    return string.Format(Properties.Resources.MESSAGE_WEB_UPDATER_CHECK_VERSION, Message);
                case MessageID.MESSAGE_WEB_UPDATER_CHECK_DONE:
                    return string.Format(Properties.Resources.MESSAGE_WEB_UPDATER_CHECK_DONE, Message);
                // This ERROR_ id sits among the MESSAGE_WEB_UPDATER ids but works like every other
                // case, since only the matching resource differs.
                case MessageID.ERROR_WEB_UPDATER_CHECK:
                    return string.Format(Properties.Resources.ERROR_WEB_UPDATER_CHECK, Message);
                case MessageID.MESSAGE_WEB_UPDATER_CANCEL:
                    return string.Format(Properties.Resources.MESSAGE_WEB_UPDATER_CANCEL, Message);
                case MessageID.MESSAGE_WEB_UPDATER_UNZIP:
                    return string.Format(Properties.Resources.MESSAGE_WEB_UPDATER_UNZIP, Message);
                case MessageID.ERROR_WEB_UPDATER_UNZIP:
                    return string.Format(Properties.Resources.ERROR_WEB_UPDATER_UNZIP, Message);
                case MessageID.MESSAGE_WEB_UPDATER_UNZIP_DONE:
                    return string.Format(Properties.Resources.MESSAGE_WEB_UPDATER_UNZIP_DONE, Message);
                case MessageID.ERROR_WEB_UPDATER_UNZIP_DONE:
                    return string.Format(Properties.Resources.ERROR_WEB_UPDATER_UNZIP_DONE, Message);
                // An id without a case gets MSG_UNKNOWN_ID, so a new MessageID needs a case here
                // and a resource.
                default:
                    // Message is still passed, so the fallback text can show the detail if the
                    // resource has {0}.
                    return string.Format(Properties.Resources.MSG_UNKNOWN_ID, Message);
            }
        }

        /// <summary>
        /// Error and Information return Cancel after OK. Question returns Yes only for Yes and No
        /// otherwise. Any other type shows nothing and returns Cancel.
        /// </summary>
        public static MessageResult ShowMessage(MessageType Type, MessageID ID, string Message)
        {
            // The text is built only inside a matching case, so an unmatched Type never calls
            // IDToString and cannot hit its FormatException.
            switch (Type)
            {
                // MessageBox.Show is modal and blocks until the user presses OK; the returned
                // DialogResult is not used.
                case MessageType.Error:
                    MessageBox.Show(Messages.IDToString(ID, Message), "Easy Setup", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    break;
                case MessageType.Information:
                    MessageBox.Show(Messages.IDToString(ID, Message), "Easy Setup", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    break;
                case MessageType.Question:
                    // The Question box uses the Exclamation icon and offers only Yes and No.
                    DialogResult rs = MessageBox.Show(Messages.IDToString(ID, Message), "Easy Setup", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation);
                    if (rs == DialogResult.Yes)
                        return MessageResult.Yes;
                    else
                        return MessageResult.No;
            }
            // Reached after Error or Information and for any unmatched Type, so Cancel alone does
            // not show whether a box appeared. Question has already returned above.
            return MessageResult.Cancel;
        }
    }
}
